/*
 * Checks an insured person's entitlement validity through the wsVigencia service and records the
 * outcome for each child in a log table. The caller assigns Conexion and Transaccion before
 * calling, and every DAO in a query is built from them at that moment. Each query has two paths.
 * When soloInscritos is false, SINDO data for the NSS is sent to ConsultarVigenciaNSS and nothing
 * is logged. When it is true, the enrolled children are sent to ConsultarVigencia and each one is
 * logged with the returned TipoMovimiento. ConsultaVigenciaSala adds room and unit filters, plus
 * time limits on how often the service is called.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using BELDETOR.Dao;
using BELDETOR.Dto.WebServices;
using IxdeVio.Web.Service.wsVigencia;
using BELDETOR.Dao.WebServices;
using BELDETOR.Framework.Util;
using BELDETOR.Dao.Vigencias;

namespace IxdeVio.Web.Service.Proxy.Vigencia
{
    public sealed class VigenciaDerechos
    {

        #region "Declaración de Variables"

        /// <summary>
        /// Both fields stay null until the caller sets the matching property. The DAOs are handed
        /// whatever values the fields hold when a query runs.
        /// </summary>
        private SqlTransaction sqlTransaction = null;
        private SqlConnection sqlConnection = null;

        private wsVigencia.Vigencia wService = new wsVigencia.Vigencia();

        #endregion

        #region "Propiedades"

        public SqlTransaction Transaccion
        {
            get { return this.sqlTransaction; }
            set { this.sqlTransaction = value; }
        }

        public SqlConnection Conexion
        {
            get { return this.sqlConnection; }
            set { this.sqlConnection = value; }
        }

        #endregion

        #region "Constructor"
        /// <summary>
        /// Points the service at urlWS and copies the authorization keys from a new
        /// InformacionGuarderia into the request header. This happens without checking its
        /// exception list.
        /// </summary>
        public VigenciaDerechos(string urlWS)
        {            
            wService.Url = urlWS;
            InformacionGuarderia infoGuarderia = new InformacionGuarderia();

            wService.AutorizacionHeaderValue = new AutorizacionHeader();
            wService.AutorizacionHeaderValue.ClaveDelegacion = infoGuarderia.ClaveDelegacion;
            wService.AutorizacionHeaderValue.ClaveEsquema = infoGuarderia.ClaveEsquema;
            wService.AutorizacionHeaderValue.ClaveLocalidad = infoGuarderia.ClaveLocalidad;
            wService.AutorizacionHeaderValue.ClaveNumUnidad = infoGuarderia.ClaveNumUnidad;
            wService.AutorizacionHeaderValue.IdApp = infoGuarderia.IdApp;
        }
        #endregion

        #region "Métodos"

        /// <summary>
        /// Queries validity for one NSS and period. Returns null when soloInscritos is true and no
        /// enrolled rows are found.
        /// </summary>
        public ResultadoVigencia ConsultaVigencia(string nss, bool soloInscritos, int periodo, int mes, int anio)
        {
            ResultadoVigencia resultado = null;

            RRE_VigenciaDerechosDao daoRR = new RRE_VigenciaDerechosDao(sqlConnection, sqlTransaction);
            PRE_BitracoraVigenciaDerechoDao dao = new PRE_BitracoraVigenciaDerechoDao(sqlConnection, sqlTransaction);
            AseguradoDao apDao = new AseguradoDao(sqlConnection, sqlTransaction);

            VigenciaDto vigenciaDto = new VigenciaDto();
            vigenciaDto.sNSS = nss;
            //vigenciaDto.iMes uses YYYYMM
            vigenciaDto.iMes = Convert.ToInt32(anio.ToString() + mes.ToString("00"));

            DatosAseguradoDto datosAseg = null;

            List<AseguradoExtendedDto> lstAseg = new List<AseguradoExtendedDto>();
            SINDODao sindoDao = new SINDODao(sqlConnection, sqlTransaction);
            if (!soloInscritos)
            {
                AseguradoExtendedDto aseguradoEXTdto =
                sindoDao.GET_VERIFICA_VIGENCIA_TRAMITE(vigenciaDto);
                datosAseg = new DatosAseguradoDto();
                datosAseg.NSS = aseguradoEXTdto.sNSS;
                // Value requires dFechaBajaSINDO to be set on the SINDO row.
                datosAseg.dFechaBaja = aseguradoEXTdto.dFechaBajaSINDO.Value;
                datosAseg.iIdCatTipoTutor = aseguradoEXTdto.iIdCatTipoTutor;
                datosAseg.sMatricula = aseguradoEXTdto.sMatricula.Trim();

                resultado = wService.ConsultarVigenciaNSS(datosAseg);
                // Clearing datosAseg skips the logging loop below, so this path returns the
                // service result with no log entry.
                datosAseg = null;
            }
            else
            {
                // Each row describes one child. The insured person's own fields are read from the
                // first row only.
                lstAseg = apDao.SEARCH_ASEGURADOS_VERIFICAR_VIGENCIA(vigenciaDto);
                if (lstAseg.Count != 0)
                {
                    datosAseg = new DatosAseguradoDto();
                    datosAseg.CURP = lstAseg[0].sCURP;
                    datosAseg.NombreAsegurado = lstAseg[0].sNombre;
                    datosAseg.NSS = lstAseg[0].sNSS;
                    datosAseg.Periodo = periodo;
                    datosAseg.Mes = mes;
                    datosAseg.Anio = anio;
                    datosAseg.sMatricula = lstAseg[0].sMatricula;
                    datosAseg.iIdCatTipoTutor = lstAseg[0].iIdCatTipoTutor;
                    datosAseg.dFechaBaja = lstAseg[0].dFechaBajaSINDO.Value;

                    // The array, when missing, gets one slot per returned row, and the loop below
                    // fills every slot.
                    if (datosAseg.Beneficiarios == null)
                        datosAseg.Beneficiarios = new DatosBeneficiario[lstAseg.Count];

                    for (int i = 0; i < lstAseg.Count; i++)
                    {
                        datosAseg.Beneficiarios[i] = new DatosBeneficiario();
                        datosAseg.Beneficiarios[i].CURPNino = lstAseg[i].sCurpNino;
                        // The status is turned into an int by going through its string form.
                        datosAseg.Beneficiarios[i].CveEstatus = int.Parse(lstAseg[i].siCveEstatus.ToString());
                        datosAseg.Beneficiarios[i].CveNumeroSala = lstAseg[i].sCveNumeroSalaNino;
                        datosAseg.Beneficiarios[i].NombreNino = lstAseg[i].sNombreNino;
                    }

                    resultado = wService.ConsultarVigencia(datosAseg);                    
                }
            }

            // Here iMes holds the plain month rather than the year-month value built above. The
            // log status is the service's TipoMovimiento as text.
            if (datosAseg != null)
            {
                foreach (DatosBeneficiario item in datosAseg.Beneficiarios)
                {
                    vigenciaDto = new VigenciaDto();
                    vigenciaDto.sCurp = item.CURPNino;
                    vigenciaDto.iAnio = datosAseg.Anio;
                    vigenciaDto.iMes = datosAseg.Mes;
                    vigenciaDto.iPeriodo = datosAseg.Periodo;
                    vigenciaDto.sSala = item.CveNumeroSala;
                    vigenciaDto.sEstatusSolicitud = resultado.TipoMovimiento.ToString();
                    dao.UPDATE_BITACORA(vigenciaDto);
                }
            }
            return resultado;
        }

        /// <summary>
        /// Works like ConsultaVigencia but limits the lookup to one room, delegation and unit, and
        /// avoids repeat service calls inside a day.
        /// </summary>
        public ResultadoVigencia ConsultaVigenciaSala(string nss, bool soloInscritos, int periodo, int mes, int anio, string CveNumeroSala, string Ps_CveDelegacion, string Ps_CveNumeroUnidad)
        {
            ResultadoVigencia resultado = null;

            AseguradoDao apDao = new AseguradoDao(sqlConnection, sqlTransaction);
            PRE_BitracoraVigenciaDerechoDao dao = new PRE_BitracoraVigenciaDerechoDao(sqlConnection, sqlTransaction);
 

            SINDODao sindoDao = new SINDODao(sqlConnection, sqlTransaction);

            DatosAseguradoDto datosAseg = null;
            List<AseguradoExtendedDto> lstAseg = new List<AseguradoExtendedDto>();

            VigenciaDto vigenciaDto = new VigenciaDto();
            // iOpcion, delegation, unit and room are filled only here, for
            // SEARCH_ASEGURADOS_VERIFICAR_VIGENCIA_SALA and the SINDO lookup.
            vigenciaDto.iOpcion = 2;
            vigenciaDto.sCveDelegacion = Ps_CveDelegacion;
            vigenciaDto.sCveNumUnidad = Ps_CveNumeroUnidad;
            vigenciaDto.sSala = CveNumeroSala;
            vigenciaDto.iAnio = anio;
            vigenciaDto.sNSS = nss;
            //vigenciaDto.iMes uses YYYYMM
            vigenciaDto.iMes = Convert.ToInt32(anio.ToString() + mes.ToString("00"));
            vigenciaDto.iPeriodo = periodo;

            if (!soloInscritos)
            {
                // The service is called only if the last non-enrolled query is more than 24 hours
                // old. For example, a query 10 hours ago puts the limit 14 hours ahead, so
                // resultado stays null and null is returned.
                if (dao.ULTIMA_FECHA_CONSULTA_NOINSCRITOS(nss.ToString()).AddHours(24) < DateTime.Now)
                {
                    AseguradoExtendedDto aseguradoEXTdto =
                    sindoDao.GET_VERIFICA_VIGENCIA_TRAMITE(vigenciaDto);
                    datosAseg = new DatosAseguradoDto();
                    datosAseg.NSS = aseguradoEXTdto.sNSS;
                    datosAseg.dFechaBaja = aseguradoEXTdto.dFechaBajaSINDO.Value;
                    datosAseg.iIdCatTipoTutor = aseguradoEXTdto.iIdCatTipoTutor;
                    datosAseg.sMatricula = aseguradoEXTdto.sMatricula;
                    resultado = wService.ConsultarVigenciaNSS(datosAseg);
                    datosAseg = null;
                }
            }
            else
            {

                lstAseg = apDao.SEARCH_ASEGURADOS_VERIFICAR_VIGENCIA_SALA(vigenciaDto);
                if (lstAseg.Count != 0)
                {
                    datosAseg = new DatosAseguradoDto();
                    datosAseg.CURP = lstAseg[0].sCURP;
                    datosAseg.NombreAsegurado = lstAseg[0].sNombre;
                    datosAseg.NSS = lstAseg[0].sNSS;
                    datosAseg.Periodo = periodo;
                    datosAseg.Mes = mes;
                    datosAseg.Anio = anio;
                    datosAseg.dFechaBaja = lstAseg[0].dFechaBajaSINDO.Value;
                    datosAseg.iIdCatTipoTutor = lstAseg[0].iIdCatTipoTutor;
                    datosAseg.sMatricula = lstAseg[0].sMatricula.Trim();

                    // The tutor code is "A" or "BI" by type, or empty for any other type. A "C" is
                    // added when both continuity fields are set, so BI with continuity gives "BIC"
                    // and an unmatched type with continuity gives "C".
                    string tipoTutor = "";
                    if (lstAseg[0].iIdCatTipoTutor == Convert.ToInt16(Constants.eTipoTutor.A))
                    {
                        tipoTutor = "A";
                    }
                    else if (lstAseg[0].iIdCatTipoTutor == Convert.ToInt16(Constants.eTipoTutor.BI))
                    {
                        tipoTutor = "BI";
                    }
                    if ((lstAseg[0].iFolioReferenciaContinuidad != null) && (lstAseg[0].iAnioReferenciaContinuidad != null))
                    {
                        tipoTutor += "C";
                    }
                    datosAseg.TipoTutor = tipoTutor;

                    if (datosAseg.Beneficiarios == null)
                        datosAseg.Beneficiarios = new DatosBeneficiario[lstAseg.Count];

                    for (int i = 0; i < lstAseg.Count; i++)
                    {
                        datosAseg.Beneficiarios[i] = new DatosBeneficiario();
                        datosAseg.Beneficiarios[i].CURPNino = lstAseg[i].sCurpNino;
                        datosAseg.Beneficiarios[i].CveEstatus = int.Parse(lstAseg[i].siCveEstatus.ToString());
                        datosAseg.Beneficiarios[i].CveNumeroSala = lstAseg[i].sCveNumeroSalaNino;
                        datosAseg.Beneficiarios[i].NombreNino = lstAseg[i].sNombreNino;
                    }

                    // The key for the last-query date is the first child's CURP with the period,
                    // month and year.
                    vigenciaDto = new VigenciaDto();
                    vigenciaDto.iAnio = datosAseg.Anio;
                    vigenciaDto.iMes = datosAseg.Mes;
                    vigenciaDto.sCurp = datosAseg.Beneficiarios[0].CURPNino;
                    vigenciaDto.iPeriodo = datosAseg.Periodo;


                    if ((DateTime.Now.Subtract(dao.ULTIMA_FECHA_CONSULTA(vigenciaDto))).TotalDays >= 1)
                        resultado = wService.ConsultarVigencia(datosAseg);
                    else
                    {
                        resultado = new ResultadoVigencia();
                        resultado.FechaMovimiento = System.DateTime.Today.ToShortDateString();
                        resultado.TipoMovimiento = 0;
                        resultado.Nombre = "sin cambio";                        
                        return resultado;
                    }
                }
            }

            // This is only reached with datosAseg set after a real ConsultarVigencia call. Each
            // child is logged with the month alone in iMes.
            if (datosAseg != null)
            {
                foreach (DatosBeneficiario item in datosAseg.Beneficiarios)
                {
                    vigenciaDto = new VigenciaDto();
                    vigenciaDto.sCurp = item.CURPNino;
                    vigenciaDto.iAnio = datosAseg.Anio;
                    vigenciaDto.iMes = datosAseg.Mes;
                    vigenciaDto.iPeriodo = datosAseg.Periodo;
                    vigenciaDto.sSala = item.CveNumeroSala;
                    vigenciaDto.sEstatusSolicitud = resultado.TipoMovimiento.ToString();
                    dao.UPDATE_BITACORA(vigenciaDto);
                }
            }

            return resultado;
        }

        /// <summary>
        /// Ignores x0 and builds a random result. A value from 0 to 29 is drawn, and the 10
        /// multiples of 3 give TipoMovimiento 1 while the rest give 2. A draw of 9, for example,
        /// gives 1 with a date 9 days from now in dd/MM/yyyy.
        /// </summary>
        public ResultadoVigencia VerificarDummy(long x0)
        {
            ResultadoVigencia resultado = new ResultadoVigencia();
            Random rnd = new Random();
            int suma = rnd.Next(30);
            if (suma % 3 == 0)
                resultado.TipoMovimiento = 1;
            else
                resultado.TipoMovimiento = 2;

            resultado.FechaMovimiento = DateTime.Now.AddDays(suma).ToString("dd/MM/yyyy");

            return resultado;
        }

        #endregion
    }
}
