/*
 * Extends a BajaDto record with dates, name parts, descriptions, delegation and locality keys and
 * texts, a year and month, and several more display strings. The copy constructor passes dto to
 * the base copy constructor and then copies the extended fields. ToString flattens the values into
 * a pipe-delimited line after the base text, and StartNullDto clears extended values to null
 * before delegating to the base.
 */
using System;

namespace BELDETOR.Dto.Bajas
{
    public class BajaExtendedDto : BajaDto
    {
        #region atributos
        /// <summary>
        /// The four nullable dates default to the local clock time at construction rather than
        /// null; StartNullDto sets them to null.
        /// </summary>
        DateTime? dfechaInscripcion = DateTime.Now;

        public DateTime? dFechaInscripcion
        {
            get { return dfechaInscripcion; }
            set { dfechaInscripcion = value; }
        }

        String sdescripcionSala = "";

        public String sDescripcionSala
        {
            get { return sdescripcionSala; }
            set { sdescripcionSala = value; }
        }

        String sdescripcionTipoBaja = "";

        public String sDescripcionTipoBaja
        {
            get { return sdescripcionTipoBaja; }
            set { sdescripcionTipoBaja = value; }
        }

        String sdescripcionMotivo = "";

        public String sDescripcionMotivo
        {
            get { return sdescripcionMotivo; }
            set { sdescripcionMotivo = value; }
        }

        DateTime? dfechaBajaSINDO = DateTime.Now;

        public DateTime? dFechaBajaSINDO
        {
            get { return dfechaBajaSINDO; }
            set { dfechaBajaSINDO = value; }
        }

        String sapellidoPaterno = "";

        public String sApellidoPaterno
        {
            get { return sapellidoPaterno; }
            set { sapellidoPaterno = value; }
        }

        String sapellidoMaterno = "";

        public String sApellidoMaterno
        {
            get { return sapellidoMaterno; }
            set { sapellidoMaterno = value; }
        }

        String snombre = "";

        public String sNombre
        {
            get { return snombre; }
            set { snombre = value; }
        }

        DateTime? dfechaInicio = DateTime.Now;

        public DateTime? dFechaInicio
        {
            get { return dfechaInicio; }
            set { dfechaInicio = value; }
        }

        DateTime? dfechaFin = DateTime.Now;

        public DateTime? dFechaFin
        {
            get { return dfechaFin; }
            set { dfechaFin = value; }
        }

        /// <summary>
        /// Delegation and locality are each carried both as a key and as a description text;
        /// ToString writes the two keys before the two descriptions.
        /// </summary>
        String scveDelegacion = "";

        public String sCveDelegacion
        {
            get { return scveDelegacion; }
            set { scveDelegacion = value; }
        }

        String scveLocalidad = "";

        public String sCveLocalidad
        {
            get { return scveLocalidad; }
            set { scveLocalidad = value; }
        }

        String sdescDelegacion = "";

        public String sDescDelegacion
        {
            get { return sdescDelegacion; }
            set { sdescDelegacion = value; }
        }

        String sdescLocalidad = "";

        public String sDescLocalidad
        {
            get { return sdescLocalidad; }
            set { sdescLocalidad = value; }
        }

        /// <summary>
        /// sMesBaja is text, kept apart from the numeric iMes and the text sMesInfo; all three are
        /// copied and printed.
        /// </summary>
        String smesBaja = "";

        public String sMesBaja
        {
            get { return smesBaja; }
            set { smesBaja = value; }
        }

        String scveEstatus = "";

        public String sCveEstatus
        {
            get { return scveEstatus; }
            set { scveEstatus = value; }
        }

        String scveNumeroUnidad = "";

        public String sCveNumeroUnidad
        {
            get { return scveNumeroUnidad; }
            set { scveNumeroUnidad = value; }
        }

        /// <summary>
        /// Year and month default to 0, so a fresh instance prints "0|0|" for them; once
        /// StartNullDto makes them null they print as empty.
        /// </summary>
        Int32? ianio = 0;

        public Int32? iAnio
        {
            get { return ianio; }
            set { ianio = value; }
        }

        Int32? imes = 0;

        public Int32? iMes
        {
            get { return imes; }
            set { imes = value; }
        }

        String smesinfo = "";
        public String sMesInfo
        {
            get { return smesinfo; }
            set { smesinfo = value; }
        }

        string sdescmoviemiento = "";
        public string sDescMoviemiento
        {
            get { return sdescmoviemiento; }
            set { sdescmoviemiento = value; }
        }

        /// <summary>
        /// Kept apart from sDescripcionSala; both are copied and printed, sDescripcionSala near the
        /// start of the line and this one near the end.
        /// </summary>
        string sdescsala = "";
        public string sDescSala
        {
            get { return sdescsala; }
            set { sdescsala = value; }
        }

        /// <summary>
        /// Held as text rather than DateTime, so ToString prints it exactly as assigned, with no
        /// culture formatting.
        /// </summary>
        string sfechaNacimiento = "";
        public string sFechaNacimiento
        {
            get { return sfechaNacimiento; }
            set { sfechaNacimiento = value; }
        }

