/*
 * Holds one person's record for the HuellaDigital namespace as a mutable AbstractDto: CURP, names,
 * two type codes, description, birth and registration dates, NSS, gender, status, a modification
 * counter and a photo. Callers fill it through one of three constructors or through the property
 * setters, and each setter writes its private field with no checks. ToString turns the base text
 * and every value into one pipe-terminated string. StartNullDto sets the five name and description
 * strings to null, while the numbers, dates and photo keep their values.
 */
using System;
using BELDETOR.Dto;
namespace BELDETOR.Dto.HuellaDigital
{
    public class AseguradoPersonaAutDto : AbstractDto
    {
        string scurp = "";
        string sapellidoPaterno = "";
        string sapellidoMaterno = "";
        string snombre = "";
        int icvetipoPersona = 0;
        string sdescripcion = "";
        /// <summary>
        /// Both dates default to the clock reading at construction, so an object built by the
        /// parameterless or six-argument constructor carries its creation moment, not an empty
        /// date.
        /// </summary>
        DateTime dfecNacimiento = DateTime.Now;
        DateTime dfecInscripcion = DateTime.Now;
        string sNss = "";
        string sgenero = "";
        int iveestatus = 0;
        int inumModificacion = 0;
        /// <summary>
        /// There is no initializer, so bfoto is null until a constructor or the bFoto setter
        /// supplies an array.
        /// </summary>
        byte[] bfoto;
        int itipopersona = 0;
        /// <summary>
        /// Holds an int; only the copy constructor and the sCvePersonaAut setter change it from 0.
        /// </summary>
        int scvepersonaAut = 0;

        public AseguradoPersonaAutDto() { }

        /// <summary>
        /// Sets only the identity and description fields. The dates stay at construction time, the
        /// other numbers at 0 and bfoto at null.
        /// </summary>
        public AseguradoPersonaAutDto(string curp, string apellidoPaterno, string apellidoMaterno, string nombre, int cvetipoPersona, string descripcion)
        {
            this.scurp = curp;
            this.sapellidoPaterno = apellidoPaterno;
            this.sapellidoMaterno = apellidoMaterno;
            this.snombre = nombre;
            this.icvetipoPersona = cvetipoPersona;
            this.sdescripcion = descripcion;
        }

        /// <summary>
        /// Sets every field except scvepersonaAut, which stays 0.
        /// </summary>
        public AseguradoPersonaAutDto(string curp, string apellidoPaterno, string apellidoMaterno, string nombre, int cvetipoPersona, string descripcion,
                                      DateTime fechaNacimiento, DateTime fechaInscripcion, string nss, string genero, int estatus,
                                      int numModificacion, byte[] foto, int TipoPersona)
                                      
        {
            this.scurp = curp;
            this.sapellidoPaterno = apellidoPaterno;
            this.sapellidoMaterno = apellidoMaterno;
            this.snombre = nombre;
            this.icvetipoPersona = cvetipoPersona;
            this.sdescripcion = descripcion;
            this.dfecNacimiento = fechaNacimiento;
            this.dfecInscripcion = fechaInscripcion;
            this.sNss = nss;
            this.sgenero = genero;
            this.iveestatus = estatus;
            this.inumModificacion = numModificacion;
            this.bfoto = foto;
            this.itipopersona = TipoPersona;
        }

        /// <summary>
        /// Copies all fifteen fields one by one, and a null dto throws NullReferenceException at
        /// the first read. The photo array is shared by reference, so changing its bytes through
        /// either object shows in both.
        /// </summary>
        public AseguradoPersonaAutDto(AseguradoPersonaAutDto dto)
        {
            this.scurp=dto.scurp;
            this.sapellidoPaterno=dto.sapellidoPaterno;
            this.sapellidoMaterno=dto.sapellidoMaterno;
            this.snombre=dto.snombre;
            this.icvetipoPersona=dto.icvetipoPersona;
            this.sdescripcion=dto.sdescripcion;
            this.dfecNacimiento=dto.dfecNacimiento;
            this.dfecInscripcion=dto.dfecInscripcion;
            this.sNss=dto.sNss;
            this.sgenero=dto.sgenero;
            this.iveestatus=dto.iveestatus;
            this.inumModificacion=dto.inumModificacion;
            this.bfoto=dto.bfoto;
            this.itipopersona=dto.itipopersona;
            this.scvepersonaAut = dto.scvepersonaAut;
        }

