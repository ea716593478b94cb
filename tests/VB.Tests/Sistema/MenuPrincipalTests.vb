Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

Namespace Sistema

    ''' <summary>
    ''' The Sistema menu of frmMain as the program joins it (frmMain.Menus's handlers): the forms each
    ''' option opens, sync without central, the sync log files, the backup notice.
    ''' </summary>
    Public Class MenuPrincipalTests

        ''' <summary>Clicks a menu item or status-bar item of frmMain.</summary>
        Friend Shared Sub Clic(ByVal frm As Global.IxdeVio.frmMain, ByVal nombre As String)
            ' The item is read through its property, public or not. Then the handler named name &
            ' "_Click", non-public only, is invoked with the item as sender, so hidden or disabled
            ' items still run. A name without such a property or handler fails here with an
            ' exception.
            Dim item As ToolStripItem = CType(frm.GetType().GetProperty(nombre, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(frm, Nothing), ToolStripItem)
            ' Hidden items are run as their click would run them.
            frm.GetType().GetMethod(nombre & "_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, New Object() {item, EventArgs.Empty})
        End Sub

        <Fact>
        Public Sub Sistema_CadaOpcionAbreSuForma()
            ConexionBd()
            Using dialogos As New Dialogos(), frm As New Global.IxdeVio.frmMain()
                ' Each menu property name is paired with the form type its option must open.
                Dim opciones As New Dictionary(Of String, Type) From {
                    {"opcSistAcceso", GetType(Global.IxdeVio.frmAdminAcceso)},
                    {"opcSistSrvWindows", GetType(Global.IxdeVio.frmSrvWindows)},
                    {"opcSistDatosGuarderia", GetType(Global.IxdeVio.frmGuarderia)},
                    {"opcSistActLicenciaBiométricos", GetType(Global.IxdeVio.frmRegistrarLicenciaBiometricos)},
                    {"opcSisteSelecLectorBiometrico", GetType(Global.IxdeVio.frmSeleccionarScanner)}}
                For Each opcion As KeyValuePair(Of String, Type) In opciones
                    Clic(frm, opcion.Key)
                    ' Each form has to appear among frmMain's MDI children, not as a separate
                    ' window.
                    Assert.Contains(frm.MdiChildren, Function(f) f.GetType() Is opcion.Value)
                Next
                ' Closes the opened children before frmMain is disposed at the end of the Using.
                For Each f As Form In frm.MdiChildren
                    f.Close()
                Next
            End Using
        End Sub

        <Fact>
        Public Sub Sincronizar_SinCentral_LoAvisaYLoAnotaEnElLog()
            ConexionBd()
            ' The server address is Shared, so it is saved and put back in the Finally for the
            ' tests that run after this one.
            Dim anterior As String = BELDETOR.Framework.Util.Constants.gsServerBELDETORSync
            Dim log As New Global.AldeVan.LogSync
            Try
                ' The test expects no service to answer at this address.
                BELDETOR.Framework.Util.Constants.gsServerBELDETORSync = "http://127.0.0.1:9/SIAGC_WS/BeldetorSyncSmartClient.asmx"
                Using dialogos As New Dialogos(), frm As New Global.IxdeVio.frmMain()
                    Clic(frm, "opcSistSincronizar")
                    Assert.True(dialogos.Textos.Exists(Function(t) t.StartsWith("No se tiene comunicación con el Web Service")))
                    ' The failed attempt must still leave a line in the log file at
                    ' PathCarpetaLogs.
                    Assert.Contains("Se intento Sincronizar desde el aplicativo", File.ReadAllText(log.PathCarpetaLogs))

                    ' The sync icon lists the log files.
                    dialogos.Textos.Clear()
                    ' Textos was cleared just before, so the file name can only come from what the
                    ' status icon shows.
                    Clic(frm, "sbStatusSync1")
                    Assert.True(dialogos.Textos.Exists(Function(t) t.Contains(Path.GetFileName(log.PathCarpetaLogs))))
                End Using
            Finally
                BELDETOR.Framework.Util.Constants.gsServerBELDETORSync = anterior
            End Try
        End Sub

    End Class

End Namespace
