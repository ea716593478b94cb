using BELDETOR.Dao;
using BELDETOR.Dao.AccesoComun;
using BELDETOR.Dto;
using System;
using System.Collections.Generic;
using System.ServiceProcess;

namespace BELDETOR.Command.Inicio
{
    /// <summary>
    /// Makes sure the sync service version recorded in InstalacionServicioWin matches the
    /// application version. It registers a new version and raises EjecutaServicioWin when an
    /// install is needed, or restarts BELDETORSyncWindowsService when the current version is already
    /// installed.
    /// </summary>
    public class InicioVerificaServicioWindowsCmd : AbstractCmd
    {
        private InstalacionServicioWinExtendedDto instalacionSerWinExtDto;

        private InstalacionServicioWinDto insServicioWinDto;

        /// <summary>
        /// The handler sets respuesta to true only when the install succeeded. Only then is the
        /// version row updated.
        /// </summary>
        public delegate void ServicioWindows(ref bool respuesta);
        //Declara el evento
        public event ServicioWindows EjecutaServicioWin;

        //Se relizar la llamada
        private void LlamaInstalaWindows(ref bool respuesta)
        {
            // With no subscriber, respuesta stays false and every install counts as failed.
            if (EjecutaServicioWin != null)
                EjecutaServicioWin(ref respuesta);
        }

        private List<InstalacionServicioWinDto> listUltimaVersionSerWin = new List<InstalacionServicioWinDto>();

        public InicioVerificaServicioWindowsCmd(InstalacionServicioWinExtendedDto dto)
        {
            instalacionSerWinExtDto = dto;
        }

        protected override string GetName()
        {
            return "InicioVerificaServicioWindowsCmd";
        }

        protected override string GetArgumentString()
        {
            return instalacionSerWinExtDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// No table gives a validation error, no version row leads to a new one, and otherwise the
        /// stored version is compared with the application's.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool bRespuesta = false;

            if (ExisteTabla())
            {
                if (ObtenUltimaVersion() == false)
                {
                    if (GeneraVersion() == true)
                    {
                        bRespuesta = true;
                    }
                }
                else
                {
                    if (ActualizaVersion() == true)
                    {
                        bRespuesta = true;
                    }
                }
            }
            else
            {
                AddValidationError("No existe la tabla InstalacionServicioWin en la Base de Datos.");
            }

            return bRespuesta;
        }

        //Valida que exista la tabla InstalacionServicioWin.
        private bool ExisteTabla()
        {
            bool resultado = false;
            InstalacionServicioWinDao objDao = new InstalacionServicioWinDao(sqlConnection, sqlTransaction);

            resultado = objDao.GET_EXITE_TABLA(instalacionSerWinExtDto);

            return resultado;
        }

        //Obtiene la última versión del servicio registrada.
        private bool ObtenUltimaVersion()
        {
            bool resultado = false;

            InstalacionServicioWinDao objDao = new InstalacionServicioWinDao(sqlConnection, sqlTransaction);

            // Later steps read element [0] as the latest registered version, so they rely on this
            // list not being empty.
            listUltimaVersionSerWin = objDao.SEARCH_OBTEN_ULTIMA_VERSION();

            if (listUltimaVersionSerWin.Count > 0)
            {
                resultado = true;
            }
            else
            {
                resultado = false;
            }

            return resultado;
        }

        //Genera una nueva versión de la última que se tenga e instala el nuevo servicio.
        private bool GeneraVersion()
        {
            bool bRespuesta = false;

            if (InsertVersion() == true)
            {
                insServicioWinDto = new InstalacionServicioWinDto();

                // Reads the rows again after the insert so the version installed is the one the
                // database now returns first.
                if (ObtenUltimaVersion() == true)
                {
                    insServicioWinDto.sVersion = listUltimaVersionSerWin[0].sVersion;
                    if (InstalaServicioWindows(insServicioWinDto) == true)
                    {
                        bRespuesta = true;
                    }
                    else
                    {
                        bRespuesta = false;

                    }
                }
                else
                {
                    bRespuesta = false;

                }
            }
            else
            {
                bRespuesta = false;
            }
            return bRespuesta;
        }

        //Inserta una nueva versión en el registro.
        private bool InsertVersion()
        {
            bool resultado = false;
            InstalacionServicioWinDao objDao = new InstalacionServicioWinDao(sqlConnection, sqlTransaction);

            resultado = objDao.INSERT_INSTALACION_SER_WIN(instalacionSerWinExtDto);

            return resultado;
        }

