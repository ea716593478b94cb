/*
 * Holds one professional-experience entry as an AbstractDto: a key, a CURP, a from/to period,
 * company, position, duties, reference, phone and a short status. The constructors set or copy all
 * ten fields, and the properties pass values straight through. ToString writes them
 * pipe-terminated after the base text, and StartNullDto nulls the five descriptive strings.
 * PersonalExperienciaProfesionalExtendedDto builds on this class and calls both its copy
 * constructor and its StartNullDto.
 */
using System;
using BELDETOR.Dto;
namespace BELDETOR.Dto
{
    public class PersonalExperienciaProfesionalDto : AbstractDto
    {
        int icveExperienciaProfesional = 0;
        string scurp = "";
        /// <summary>
        /// There is no initializer, so both dates start as DateTime.MinValue and print that way in
        /// ToString until they are set.
        /// </summary>
        DateTime dperiodoDesde;
        DateTime dperiodoHasta;
        string scompania = "";
        string spuesto = "";
        string sfunciones = "";
        string sreferencia = "";
        string stelefono = "";
        short siestatus = 0;

        public PersonalExperienciaProfesionalDto()
        {}

        /// <summary>
        /// Stores the period as given; nothing checks that dperiodoDesde comes before
        /// dperiodoHasta.
        /// </summary>
        public PersonalExperienciaProfesionalDto(int icveExperienciaProfesional, string scurp, DateTime dperiodoDesde, DateTime dperiodoHasta, 
                                                string scompania, string spuesto, string sfunciones, string sreferencia, string stelefono, short siestatus)
        {
            this.icveExperienciaProfesional = icveExperienciaProfesional;
            this.scurp = scurp;
            this.dperiodoDesde = dperiodoDesde;
            this.dperiodoHasta = dperiodoHasta;
            this.scompania = scompania;
            this.spuesto = spuesto;
            this.sfunciones = sfunciones;
            this.sreferencia = sreferencia;
            this.stelefono = stelefono;
            this.siestatus = siestatus;
        }

        /// <summary>
        /// Copies all ten fields; the extended subclass's copy constructor relies on this to copy
        /// anything at all.
        /// </summary>
        public PersonalExperienciaProfesionalDto(PersonalExperienciaProfesionalDto dto)
        {
            this.icveExperienciaProfesional = dto.icveExperienciaProfesional;
            this.scurp = dto.scurp;
            this.dperiodoDesde = dto.dperiodoDesde;
            this.dperiodoHasta = dto.dperiodoHasta;
            this.scompania = dto.scompania;
            this.spuesto = dto.spuesto;
            this.sfunciones = dto.sfunciones;
            this.sreferencia= dto.sreferencia;
            this.stelefono= dto.stelefono;
            this.siestatus = dto.siestatus;
        }

        public int iCveExperienciaProfesional
        {
            get { return icveExperienciaProfesional; }
            set { icveExperienciaProfesional = value; }
        }

        public string sCurp
        {
            get { return scurp; }
            set { scurp = value; }
        }

        public DateTime dPeriodoDesde
        {
            get { return dperiodoDesde; }
            set { dperiodoDesde = value; }
        }

        public DateTime dPeriodoHasta
        {
            get { return dperiodoHasta; }
            set { dperiodoHasta = value; }
        }

        public string sCompania
        {
            get { return scompania; }
            set { scompania = value; }
        }

        public string sPuesto
        {
            get { return spuesto; }
            set { spuesto = value; }
        }

        public string sFunciones
        {
            get { return sfunciones; }
            set { sfunciones = value; }
        }

        public string sReferencia
        {
            get { return sreferencia; }
            set { sreferencia = value; }
        }

        public string sTelefono
        {
            get { return stelefono; }
            set { stelefono = value; }
        }

        public short siEstatus
        {
            get { return siestatus; }
            set { siestatus = value; }
        }

        /// <summary>
        /// For example, key 5, CURP "X" and status 1 give base +
        /// "5|X|&lt;desde&gt;|&lt;hasta&gt;|...|1|". Strings nulled by StartNullDto show as empty
        /// segments.
        /// </summary>
        public override string ToString()
        {
            string S = "";
            S += base.ToString();
         
            S += this.iCveExperienciaProfesional + "|";
            S += this.sCurp + "|";
            S += this.dPeriodoDesde + "|";
            S += this.dPeriodoHasta + "|";
            S += this.sCompania + "|";
            S += this.sPuesto + "|";
            S += this.sFunciones + "|";
            S += this.sReferencia + "|";
            S += this.sTelefono + "|";
            S += this.siEstatus + "|";
            
            return S;
        }

        #region [NULL]

        /// <summary>
        /// sCurp, both dates, the key and the status keep their values.
        /// </summary>
        public override void StartNullDto()
        {
            sCompania = null;
            sPuesto = null;
            sFunciones = null;
            sReferencia = null;
            sTelefono = null;
        }

        #endregion

    }
}
