/*
 * Asks a remote Vigencia web service about an insured person identified by NSS, and logs the
 * returned movement type for each beneficiary entry in a local bitacora table. Both query methods
 * build their DAOs from the connection and transaction stored through Conexion and Transaccion, so
 * those must be set before any query. When soloInscritos is false, only the person's SINDO data is
 * sent with ConsultarVigenciaNSS and nothing is logged. When it is true, the person plus one entry
 * per enrolled beneficiary is sent with ConsultarVigencia, and each entry is logged.
 * ConsultaVigenciaSala adds a once-a-day throttle based on the last logged query.
 */
namespace IxdeVio.Web.Service.Proxy.Vigencia {
    using System;
    using System.Data.SqlClient;
    using BELDETOR.Dao.WebServices;
    using BELDETOR.Dto.WebServices;
    using BELDETOR.Dao;
    using System.Collections.Generic;
    using IxdeVio.Web.Service.wsVigencia;
    using BELDETOR.Dao.Vigencias;
    using BELDETOR.Dto;


    public sealed class VigenciaDerechos
    {
        /// <summary>
        /// Set from outside through Transaccion and Conexion. Every DAO made in the query methods
        /// gets these values, so the queries run on the caller's connection and inside its
        /// transaction.
        /// </summary>
        private SqlTransaction sqlTransaction;
        private SqlConnection sqlConnection;

        Vigencia wService = new Vigencia();

        #region Constructores

        /// <summary>
        /// Sets the endpoint and copies the unit's identity keys into the authorization header sent
        /// with every Vigencia call. No exception list from InformacionGuarderia is checked here.
        /// </summary>
        public VigenciaDerechos(string urlWS)
        {
            wService.Url = urlWS;
            InformacionGuarderia igd = new InformacionGuarderia();
            wService.AutorizacionHeaderValue = new AutorizacionHeader();
            wService.AutorizacionHeaderValue.ClaveDelegacion = igd.ClaveDelegacion;
            wService.AutorizacionHeaderValue.ClaveEsquema = igd.ClaveEsquema;
            wService.AutorizacionHeaderValue.ClaveLocalidad = igd.ClaveLocalidad;
            wService.AutorizacionHeaderValue.ClaveNumUnidad = igd.ClaveNumUnidad;
            wService.AutorizacionHeaderValue.IdApp = igd.IdApp;
        }

        #endregion


        /// <summary>
        /// Returns the service result for the NSS. It returns null when soloInscritos is true and
        /// the search finds no enrolled rows. periodo is used only on the enrolled path.
        /// </summary>
        public ResultadoVigencia ConsultaVigencia(string nss, bool soloInscritos,int periodo, int mes, int anio)
        {
            ResultadoVigencia result = null;
            RRE_VigenciaDerechosDao vigenciaDao = new RRE_VigenciaDerechosDao(this.sqlConnection, this.sqlTransaction);
            PRE_BitracoraVigenciaDerechoDao bitDao = new PRE_BitracoraVigenciaDerechoDao(this.sqlConnection, this.sqlTransaction);
            AseguradoDao q = new AseguradoDao(sqlConnection, sqlTransaction);
            VigenciaDto vigDto = new VigenciaDto();
            vigDto.sNSS = nss;
            // Packs year and month into one number by appending the month padded to two digits.
            // Month 7 appends "07", so the value equals year × 100 + 7.
            vigDto.iMes = Convert.ToInt32(anio.ToString() + mes.ToString("00"));
            DatosAseguradoDto datosasegurado = null;
            List<AseguradoExtendedDto> list = new List<AseguradoExtendedDto>();
            SINDODao sindoDao = new SINDODao(sqlConnection, sqlTransaction);

            if (!soloInscritos)
            {
                // The .Value reads below need the SINDO record to hold a leave date and a
                // scholarship flag. A null in either throws InvalidOperationException.
                AseguradoExtendedDto asegurado = sindoDao.GET_VERIFICA_VIGENCIA_TRAMITE(vigDto);

                datosasegurado = new DatosAseguradoDto();
                datosasegurado.NSS = asegurado.sNSS;
                datosasegurado.dFechaBaja = asegurado.dFechaBajaSINDO.Value;
                datosasegurado.bBecario = asegurado.bBecario.Value;
                datosasegurado.sMatricula = asegurado.sMatricula.Trim();
                result = wService.ConsultarVigenciaNSS(datosasegurado);
                // Clearing datosasegurado makes the log loop below skip this path, so only the
                // enrolled path writes bitacora rows.
                datosasegurado = null;
            }
            else
            {
                // Each row pairs the person's data with one enrolled beneficiary. The person's
                // fields come from the first row, and every row becomes one beneficiary entry.
                list = q.SEARCH_ASEGURADOS_VERIFICAR_VIGENCIA(vigDto);

                if (list.Count != 0)
                {
                    datosasegurado = new DatosAseguradoDto();
                    datosasegurado.CURP = list[0].sCURP;
                    datosasegurado.NombreAsegurado = list[0].sNombre;
                    datosasegurado.NSS = list[0].sNSS;
                    datosasegurado.Periodo = periodo;
                    datosasegurado.Mes = mes;
                    datosasegurado.Anio = anio;
                    datosasegurado.sMatricula = list[0].sMatricula;
                    datosasegurado.bBecario = list[0].bBecario.Value;
                    datosasegurado.dFechaBaja = list[0].dFechaBajaSINDO.Value;
                    // The array is sized to the row count, so index i in the loop maps row i to
                    // beneficiary i.
                    if (datosasegurado.Beneficiarios == null)
                        datosasegurado.Beneficiarios = new DatosBeneficiario[list.Count];
                    for (int i = 0; i < list.Count; i++)
                    {
                        datosasegurado.Beneficiarios[i] = new DatosBeneficiario();
                        datosasegurado.Beneficiarios[i].CURPNino = list[i].sCurpNino;
                        datosasegurado.Beneficiarios[i].CveEstatus = int.Parse(list[i].siCveEstatus.ToString());
                        datosasegurado.Beneficiarios[i].CveNumeroSala = list[i].sCveNumeroSalaNino;
                        datosasegurado.Beneficiarios[i].NombreNino = list[i].sNombreNino;
                    }
                    result = wService.ConsultarVigencia(datosasegurado);
                }
            }
            // Writes one log row per beneficiary, keyed by beneficiary CURP, year, month, period
            // and room. The movement type from the service is stored as the request status.
            if (datosasegurado != null){
                foreach (DatosBeneficiario tempDataBeneficiario in datosasegurado.Beneficiarios)
                {
                    vigDto = new VigenciaDto();
                    vigDto.sCurp = tempDataBeneficiario.CURPNino;
                    vigDto.iAnio = datosasegurado.Anio;
                    vigDto.iMes = datosasegurado.Mes;
                    vigDto.iPeriodo=datosasegurado.Periodo;
                    vigDto.sSala=tempDataBeneficiario.CveNumeroSala;
                    vigDto.sEstatusSolicitud=result.TipoMovimiento.ToString();
                    bitDao.UPDATE_BITACORA(vigDto);
                }
            }
            return result;
        }