        private bool InstalaServicioWindows(InstalacionServicioWinDto insServicioWinDto)
        {
            bool resultado = false;
            bool bRespuesta = false;
            LlamaInstalaWindows(ref bRespuesta);

            // Only the answer from the event decides the result. The outcome of UpdateVersion does
            // not change it.
            if (bRespuesta == true)
            {
                UpdateVersion(insServicioWinDto);
                resultado = true;
            }

            return resultado;
        }

        private bool UpdateVersion(InstalacionServicioWinDto insServicioWinDto)
        {
            bool resultado = false;
            InstalacionServicioWinDao objDao = new InstalacionServicioWinDao(sqlConnection, sqlTransaction);

            resultado = objDao.UPDATE_INSTALACION_SER_WIN(insServicioWinDto);

            return resultado;
        }

        //Actualiza el estatus del servicio instalado
        private bool ActualizaVersion()
        {
            bool resultado = false;
            ServiceController monitorProcesos = new ServiceController();

            // The versions are compared part by part; each part must be all digits, or Convert.ToInt32 throws.
            int iComparacion = ComparaVersiones(listUltimaVersionSerWin[0].sVersion, instalacionSerWinExtDto.sVersion);

            //Se obtiene la última versión, si la versión registrada es igual es igual a la última versión del sistema verificamos le estatus.
            if (iComparacion == 0)
            {
                // Same version but bEstatus false means the install did not complete, so it is
                // raised again for the registered version.
                if (listUltimaVersionSerWin[0].bEstatus == false)
                {
                    insServicioWinDto = new InstalacionServicioWinDto();

                    insServicioWinDto.sVersion = listUltimaVersionSerWin[0].sVersion;
                    if (InstalaServicioWindows(insServicioWinDto) == true)
                    {
                        resultado = true;
                    }
                    else
                    {
                        resultado = false;
                    }
                }
                else
                {
                    //Verificamos estado de windows service distinto a true
                    VerificaEstadoWindows(monitorProcesos);

                    // Status already true: the service is restarted and the command succeeds
                    // however the restart went.
                    resultado = true;
                }
            }

            //Si la versión del sistema es superior a la versión registrada en la BD, manda a llamar la función que genera una nueva versión.
            else if (iComparacion < 0)
            {
                // Application newer than the database: a new version row is inserted and
                // installed.
                resultado = GeneraVersion();
            }

            // A registered version higher than the application's leaves resultado false.
            return resultado;
        }

        //Compara dos versiones parte por parte; las partes faltantes cuentan como 0.
        private static int ComparaVersiones(string sVersionA, string sVersionB)
        {
            string[] partesA = sVersionA.Split('.');
            string[] partesB = sVersionB.Split('.');
            int total = Math.Max(partesA.Length, partesB.Length);

            for (int i = 0; i < total; i++)
            {
                int iParteA = i < partesA.Length ? Convert.ToInt32(partesA[i]) : 0;
                int iParteB = i < partesB.Length ? Convert.ToInt32(partesB[i]) : 0;
                if (iParteA != iParteB)
                {
                    return iParteA.CompareTo(iParteB);
                }
            }

            return 0;
        }

        /// <summary>
        /// Metodo para verificar el estado del servicio de Windows.
        /// </summary>
        /// <param name="monitorProcesos"></param>
        private void VerificaEstadoWindows(ServiceController monitorProcesos)
        {
            // Looks for the service by name without regard to case.
            ServiceController[] services = ServiceController.GetServices();
            foreach (ServiceController item in services)
            {
                if (item.ServiceName.ToUpper() == "BELDETORSyncWindowsService".Trim().ToUpper())
                {
                    if (item.Status == ServiceControllerStatus.Running)
                    {
                        item.Stop();
                        // WaitForStatus gives up with a TimeoutException if the state is not
                        // reached within 10 seconds.
                        item.WaitForStatus(ServiceControllerStatus.Stopped, TimeSpan.FromSeconds(10));
                    }

                    // WaitForStatus refreshes Status, so a service stopped just above is started
                    // again here. A paused one is resumed instead.
                    if (item.Status == ServiceControllerStatus.Stopped)
                    {
                        item.Start();
                        item.WaitForStatus(ServiceControllerStatus.Running, TimeSpan.FromSeconds(10));
                    }
                    else if (item.Status == ServiceControllerStatus.Paused)
                    {
                        item.Continue();
                        item.WaitForStatus(ServiceControllerStatus.Running, TimeSpan.FromSeconds(10));
                    }

                    // Only the first service with a matching name is handled.
                    break;
                }
            }
        }


    }
}
