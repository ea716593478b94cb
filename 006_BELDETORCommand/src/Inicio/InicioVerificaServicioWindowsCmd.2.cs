/*
 * Keeps the record of the installed Windows sync service in step with the app version. After
 * confirming the version table exists, it reads the latest recorded version. With none, it inserts
 * the app's version and raises EjecutaServicioWin so that a subscriber installs the service. With
 * one, it compares versions and then reinstalls, restarts the service, or records the newer app
 * version. listUltimaVersionSerWin is shared state: ObtenUltimaVersion fills it, and GeneraVersion
 * and ActualizaVersion read index 0, so ObtenUltimaVersion must run first.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using System;
using System.Collections.Generic;
using System.ServiceProcess;

namespace BELDETOR.Command.Inicio
{
  public class InicioVerificaServicioWindowsCmd : AbstractCmd
  {
    InstalacionServicioWinExtendedDto instalacionSerWinExtDto;
    InstalacionServicioWinDto insServicioWinDto;

    string sVersionApp = "";

    List<InstalacionServicioWinDto> listUltimaVersionSerWin = new List<InstalacionServicioWinDto>();

    // DELEGATE & EVENTS

    public delegate void ServicioWindows(ref Boolean respuesta);

    /// <summary>
    /// A subscriber reports a successful install by setting respuesta to true.
    /// </summary>
    public event ServicioWindows EjecutaServicioWin;

    /// <summary>
    /// With no subscriber the ref flag keeps its initial false, so InstalaServicioWindows fails.
    /// </summary>
    private void LlamaInstalaWindows(ref Boolean respuesta)
    {
      if (EjecutaServicioWin != null) EjecutaServicioWin(ref respuesta);
    }

    /// <summary>
    /// Dots are stripped from the app version, e.g. "1.2.3" becomes 123.
    /// </summary>
    public InicioVerificaServicioWindowsCmd(InstalacionServicioWinExtendedDto dto)
    {
      instalacionSerWinExtDto = dto;

      //Obtiene el numero de la versión de la APP
      sVersionApp = instalacionSerWinExtDto.sVersion.Replace(".", "");
    }
    #region AbstractCmd Overrides

    protected override string GetName()
    {
      return "InicioVerificaServicioWindowsCmd";
    }

    protected override string GetArgumentString()
    {
      return instalacionSerWinExtDto.ToString();
    }

    protected override Boolean IsTransactional()
    {
      return true;
    }

    protected override Boolean IsValidInput()
    {
      return true;
    }

    protected override Boolean PerformOperation()
    {
      Boolean bRes = false;

      // A missing table adds a validation error and returns false without touching anything else.
      if (ExisteTabla())
      {
        // An empty version list leads to GeneraVersion; a non-empty one leads to ActualizaVersion,
        // which reads the list just filled.
        if (!ObtenUltimaVersion())
        {
          if (GeneraVersion())
          {
            bRes = true;
          }
        }
        else
        {
          if (ActualizaVersion())
          {
            bRes = true;
          }
        }
      }
      else
      {
        AddValidationError("No existe la tabla InstalacionServicioWin en la Base de Datos.");
      }

      return bRes;
    }

    #endregion

    #region Methods

    Boolean ExisteTabla()
    {
      Boolean bRes = false;

      InstalacionServicioWinDao instServiWin = new InstalacionServicioWinDao(sqlConnection, sqlTransaction);
      bRes = instServiWin.GET_EXITE_TABLA(instalacionSerWinExtDto);

      return bRes;
    }

    Boolean ObtenUltimaVersion()
    {
      Boolean bRes = false;

      InstalacionServicioWinDao instServiWin = new InstalacionServicioWinDao(sqlConnection, sqlTransaction);
      // Each call replaces the shared list, so the second call inside GeneraVersion reads the
      // table again after its insert.
      listUltimaVersionSerWin = instServiWin.SEARCH_OBTEN_ULTIMA_VERSION();
      if (listUltimaVersionSerWin.Count > 0) { bRes = true; } else { bRes = false; }

      return bRes;
    }

    Boolean GeneraVersion()
    {
      Boolean bRes = false;

      //Inserta la última versión del servicio
      if (InsertVersion())
      {
        insServicioWinDto = new InstalacionServicioWinDto();

        //Obtiene la última versión del servicio
        if (ObtenUltimaVersion())
        {
          // Takes the version from the first stored row read after the insert.
          insServicioWinDto.sVersion = listUltimaVersionSerWin[0].sVersion;

          //Inicia la instalación del serivicio de windows
          if (InstalaServicioWindows(insServicioWinDto))
          {
            bRes = true;
          }
          else
          {
            bRes = false;
          }
        }
        else
        {
          bRes = false;
        }
      }
      else
      {
        bRes = false;
      }
      return bRes;
    }

    Boolean InsertVersion()
    {
      Boolean bRes = false;

      InstalacionServicioWinDao instServiWin = new InstalacionServicioWinDao(sqlConnection, sqlTransaction);
      bRes = instServiWin.INSERT_INSTALACION_SER_WIN(instalacionSerWinExtDto);

      return bRes;
    }

    Boolean InstalaServicioWindows(InstalacionServicioWinDto insServicioWinDto)
    {
      Boolean bLlamaServ = false;
      Boolean bRes = false;

      // bLlamaServ is passed by reference, so whatever a subscriber sets is visible here after the
      // event returns.
      LlamaInstalaWindows(ref bLlamaServ);

      if (bLlamaServ == true)
      {
        // The stored version is updated only after the subscriber reports a successful install.
        UpdateVersion(insServicioWinDto);
        bRes = true;
      }
      return bRes;
    }

    Boolean UpdateVersion(InstalacionServicioWinDto insServicioWinDto)
    {
      Boolean bRes = false;
      InstalacionServicioWinDao instServiWin = new InstalacionServicioWinDao(sqlConnection, sqlTransaction);
      bRes = instServiWin.UPDATE_INSTALACION_SER_WIN(insServicioWinDto);
      return bRes;
    }

    /// <summary>
    /// Compares the stored version (first argument) with the app's version. If they are equal and
    /// bEstatus is false, it reinstalls. If they are equal and bEstatus is true, it restarts the
    /// service. If the stored version is older, GeneraVersion records and installs the app version.
    /// If the stored version is newer, bRes stays false and no validation error is added.
    /// </summary>
    Boolean ActualizaVersion()
    {
      Boolean bRes = false;
      ServiceController mnonitorProcesos = new ServiceController();
      string sVersionUlt = "";
      sVersionUlt = listUltimaVersionSerWin[0].sVersion.Replace(".", "");

      //Compara si la versión de la APP es igual a la última versión del servicio de windows
      if (ComparaVersiones(listUltimaVersionSerWin[0].sVersion, instalacionSerWinExtDto.sVersion) == 0)
      {
        //Verifica el estatus del servicio de windows
        if (listUltimaVersionSerWin[0].bEstatus == false)
        {
          insServicioWinDto = new InstalacionServicioWinDto();
          insServicioWinDto.sVersion = listUltimaVersionSerWin[0].sVersion;
          //Inicia la instalación del serivicio de windows
          if (InstalaServicioWindows(insServicioWinDto))
          {
            bRes = true;
          }
          else
          {
            bRes = false;
          }
        }
        else
        {
          //Verifica el estado del servicio windows
          VerificaEstadoWindows(mnonitorProcesos);

          // Once the restart attempt returns, this branch counts as success.
          bRes = true;
        }
      }
      //Compara si la versión de la APP es mayor a la última versión del servicio de windows
      else if (ComparaVersiones(listUltimaVersionSerWin[0].sVersion, instalacionSerWinExtDto.sVersion) < 0)
      {
        // Example: stored "1.2" against app "1.3" compares as -1, so the app's version is inserted
        // and installed.
        bRes = GeneraVersion();
      }

      return bRes;
    }

    /// <summary>
    /// Compares dot-separated versions part by part as integers and pads the shorter one with
    /// zeros. For example, "1.2" equals "1.2.0", and "1.10" is greater than "1.9" because 10 &gt;
    /// 9. The result is negative when sA is lower than sB. A non-numeric or empty part makes
    /// Convert.ToInt32 throw FormatException.
    /// </summary>
    private static int ComparaVersiones(string sA, string sB)
    {
      string[] pa = sA.Split('.');
      string[] pb = sB.Split('.');
      int n = Math.Max(pa.Length, pb.Length);
      for (int i = 0; i < n; i++)
      {
        int va = i < pa.Length ? Convert.ToInt32(pa[i]) : 0;
        int vb = i < pb.Length ? Convert.ToInt32(pb[i]) : 0;
        if (va != vb) return va.CompareTo(vb);
      }
      return 0;
    }

    /// <summary>
    /// Finds the first service whose name matches BELDETORSyncWindowsService, ignoring case; if
    /// none matches, nothing happens. A running service is stopped and then started again, and a
    /// paused one is resumed. Each WaitForStatus allows 10 seconds and throws
    /// System.ServiceProcess.TimeoutException if the state is not reached.
    /// </summary>
    void VerificaEstadoWindows(ServiceController monitorProcesos)
    {
      ServiceController[] servicios = ServiceController.GetServices();

      foreach (ServiceController item in servicios)
      {
        if (item.ServiceName.ToUpper() == "BELDETORSyncWindowsService".Trim().ToUpper())
        {
          if (item.Status == ServiceControllerStatus.Running)
          {
            item.Stop();
            item.WaitForStatus(ServiceControllerStatus.Stopped, TimeSpan.FromSeconds(10));
          }

          // WaitForStatus refreshes the status, so a service stopped just above is seen as stopped
          // here and started again.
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
          break;
        }
      }
    }

    #endregion

  }
}
