/*
 * Holds one weight and height measurement for the CURP in scurpNino, with observations, actions
 * and four numeric codes, as an AbstractDto. The constructors set or copy all ten fields, and each
 * property passes values straight through. ToString writes the ten values after the base text,
 * each ending in "|". Weight and height are decimals, so they keep their exact decimal digits, and
 * the two indicator codes are nullable shorts.
 */
using System;
using BELDETOR.Dto;

namespace BELDETOR.Dto
{
    public class NinoTallaPesoDto : AbstractDto
    {
        private string scurpNino = "";
        /// <summary>
        /// Both start at 0.0M. Decimal keeps the scale of that literal, so an unset value prints as
        /// 0.0, not 0.
        /// </summary>
        private decimal npeso = 0.0M;
        private decimal ntalla = 0.0M;
        private DateTime dfechaMedicion = DateTime.Now;
        private string sobservaciones = "";
        private string sacciones = "";
        private int itallaPeso = 0;
        private int itipoTalla = 0;
        /// <summary>
        /// Nullable but defaulted to 0 rather than null. Only the setters can make them null,
        /// because the ten-argument constructor takes plain short.
        /// </summary>
        private short? icveindpeso = 0;
        private short? icveindtalla = 0;

        public NinoTallaPesoDto(){}

        /// <summary>
        /// Sets all ten fields; icveindpeso and icveindtalla are converted from short to short?.
        /// </summary>
        public NinoTallaPesoDto(string scurpNino, decimal npeso, decimal ntalla,DateTime dfechaMedicion,string sobservaciones,string sacciones,int itallaPeso, int itipoTalla, short icveindpeso, short icveindtalla)
        {
            this.scurpNino = scurpNino;
            this.npeso = npeso;
            this.ntalla = ntalla;
            this.dfechaMedicion = dfechaMedicion;
            this.sobservaciones = sobservaciones;
            this.sacciones = sacciones;
            this.itallaPeso = itallaPeso;
            this.itipoTalla = itipoTalla;
            this.icveindpeso = icveindpeso;
            this.icveindtalla = icveindtalla;
        }

        /// <summary>
        /// Copies field by field. Every member is a value type or an immutable string, so the copy
        /// shares no mutable state with dto.
        /// </summary>
        public NinoTallaPesoDto(NinoTallaPesoDto dto)
        {
            this.scurpNino = dto.scurpNino;
            this.npeso = dto.npeso;
            this.ntalla = dto.ntalla;
            this.dfechaMedicion = dto.dfechaMedicion;
            this.sobservaciones = dto.sobservaciones;
            this.sacciones = dto.sacciones;
            this.itallaPeso = dto.itallaPeso;
            this.itipoTalla = dto.itipoTalla;
            this.icveindpeso = dto.icveindpeso;
            this.icveindtalla = dto.icveindtalla;
        }

        public string sCURPNino
        {
            set { scurpNino = value; }
            get { return scurpNino; }
        }

        public decimal nPeso
        {
            set { npeso = value; }
            get { return npeso; }
        }

        public decimal nTalla
        {
            set { ntalla = value; }
            get { return ntalla; }
        }

        public DateTime dFechaMedicion
        {
            set { dfechaMedicion = value; }
            get { return dfechaMedicion; }
        }

        public string sObservaciones
        {
            set { sobservaciones = value; }
            get { return sobservaciones; }
        }

        public string sAcciones
        {
            set { sacciones = value; }
            get { return sacciones; }
        }

        public int iTallaPeso
        {
            set { itallaPeso = value; }
            get { return itallaPeso; }
        }

        public int iTipoTalla
        {
            set { itipoTalla = value; }
            get { return itipoTalla; }
        }

        public short? iCveIndPeso
        {
            set { icveindpeso = value; }
            get { return icveindpeso; }
        }

        public short? iCveIndTalla
        {
            set { icveindtalla = value; }
            get { return icveindtalla; }
        }

        /// <summary>
        /// A null indicator code appends an empty segment. Decimals and the date follow the current
        /// culture, so 1.5 may print as 1,5 where the comma is the decimal separator.
        /// </summary>
        public override string ToString()
        {
            string S = "";
            S += base.ToString();
            S += this.sCURPNino + "|";
            S += this.nPeso + "|";
            S += this.nTalla + "|";
            S += this.dFechaMedicion + "|";
            S += this.sObservaciones + "|";
            S += this.sAcciones + "|";
            S += this.iTallaPeso + "|";
            S += this.iTipoTalla + "|";
            S += this.iCveIndPeso + "|";
            S += this.iCveIndTalla + "|";
            return S;
        }
    }
}
