/*
 * Holds one complementary training record for a person keyed by CURP: a record key, a period start
 * and end, course, place, hours, a document type key and a status code. The nullable hours and
 * document type start at 0, not null, and StartNullDto is the step that turns the optional text
 * and numeric fields into nulls. ToString writes all nine values, each followed by a pipe, after
 * the AbstractDto output.
 */
using System;


namespace BELDETOR.Dto
{
    public class PersonalDatosComplementariosDto : AbstractDto
    {

        private int icveDatoComplementario = 0;
        private string scurp = "";
        /// <summary>
        /// No initializer, so both period dates start at DateTime.MinValue until a constructor or
        /// setter assigns them.
        /// </summary>
        private DateTime dperiodoDesde;
        private DateTime dperiodoHasta;
        private string scurso = "";
        private string slugar = "";
        /// <summary>
        /// Nullable&lt;short&gt; lets hours and document type be absent; a null here prints as an
        /// empty slot in ToString, and reading .Value on it throws InvalidOperationException.
        /// </summary>
        private Nullable<short> sihoras = 0;
        private Nullable<short> sicveTipoDocumento = 0;
        private short siestatus = 0;


        public PersonalDatosComplementariosDto()
        {

        }
        /// <summary>
        /// Mixes direct field writes and property setters; the setters only store the value, so
        /// both routes leave the same state. The sicveDocumento argument is stored as the document
        /// type key.
        /// </summary>
        public PersonalDatosComplementariosDto(int icveDatoComplementario, string scurp, DateTime dperiodoDesde, DateTime dperiodoHasta, string scurso, string slugar, Nullable<short> sihoras, Nullable<short> sicveDocumento)
        {
            this.icveDatoComplementario = icveDatoComplementario;
            this.scurp = scurp;
            this.dPeriodoDesde = dperiodoDesde;
            this.dPeriodoHasta = dperiodoHasta;
            this.sCurso = scurso;
            this.sLugar = slugar;
            this.siHoras = sihoras;
            this.sicveTipoDocumento = sicveDocumento;
            this.siestatus = siestatus;
        }

        /// <summary>
        /// Copies all nine fields from dto, the status code included; dto must not be null or a
        /// NullReferenceException is thrown.
        /// </summary>
        public PersonalDatosComplementariosDto(PersonalDatosComplementariosDto dto)
        {
            this.icveDatoComplementario = dto.icveDatoComplementario;
            this.scurp = dto.scurp;
            this.dPeriodoDesde = dto.dperiodoDesde;
            this.dPeriodoHasta = dto.dperiodoHasta;
            this.sCurso = dto.scurso;
            this.sLugar = dto.slugar;
            this.siHoras = dto.sihoras;
            this.sicveTipoDocumento = dto.sicveTipoDocumento;
            this.siestatus = dto.siestatus;
        }

        public int iCveDatoComplementario
        {
            get
            {
                return icveDatoComplementario;
            }
            set
            {
                icveDatoComplementario = value;
            }
        }

        public string sCurp
        {
            get
            {
                return scurp;
            }
            set
            {
                scurp = value;
            }
        }

        public DateTime dPeriodoDesde
        {
            get
            {
                return dperiodoDesde;
            }
            set
            {
                dperiodoDesde = value;
            }
        }

        public DateTime dPeriodoHasta
        {
            get
            {
                return dperiodoHasta;
            }
            set
            {
                dperiodoHasta = value;
            }
        }

        public string sCurso
        {
            get
            {
                return scurso;
            }
            set
            {
                scurso = value;
            }
        }
        public string sLugar
        {
            get
            {
                return slugar;
            }
            set
            {
                slugar = value;
            }
        }
        public Nullable<short> siHoras
        {
            get
            {
                return sihoras;
            }
            set
            {
                sihoras = value;
            }
        }
        public Nullable<short> siCveTipoDocumento
        {
            get
            {
                return sicveTipoDocumento;
            }
            set
            {
                sicveTipoDocumento = value;
            }
        }
        public short siEstatus
        {
            get
            {
                return siestatus;
            }
            set
            {
                siestatus = value;
            }
        }

        /// <summary>
        /// Example: key 5, CURP "X", hours null and status 1 render as the base text, then "5|X|",
        /// the two dates in current-culture format, course and place, an empty slot for hours, the
        /// document type and finally "1|".
        /// </summary>
        public override String ToString()
        {
            String result = "";
            result = result + base.ToString();
            result = result + iCveDatoComplementario + "|";
            result = result + sCurp + "|";
            result = result + dPeriodoDesde + "|";
            result = result + dPeriodoHasta + "|";
            result = result + sCurso + "|";
            result = result + sLugar + "|";
            result = result + siHoras + "|";
            result = result + siCveTipoDocumento + "|";
            result = result + siEstatus + "|";
            return result;
        }

        /// <summary>
        /// Overrides the AbstractDto hook by setting course, place, hours and document type to
        /// null; the key, CURP, both dates and the status keep their values, since int, short and
        /// DateTime cannot hold null.
        /// </summary>
        public override void StartNullDto()
        {
            sCurso = null;
            sLugar = null;
            siHoras = null;
            siCveTipoDocumento = null;
        }

    }
}
