/*
 * Writes a unit's initial configuration from a DataSet into the database through DAOs that share
 * the command's inherited connection and transaction fields. The constructor caches the default
 * views of the "unidad" and "Salas" tables. PerformOperation then runs six steps in a fixed order:
 * it updates the unit from the first unidad row, deletes the sala/turno data, inserts the shifts,
 * inserts one sala per Salas row, updates the version record and inserts a new current version.
 * Each step runs only when every earlier one returned true.
 */
using System;
using System.Data;
using BELDETOR.Dao;
using BELDETOR.Dao.BDConfig;
using BELDETOR.Dto;
using BELDETOR.Dto.BDConfig;

namespace BELDETOR.Command.DBConfig
{
    public class DBConfConfigurarBdCmd : AbstractCmd
    {
        /// <summary>
        /// Kept only for GetArgumentString; the steps read the two cached views instead.
        /// </summary>
        private DataSet objDataSet;
        /// <summary>
        /// Default view of the unidad table. Only its first row is read, so the unit's data must
        /// sit at index 0 in the view's sort and filter order.
        /// </summary>
        private DataView objDVUnidad;
        /// <summary>
        /// Default view of the Salas table; each row in it becomes one sala insert.
        /// </summary>
        private DataView objDVSalas;

        public DBConfConfigurarBdCmd(DataSet dto)
        {
            this.objDataSet = dto;
            // Tables["unidad"] yields null when the DataSet has no table by that name, so the
            // DefaultView access throws NullReferenceException here in the constructor. The same
            // holds for Salas on the next line.
            objDVUnidad = objDataSet.Tables["unidad"].DefaultView;
            objDVSalas = objDataSet.Tables["Salas"].DefaultView;
            base.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "DBConfConfigurarBdCmd";
        }

        protected override string GetArgumentString()
        {
            return objDataSet.ToString()+objDVUnidad.ToString()+objDVSalas.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            // Starts false, so any failed step leaves it false. The nested ifs short-circuit: if
            // CrearTurnos returns false, then CrearSalas, ActualizarVersion and CrearVersion never
            // run, and this method does not undo the writes that earlier steps already made.
            bool resultado = false;
            if (this.ActualizarUnidades())
            {
                // Runs before CrearTurnos and CrearSalas, so the delete happens ahead of the new
                // inserts rather than after them.
                if (this.EliminaSalaTurno())
                {
                    if (this.CrearTurnos())
                    {
                        if (this.CrearSalas())
                        {
                            if (this.ActualizarVersion())
                            {
                                if (this.CrearVersion())
                                {
                                    resultado = true;
                                }
                            }
                                
                        }
                    }
                }
            }
            return resultado;
        }