        /// <summary>
        /// Follows the same flow as ConsultaVigencia, narrowed by iOpcion 2 to one room of the
        /// given delegation and unit, with a 24-hour throttle on both paths. It returns null when
        /// the non-enrolled path is throttled or the enrolled search finds nothing. It returns a
        /// synthetic "sin cambio" result when the enrolled path is throttled.
        /// </summary>
        public ResultadoVigencia ConsultaVigenciaSala(string nss,
                                                    bool soloInscritos,
                                                    int periodo,
                                                    int mes,
                                                    int anio, 
                                                    string CveNumeroSala, 
                                                    string Ps_CveDelegacion,
                                                    string Ps_CveNumeroUnidad)
        {
            ResultadoVigencia result = null;
            AseguradoDao q = new AseguradoDao(sqlConnection, sqlTransaction);
            PRE_BitracoraVigenciaDerechoDao bitDao = new PRE_BitracoraVigenciaDerechoDao(this.sqlConnection, this.sqlTransaction);
            SINDODao sindoDao = new SINDODao(sqlConnection, sqlTransaction);
            DatosAseguradoDto datosasegurado = null;
            List<AseguradoExtendedDto> list = new List<AseguradoExtendedDto>();
            VigenciaDto vigDto = new VigenciaDto();
            vigDto.iOpcion = 2;
            vigDto.sCveDelegacion = Ps_CveDelegacion;
            vigDto.sCveNumUnidad = Ps_CveNumeroUnidad;
            vigDto.sSala = CveNumeroSala;
            vigDto.iAnio=anio;
            vigDto.sNSS = nss;
            vigDto.iMes = Convert.ToInt32(anio.ToString() + mes.ToString("00"));
            vigDto.iPeriodo=periodo;

            if (!soloInscritos)
            {
                DateTime UltimaConsulta = bitDao.ULTIMA_FECHA_CONSULTA_NOINSCRITOS(nss.ToString());
                // The service is called for a non-enrolled NSS only when the last logged query is
                // more than 24 hours old. A last query 10 hours ago leaves result null.
                if (UltimaConsulta.AddHours(24) < DateTime.Now)
                {
                    AseguradoExtendedDto asegurado = sindoDao.GET_VERIFICA_VIGENCIA_TRAMITE(vigDto);

                    datosasegurado = new DatosAseguradoDto();
                    datosasegurado.NSS = asegurado.sNSS;
                    datosasegurado.dFechaBaja = asegurado.dFechaBajaSINDO.Value;
                    datosasegurado.bBecario = asegurado.bBecario.Value;
                    datosasegurado.sMatricula = asegurado.sMatricula;

                    result = wService.ConsultarVigenciaNSS(datosasegurado);
                    datosasegurado = null;
                }
            }
            else
            {
                //Consultar
                list = q.SEARCH_ASEGURADOS_VERIFICAR_VIGENCIA_SALA(vigDto);

                if (list.Count != 0)
                {
                    datosasegurado = new DatosAseguradoDto();
                    datosasegurado.CURP = list[0].sCURP;
                    datosasegurado.NombreAsegurado = list[0].sNombre;
                    datosasegurado.NSS = list[0].sNSS;
                    datosasegurado.Periodo = periodo;
                    datosasegurado.Mes = mes;
                    datosasegurado.Anio = anio;
                    datosasegurado.dFechaBaja = list[0].dFechaBajaSINDO.Value;
                    datosasegurado.bBecario = list[0].bBecario.Value;
                    datosasegurado.sMatricula = list[0].sMatricula.Trim();
                    if (datosasegurado.Beneficiarios == null)
                        datosasegurado.Beneficiarios = new DatosBeneficiario[list.Count];
                    for (int i = 0; i < list.Count; i++)
                    {
                        datosasegurado.Beneficiarios[i] = new DatosBeneficiario();
                        datosasegurado.Beneficiarios[i].CURPNino = list[i].sCurpNino;
                        datosasegurado.Beneficiarios[i].CveEstatus = int.Parse(list[i].siCveEstatus.ToString());
                        datosasegurado.Beneficiarios[i].CveNumeroSala = list[i].sCveNumeroSalaNino;
                        datosasegurado.Beneficiarios[i].NombreNino = list[i].sNombreNino;
                    }
                    // The throttle key uses only the first beneficiary's CURP, together with year,
                    // month and period.
                    VigenciaDto vigenciaDto = new VigenciaDto();
                    vigenciaDto.iAnio = datosasegurado.Anio;
                    vigenciaDto.iMes = datosasegurado.Mes;
                    vigenciaDto.sCurp = datosasegurado.Beneficiarios[0].CURPNino;
                    vigenciaDto.iPeriodo = datosasegurado.Periodo;
                    // TotalDays >= 1 means at least 24 hours have passed since the last logged
                    // query. For example, 30 hours gives 1.25 and the service is called, while 20
                    // hours gives about 0.83 and the early return below runs.
                    if (DateTime.Now.Subtract(bitDao.ULTIMA_FECHA_CONSULTA(vigenciaDto)).TotalDays >= 1)
                        result = wService.ConsultarVigencia(datosasegurado);
                    else
                    {
                        // The early return skips the log loop, so a throttled query leaves the
                        // bitacora untouched. TipoMovimiento 0 and Nombre "sin cambio" mark this
                        // synthetic result.
                        result = new ResultadoVigencia();
                        result.FechaMovimiento = DateTime.Today.ToShortDateString();
                        result.TipoMovimiento = 0;
                        result.Nombre = "sin cambio";
                        return result;
                    }
                }
            }

            if (datosasegurado != null)
            {
                foreach(DatosBeneficiario tempDataBeneficiario in datosasegurado.Beneficiarios)
                {
                    vigDto = new VigenciaDto();
                    vigDto.sCurp = tempDataBeneficiario.CURPNino;
                    vigDto.iAnio = datosasegurado.Anio;
                    vigDto.iMes = datosasegurado.Mes;
                    vigDto.iPeriodo = datosasegurado.Periodo;
                    vigDto.sSala = tempDataBeneficiario.CveNumeroSala;
                    vigDto.sEstatusSolicitud = result.TipoMovimiento.ToString();
                    bitDao.UPDATE_BITACORA(vigDto);
                }
            }
            return result;
        }

        /// <summary>
        /// Ignores nss and builds a random result. days falls in 0 to 29, and the ten multiples of
        /// 3 in that range give TipoMovimiento 1 while the rest give 2. The movement date is today
        /// plus days, formatted dd/MM/yyyy, so days 12 gives type 1 and a date 12 days ahead.
        /// </summary>
        public ResultadoVigencia VerificarDummy(Int64 nss) 
        {
            ResultadoVigencia result = new ResultadoVigencia();
            Random r = new Random();
            int days = r.Next(30);
            if ((days % 3) == 0)
                result.TipoMovimiento = 1;
            else
                result.TipoMovimiento = 2;
            result.FechaMovimiento = DateTime.Now.AddDays(days).ToString("dd/MM/yyyy");
            return result;
        }
        #region Propiedades

        /// <summary>
        /// The query methods read both properties when they build their DAOs, so a change applies
        /// only to later calls.
        /// </summary>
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

    }

}