        string snss = "";
        public string sNSS
        {
            get { return snss; }
            set { snss = value; }
        }

        /// <summary>
        /// A nullable int that defaults to 0; its ToString gives the digits, or an empty string
        /// when null.
        /// </summary>
        int? iesaseguradoDRARONO = 0;
        public int? iEsAseguradoDRARONO
        {
            get { return iesaseguradoDRARONO; }
            set { iesaseguradoDRARONO = value; }
        }

        #endregion

        #region Contructores
        public BajaExtendedDto()
        {
        }

        /// <summary>
        /// The base copy constructor fills the inherited values first; this body then copies the
        /// extended fields straight from dto's private fields, which C# allows within the same
        /// class.
        /// </summary>
        public BajaExtendedDto(BajaExtendedDto dto)
            : base(dto)
        {
            dfechaInscripcion = dto.dfechaInscripcion;
            sdescripcionSala = dto.sdescripcionSala;
            sdescripcionTipoBaja = dto.sdescripcionTipoBaja;
            sdescripcionMotivo = dto.sdescripcionMotivo;
            dfechaBajaSINDO = dto.dfechaBajaSINDO;
            sapellidoPaterno = dto.sapellidoPaterno;
            sapellidoMaterno = dto.sapellidoMaterno;
            snombre = dto.snombre;
            dfechaInicio = dto.dfechaInicio;
            dfechaFin = dto.dfechaFin;

            scveDelegacion = dto.scveDelegacion;
            scveLocalidad = dto.scveLocalidad;
            sdescDelegacion = dto.sdescDelegacion;
            sdescLocalidad = dto.sdescLocalidad;
            smesBaja = dto.smesBaja;
            scveEstatus = dto.scveEstatus;
            scveNumeroUnidad = dto.scveNumeroUnidad;

            ianio = dto.ianio;
            imes = dto.imes;
            smesinfo = dto.smesinfo;

            sdescmoviemiento = dto.sdescmoviemiento;
            sdescsala = dto.sdescsala;
            sfechaNacimiento = dto.sfechaNacimiento;
            snss = dto.snss;
            iesaseguradoDRARONO = dto.iesaseguradoDRARONO;
        }


        #endregion

        #region metodos

        /// <summary>
        /// Builds the line in a fixed order, each value followed by a pipe: base text, registration
        /// date, descriptions, name parts, start and end dates, delegation and locality keys and
        /// texts, month text, status, unit, year, month, month info and the last five extras.
        /// </summary>
        public override String ToString()
        {
            String line = "";
            line += base.ToString();

            // A null registration date, as after StartNullDto, prints as empty. The date is written
            // in the current culture's short format.
            line += (dFechaInscripcion.HasValue ? dFechaInscripcion.Value.ToShortDateString() : "") + "|";
            line += sDescripcionSala + "|";
            line += sDescripcionTipoBaja + "|";
            line += sDescripcionMotivo + "|";
            line += sApellidoPaterno + "|";
            line += sApellidoMaterno + "|";
            line += sNombre + "|";
            // Unlike the registration date, these nullable dates use the full DateTime ToString,
            // so they include the time in current-culture format, or print as empty when null.
            line += dFechaInicio.ToString() + "|";
            line += dFechaFin.ToString() + "|";

            line += sCveDelegacion + "|";
            line += sCveLocalidad + "|";
            line += sDescDelegacion + "|";
            line += sDescLocalidad + "|";
            line += sMesBaja + "|";
            line += sCveEstatus + "|";
            line += sCveNumeroUnidad + "|";

            // Nullable numbers print as digits, or as empty when null; e.g. year 2023 and month 4
            // give "2023|4|".
            line += iAnio.ToString() + "|";
            line += iMes.ToString() + "|";
            line += sMesInfo + "|";

            line += sDescMoviemiento + "|";
            line += sDescSala + "|";
            line += sFechaNacimiento + "|";
            line += sNSS + "|";
            line += iEsAseguradoDRARONO.ToString() + "|";

            return line;
        }


        /// <summary>
        /// Sets the extended strings, dates and numbers to null, then delegates to the base;
        /// afterwards a cleared string or nullable value in ToString adds just "|".
        /// </summary>
        public override void StartNullDto()
        {
            dFechaInscripcion = null;
            sDescripcionSala = null;
            sDescripcionMotivo = null;
            dFechaBajaSINDO = null;
            sApellidoPaterno = null;
            sApellidoMaterno = null;
            sNombre = null;
            dFechaInicio = null;
            dFechaFin = null;
            sCveDelegacion = null;
            sCveLocalidad = null;
            sDescDelegacion = null;
            sDescLocalidad = null;
            sMesBaja = null;
            sCveEstatus = null;
            sCveNumeroUnidad = null;
            iAnio = null;
            iMes = null;
            sMesInfo = null;
            sDescMoviemiento = null;
            sDescSala = null;
            sFechaNacimiento = null;
            sNSS = null;
            iEsAseguradoDRARONO = null;
            base.StartNullDto();

        }

        #endregion
    }
}