        /// <summary>
        /// Builds a UnidadDto from the first row of the unidad view, passes it to one update call
        /// and returns that call's result. Row 0 must exist, or the view indexer throws. Capacidad,
        /// FechaFinCiclo, Cuota, HoraEntrada and HoraSalida must hold convertible values, because a
        /// DBNull there makes Convert throw InvalidCastException.
        /// </summary>
        private bool ActualizarUnidades()
        {
            bool resultado = true;
            UnidadDao unidadDao = new UnidadDao(base.sqlConnection, base.sqlTransaction);
            UnidadDto unidadDto = new UnidadDto();
            // Called before any field is set, so fields not assigned below keep whatever
            // StartNullDto leaves in them.
            unidadDto.StartNullDto();

            unidadDto.sCveNumeroUnidad = objDVUnidad[0]["CveNumeroUnidad"].ToString().Trim();
            unidadDto.sCveDelegacion = objDVUnidad[0]["CveDelegacion"].ToString().Trim();
            // Maps the trimmed CveEsquema, compared case-sensitively, to a unit type: "G" or "M"
            // give "51" and "P" gives "52". Anything else, including "g" or an empty value, gives
            // "53".
            if (objDVUnidad[0]["CveEsquema"].ToString().Trim() == "G" || objDVUnidad[0]["CveEsquema"].ToString().Trim() == "M")
                unidadDto.sCveTipoUnidad = "51";
            else if (objDVUnidad[0]["CveEsquema"].ToString().Trim() == "P")
                unidadDto.sCveTipoUnidad = "52";
            else
                unidadDto.sCveTipoUnidad = "53";
            unidadDto.sNombre = objDVUnidad[0]["Nombre"].ToString().Trim();
            unidadDto.sCvePresupuestal = objDVUnidad[0]["CvePresupuestal"].ToString().Trim();
            unidadDto.iCapacidad = Convert.ToInt32(objDVUnidad[0]["Capacidad"]);
            // Keeps the two characters starting at index 2 of the trimmed value, so "0314" becomes
            // "14". A value shorter than four characters makes Substring throw
            // ArgumentOutOfRangeException.
            unidadDto.sCveSubdelegacion = objDVUnidad[0]["CveSubdelegacion"].ToString().Trim().Substring(2, 2);
            unidadDto.sDirectora = objDVUnidad[0]["Directora"].ToString().Trim();
            unidadDto.sTelefono = objDVUnidad[0]["TelefonoD1"].ToString().Trim();
            unidadDto.sExtension = objDVUnidad[0]["Extension"].ToString().Trim();
            unidadDto.sCorreoElectronico = objDVUnidad[0]["CorreoElectronico"].ToString().Trim();
            unidadDto.sCalle = objDVUnidad[0]["Calle"].ToString().Trim();
            unidadDto.sNumeroExterior = objDVUnidad[0]["NumeroExterior"].ToString().Trim();
            unidadDto.sNumeroInterior = objDVUnidad[0]["NumeroInterior"].ToString().Trim();
            unidadDto.sColonia = objDVUnidad[0]["Colonia"].ToString().Trim();
            unidadDto.sCodigoPostal = objDVUnidad[0]["CodigoPostal"].ToString().Trim();
            unidadDto.sUltimaSalaAse = objDVUnidad[0]["UltimaSalaAse"].ToString().Trim();
            unidadDto.sUltimaSalaDRARONO = objDVUnidad[0]["UltimaSalaDRARONO"].ToString().Trim();
            unidadDto.dFechaFinCiclo = Convert.ToDateTime(objDVUnidad[0]["FechaFinCiclo"]);
            unidadDto.sCveEsquema = objDVUnidad[0]["CveEsquema"].ToString().Trim();
            unidadDto.sCveLocalidad = objDVUnidad[0]["CveLocalidad"].ToString().Trim();
            unidadDto.doCuota = Convert.ToDouble(objDVUnidad[0]["Cuota"]);
            unidadDto.sRFC = objDVUnidad[0]["RFC"].ToString().Trim();
            unidadDto.sDomicilioFiscal = objDVUnidad[0]["DomicilioFiscal"].ToString().Trim();
            unidadDto.sDescLocalidad = objDVUnidad[0]["DescLocalidad"].ToString().Trim();
            unidadDto.sCvePrei = objDVUnidad[0]["CvePREI"].ToString().Trim();
            unidadDto.dHoraEntrada = Convert.ToDateTime(objDVUnidad[0]["HoraEntrada"]);
            unidadDto.dHoraSalida = Convert.ToDateTime(objDVUnidad[0]["HoraSalida"]);
            unidadDto.sRegistroPatronal = objDVUnidad[0]["cRegistroPatronal"].ToString().Trim();
            resultado = unidadDao.UPDATE_UNIDADES_STOCK_ALIMENTO_DETALLE(unidadDto);

            return resultado;
        }

        /// <summary>
        /// Delegates to a single delete call and returns its result. PerformOperation calls it
        /// before the shift and sala inserts.
        /// </summary>
        private bool EliminaSalaTurno()
        {
            bool resultado = true;
            SalaTurnoDao salaTurnoDao = new SalaTurnoDao(sqlConnection, sqlTransaction);

            resultado = salaTurnoDao.DELETE_SALA_TURNO();

            return resultado;
        }

