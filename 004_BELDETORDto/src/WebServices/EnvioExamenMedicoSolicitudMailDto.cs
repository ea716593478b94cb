/*
 * Extends SolicitudExtendedDto with four nested objects and nine strings. The nested objects are a
 * NinoDto, an AseguradoDto, an EmpresaAseguradoDto and a UnidadDto. The strings cover city and
 * state texts for the asegurado and the empresa, sEdadNino, a sala name and number, and two Aux
 * keys. Each nested object is created along with the instance, and every value is exposed through
 * a plain get/set property. The class declares no ToString or StartNullDto of its own.
 */
using System;

namespace BELDETOR.Dto.WebServices
{
    public class EnvioExamenMedicoSolicitudMailDto : BELDETOR.Dto.Inscripcion.SolicitudExtendedDto
    {
        /// <summary>
        /// The nested objects are built per instance, so their properties return non-null objects
        /// until a setter stores null.
        /// </summary>
        private BELDETOR.Dto.NinoDto nino = new NinoDto();
        private BELDETOR.Dto.AseguradoDto asegurado = new AseguradoDto();
        private EmpresaAseguradoDto empresa = new EmpresaAseguradoDto();
        private BELDETOR.Dto.UnidadDto unidadDto = new UnidadDto();
        private String sciudadEmpresa = "";
        private String sentidadFederativaEmpresa = "";
        private String sentidadFederativaAsegurado = "";
        private String sciudadAsegurado = "";
        /// <summary>
        /// The age is kept as text, so no numeric checks apply to it.
        /// </summary>
        private String sedadNino = "";
        private String snombreSala = "";
        /// <summary>
        /// sNumeroSala reads and writes this field.
        /// </summary>
        private String snumeroeroSala = "";
        private String scveparentescoaux = "";
        private String scveunidadmedicaaux = "";

        public EnvioExamenMedicoSolicitudMailDto()
        {
        }

        public EnvioExamenMedicoSolicitudMailDto(EnvioExamenMedicoSolicitudMailDto dto)
        {
        }

        public BELDETOR.Dto.NinoDto Nino
        {
            get
            {
                return this.nino;
            }

            set
            {
                this.nino = value;
            }
        }
        public BELDETOR.Dto.AseguradoDto Asegurado
        {
            get
            {
                return this.asegurado;
            }

            set
            {
                this.asegurado = value;
            }
        }
        /// <summary>
        /// The getter hands back the stored EmpresaAseguradoDto itself, not a copy, so changing its
        /// properties changes this object's data. The setter likewise keeps the caller's instance.
        /// </summary>
        public BELDETOR.Dto.EmpresaAseguradoDto Empresa
        {
            get
            {
                return this.empresa;
            }
            set
            {
                this.empresa = value;
            }
        }


        public System.String sCiudadAsegurado
        {
            get
            {
                return this.sciudadAsegurado;
            }

            set
            {
                this.sciudadAsegurado = value;
            }
        }
        public System.String sEntidadFederativaAsegurado
        {
            get
            {
                return this.sentidadFederativaAsegurado;
            }

            set
            {
                this.sentidadFederativaAsegurado = value;
            }
        }

        public System.String sCiudadEmpresa
        {
            get
            {
                return this.sciudadEmpresa;
            }

            set
            {
                this.sciudadEmpresa = value;
            }
        }
        public System.String sEntidadFederativaEmpresa
        {
            get
            {
                return this.sentidadFederativaEmpresa;
            }
            set
            {
                this.sentidadFederativaEmpresa = value;
            }
        }
        public System.String sEdadNino
        {
            get
            {
                return this.sedadNino;
            }

            set
            {
                this.sedadNino = value;
            }
        }
        public System.String sNombreSala
        {
            get
            {
                return this.snombreSala;
            }

            set
            {
                this.snombreSala = value;
            }
        }

        public System.String sNumeroSala
        {
            get
            {
                return this.snumeroeroSala;
            }

            set
            {
                this.snumeroeroSala = value;
            }
        }

        /// <summary>
        /// These Aux strings are stored and returned as set; no code here ties them to the nested
        /// objects' own values.
        /// </summary>
        public System.String sCveParentescoAux
        {
            get
            {
                return this.scveparentescoaux;
            }

            set
            {
                this.scveparentescoaux = value;
            }
        }
        public System.String sCveUnidadMedicaAux
        {
            get
            {
                return this.scveunidadmedicaaux;
            }

            set
            {
                this.scveunidadmedicaaux = value;
            }
        }

        /// <summary>
        /// This is the same pass-through as the others, written on one line; the property shares
        /// its name with its type.
        /// </summary>
        public UnidadDto UnidadDto { get { return this.unidadDto; } set { this.unidadDto = value; } }
    }
}