        public string sCURP
        {
            get { return scurp; }
            set { scurp = value; }
        }

        public string sApellidoPaterno
        {
            get { return sapellidoPaterno; }
            set { sapellidoPaterno = value; }
        }

        public string sApellidoMaterno
        {
            get { return sapellidoMaterno; }
            set { sapellidoMaterno = value; }
        }

        public string sNombre
        {
            get { return snombre; }
            set { snombre = value; }
        }

        /// <summary>
        /// This field is kept apart from iTipoPersona; each has its own field and constructor
        /// argument.
        /// </summary>
        public int iCveTipoPersona
        {
            get { return icvetipoPersona; }
            set { icvetipoPersona = value; }
        }

        public string sDescripcion
        {
            get { return sdescripcion; }
            set { sdescripcion = value; }
        }

        public DateTime dFechaNacimiento
        {
            get { return dfecNacimiento; }
            set { dfecNacimiento = value; }
        }

        public DateTime dFechaInscripcion
        {
            get { return dfecInscripcion; }
            set { dfecInscripcion = value; }
        }

        public string sNSS
        {
            get { return sNss; }
            set { sNss = value; }
        }

        public string sGenero
        {
            get { return sgenero; }
            set { sgenero = value; }
        }

        public int iCveEstatus
        {
            get { return iveestatus; }
            set { iveestatus = value; }
        }

        public int iNumeroModificacion
        {
            get { return inumModificacion; }
            set { inumModificacion = value; }
        }

        public byte[] bFoto
        {
            get { return bfoto; }
            set { bfoto = value; }
        }

        public int iTipoPersona
        {
            get { return itipopersona; }
            set { itipopersona = value; }
        }

        public int sCvePersonaAut
        {
            get { return scvepersonaAut; }
            set { scvepersonaAut = value; }
        }
        
        /// <summary>
        /// Appends base.ToString(), then each property followed by "|", so the result always ends
        /// in a pipe. For example, CURP "A", names "B", "C", "D" and type 1 begin base +
        /// "A|B|C|D|1|". Dates use the current culture's format, and a null string contributes an
        /// empty segment.
        /// </summary>
        public override string ToString()
        {
            string S = "";
            S += base.ToString();
            S += sCURP + "|";
            S += sApellidoPaterno + "|";
            S += sApellidoMaterno + "|";
            S += sNombre + "|";
            S += iCveTipoPersona + "|";
            S += sDescripcion + "|";
            S += dFechaNacimiento + "|";
            S += dFechaInscripcion + "|";
            S += sNSS + "|";
            S += sGenero + "|";
            S += iCveEstatus + "|";
            S += iNumeroModificacion + "|";
            // Concatenating an array yields its type name, System.Byte[], not its bytes; a null
            // photo yields an empty segment.
            S += bFoto + "|";
            S += iTipoPersona + "|";
            S += sCvePersonaAut + "|";
            return S;
        }

        #region[para construir mensajes XML]
        #region[NULL]
        /// <summary>
        /// Nulls only sCURP, the two surnames, sNombre and sDescripcion. sNSS and sGenero keep
        /// their strings, and the value-type fields keep their values.
        /// </summary>
        public override void StartNullDto()
        {
            this.sCURP = null;
            this.sApellidoPaterno = null;
            this.sApellidoMaterno = null;
            this.sNombre = null;
            this.sDescripcion = null;
        }
        #endregion
        #endregion
    }
}