        /// <summary>
        /// Inserts shifts according to the Turnos value of the first unidad row, reusing one
        /// TurnoDto. A value of 1 inserts "01" MATUTINO, 2 inserts "02" VESPERTINO, and any other
        /// number, such as 0 or 3, inserts both.
        /// </summary>
        private bool CrearTurnos()
        {
            bool resultado = true;
            bool resultadoParcial = true;
            TurnoDao turnoDao = new TurnoDao(sqlConnection, sqlTransaction);
            TurnoDto turnoDto = new TurnoDto();
            turnoDto.StartNullDto();


            if(resultado)
            {
                if (Convert.ToInt32(objDVUnidad[0]["Turnos"]) == 1)
                {
                    turnoDto.sDescripcion = "MATUTINO";
                    turnoDto.sCveTurno = "01";
                    resultado = turnoDao.INSERT_TURNO(turnoDto);
                    resultadoParcial = resultado;
                }
                else if (Convert.ToInt32(objDVUnidad[0]["Turnos"]) == 2)
                {
                    turnoDto.sDescripcion = "VESPERTINO";
                    turnoDto.sCveTurno = "02";
                    resultado = turnoDao.INSERT_TURNO(turnoDto);
                    resultadoParcial = resultado;
                }
                else
                {
                    turnoDto.sDescripcion = "MATUTINO";
                    turnoDto.sCveTurno = "01";
                    resultado = turnoDao.INSERT_TURNO(turnoDto);
                    // In the two-shift case the second insert still runs after a failed first one.
                    // resultadoParcial ANDs both results, so true followed by false gives false.
                    resultadoParcial &= resultado;
                    
                    turnoDto.sDescripcion = "VESPERTINO";
                    turnoDto.sCveTurno = "02";
                    resultado = turnoDao.INSERT_TURNO(turnoDto);
                    resultadoParcial &= resultado;
                }
            }

            return resultadoParcial;
        }
        
        /// <summary>
        /// Inserts one sala per row of the Salas view, using that row's sala number, unit,
        /// delegation and capacity.
        /// </summary>
        private bool CrearSalas()
        {
            bool resultado = true;
            SalaDao salaDao = new SalaDao(sqlConnection, sqlTransaction);
            //Creación de todas las salas que vengan en el DataSet
            if (resultado)
            {
                SalaDto salaDto;
                // The &= below evaluates the insert on every iteration, so rows after a failed one
                // are still inserted even though the step will report false.
                for (int i = 0; i < objDVSalas.Count; i++)
                {
                    salaDto = new SalaDto();
                    salaDto.sCveNumeroSala = objDVSalas[i]["CveNumeroSala"].ToString().Trim();
                    salaDto.sCveNumeroUnidad = objDVSalas[i]["CveNumeroUnidad"].ToString().Trim();
                    salaDto.sCveDelegacion = objDVSalas[i]["CveDelegacion"].ToString().Trim();
                    salaDto.iCapacidad = Convert.ToInt32(objDVSalas[i]["Capacidad"]);

                    // The results are ANDed so that a failure in any insert makes the whole
                    // step fail. With zero rows the step
                    // returns true.
                    resultado &= salaDao.INSERT_CAPACIDAD_SALA(salaDto);
                }
            }

            return resultado;
        }

        /// <summary>
        /// Sends an update with a fresh VersionDto whose iActual is 0. It runs right before
        /// CrearVersion, so the record inserted there with iActual 1 is written after this update.
        /// </summary>
        private bool ActualizarVersion()
        {
            bool resultado = true;
            VersionDao versionDao = new VersionDao(sqlConnection, sqlTransaction);
            VersionDto versionDto = new VersionDto();

            versionDto.iActual = 0;

            resultado = versionDao.UPDATE_VERSION(versionDto);

            return resultado;
        }

        /// <summary>
        /// Inserts the new version row with a fixed identifier and description and with iActual set
        /// to 1. As the last step, it decides PerformOperation's result: true only when this insert
        /// also succeeds.
        /// </summary>
        private bool CrearVersion()
        {
            bool resultado = true;
            VersionDao versionDao = new VersionDao(sqlConnection, sqlTransaction);
            VersionDto versionDto = new VersionDto();

            versionDto.sOIDVersion = "2.0.0.0";
            versionDto.sDescripcion = "Configuracion inicial";
            versionDto.iActual = 1;

            resultado = versionDao.INSERT_VERSION(versionDto);

            return resultado;
        }
    }
}
