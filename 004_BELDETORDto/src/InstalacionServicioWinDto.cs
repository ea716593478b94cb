/*
 * Records a version string, a date and a status flag as an AbstractDto. It has constructors that
 * set or copy all three fields and a ToString that appends them, each followed by "|", after the
 * base text.
 */
using System;
using BELDETOR.Dto;
namespace BELDETOR.Dto
{
    public class InstalacionServicioWinDto : AbstractDto
    {
        string sversion = "";
        /// <summary>
        /// Defaults to the moment of construction when the parameterless constructor is used.
        /// </summary>
        DateTime dfecha = DateTime.Now;
        bool bestatus = false;
        public InstalacionServicioWinDto() { }

        public InstalacionServicioWinDto(string sversion, DateTime dfecha, bool bestatus)
        {
            this.sversion = sversion;
            this.dfecha = dfecha;
            this.bestatus = bestatus;
        }

        public InstalacionServicioWinDto(InstalacionServicioWinDto dto)
        {
            this.sversion = dto.sversion;
            this.dfecha = dto.dfecha;
            this.bestatus = dto.bestatus;
        }

        public string sVersion
        {
            get { return sversion; }
            set { sversion = value; }
        }

        public DateTime dFecha
        {
            get { return dfecha; }
            set { dfecha = value; }
        }

        public bool bEstatus
        {
            get { return bestatus; }
            set { bestatus = value; }
        }
        /// <summary>
        /// For example, version "1", a date and true give base + "1|&lt;date in current
        /// culture&gt;|True|".
        /// </summary>
        public override string ToString()
        {
            string S = "";
            S += base.ToString();
            S += sVersion + "|";
            S += dFecha + "|";
            S += bEstatus + "|";
            return S;
        }
    }
}
