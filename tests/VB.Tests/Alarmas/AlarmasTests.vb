Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

Namespace Alarmas

    ''' <summary>
    ''' The alarms on IxdeVio's main window: MainTimer turns the alarm pictures on from the Alert*
    ''' searches (and leaves them while a sync runs), and a picture opens its list, which prints on
    ''' the OpenOffice or Word stand-in. Against the SQL Server stand-in and the database.
    ''' </summary>
    Public Class AlarmasTests
        Implements IDisposable

        Private Const NSS As String = "99887766554"
        Private Const CURP As String = "PRUA200101HDFRRL09"
        Private ReadOnly salida As String = Path.Combine(Path.GetTempPath(), "vbtests_alarmas_" & Guid.NewGuid().ToString("N"))

        Public Sub New()
            ConexionBd()
            Directory.CreateDirectory(salida)
            Environment.SetEnvironmentVariable("OPENOFFICE_OUTPUT_DIR", salida)
            Environment.SetEnvironmentVariable("OFFICE_OUTPUT_DIR", salida)
            Ejecuta("delete from ninos where CURPNino = @curp", "delete from asegurados where NSS = @nss")
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Ejecuta("delete from ninos where CURPNino = @curp", "delete from asegurados where NSS = @nss")
            Directory.Delete(salida, True)
        End Sub

        ''' <summary>A tutor of an enrolled child whose rights were never checked: the rights alarm's case.</summary>
        Private Sub TutorSinVerificar()
            Ejecuta("insert into asegurados (NSS, Nombre, ApellidoPaterno, ApellidoMaterno, CURP) values (@nss, 'ANA', 'PRUEBA', 'ALARMA', 'PUAA900101MDFRLN01')",
                    "insert into ninos (CURPNino, Nombre, ApellidoPaterno, ApellidoMaterno, FechaNacimiento, NSS, CveEstatus) values (@curp, 'LUIS', 'PRUEBA', 'ALARMA', '2020-01-01', @nss, 3)")
        End Sub

        Private Shared Sub Ejecuta(ParamArray sqls As String())
            AyudaMain.Ejecuta(sqls, "@nss", NSS, "@curp", CURP)
        End Sub

        ''' <summary>Whether an alarm of frmMain (its private Alarma field) is on.</summary>
        Private Shared Function Encendida(frm As Object, alarma As String) As Boolean
            Dim a As Object = Campo(frm, alarma).GetValue(frm)
            Return CBool(a.GetType().GetProperty("Estado").GetValue(a))
        End Function

        <Fact>
        Public Sub Timer_EnciendeLasAlarmasConDatos_YNoBuscaDuranteLaSincronizacion()
            TutorSinVerificar()
            Using frm As Global.IxdeVio.frmMain = MainIniciado()
                Llama(frm, "MainTimer_Tick")
                Assert.True(Encendida(frm, "alarmaVigencias"))
                Assert.False(Encendida(frm, "alarmaFaltas"))
                Assert.True(CBool(Campo(frm, "encenderAlarmas").GetValue(frm)))

                ' The tutor's rights are checked while a sync runs: the alarm keeps its state.
                Ejecuta("update asegurados set FechaUltimaVerificacion = now() where NSS = @nss")
                Campo(frm, "encenderAlarmas").SetValue(frm, False)
                For i As Integer = 1 To 60
                    Llama(frm, "MainTimer_Tick")
                Next
                Assert.True(Encendida(frm, "alarmaVigencias"))
                Assert.False(Busca(Of PictureBox)(frm, "picAlarmaVigencias").Visible)

                ' Once the sync is over, the next search (a minute of ticks) turns it off.
                Campo(frm, "encenderAlarmas").SetValue(frm, True)
                For i As Integer = 1 To 60
                    Llama(frm, "MainTimer_Tick")
                Next
                Assert.False(Encendida(frm, "alarmaVigencias"))
            End Using
        End Sub

        <Fact>
        Public Sub PicVigencias_AbreLaListaEImprimeEnOpenOfficeYEnWord()
            TutorSinVerificar()
            Using dialogos As New Dialogos(), frm As Global.IxdeVio.frmMain = MainIniciado()
                Llama(frm, "picAlarmaVigencias_Click")
                Dim lista As Form = frm.MdiChildren.Single(Function(f) TypeOf f Is Global.IxdeVio.frmAlarmaVigencia)
                Dim boton As Button = Busca(Of Button)(lista, "btnVistaPrevia")
                Assert.True(boton.Enabled)

                boton.PerformClick()
                Dim oo As String = File.ReadAllText(Path.Combine(salida, "rptAlarmaVigencia.doc.txt"))
                Assert.Contains("B2" & vbTab & NSS, oo)
                Assert.Contains("D2" & vbTab & "ANA PRUEBA ALARMA", oo)

                ' The Word path, taken where OpenOffice is not installed.
                File.Delete(Path.Combine(salida, "rptAlarmaVigencia.doc.txt"))
                Invoca(lista, "ReporteVigencias")
                Dim word As String = File.ReadAllText(Path.Combine(salida, "rptAlarmaVigencia.doc.txt"))
                Assert.Contains("table" & vbTab & "1", word)
                Assert.Contains("C2" & vbTab & "PUAA900101MDFRLN01", word)
                Assert.Empty(dialogos.Textos)
            End Using
        End Sub

        ''' <summary>The rights report's period: the 1st to the 15th are the first, later days the second.</summary>
        <Fact>
        Public Sub PicVigencias_ImprimeElPeriodoDelDia()
            TutorSinVerificar()
            Using dialogos As New Dialogos(), frm As Global.IxdeVio.frmMain = MainIniciado()
                Llama(frm, "picAlarmaVigencias_Click")
                Invoca(frm.MdiChildren.Single(Function(f) TypeOf f Is Global.IxdeVio.frmAlarmaVigencia), "ReporteVigencias_OO")
                Dim periodo As String = If(Date.Today.Day <= 15, "Primer", "Segundo") & " periodo de " & Format(Date.Today, "MMMM")
                Assert.Contains("B4" & vbTab & periodo & vbLf, File.ReadAllText(Path.Combine(salida, "rptAlarmaVigencia.doc.txt")))
            End Using
        End Sub

        ''' <summary>
        ''' A tutor withdrawn in SINDO on the 3rd: the report's drop date, last day (the 15th) and days
        ''' left, as the list shows them, in OpenOffice and in Word.
        ''' </summary>
        <Fact>
        Public Sub PicBajaSINDO_ImprimeFechaDeBajaUltimoDiaYDiasRestantes()
            TutorSinVerificar()
            Ejecuta("update asegurados set FechaBajaSINDO = date_trunc('month', now()) + interval '2 days' where NSS = @nss")
            Dim quince As New Date(Date.Today.Year, Date.Today.Month, 15)
            Dim celdas As String = "D2" & vbTab & quince.AddDays(-12).ToShortDateString & vbLf & "E2" & vbTab & quince.ToString("dd/MM/yyyy") & vbLf & "F2" & vbTab & (quince - Date.Today).Days & vbLf
            Using dialogos As New Dialogos(), frm As Global.IxdeVio.frmMain = MainIniciado()
                Llama(frm, "picAlarmaBajaSINDO_Click")
                Dim lista As Form = frm.MdiChildren.Single(Function(f) TypeOf f Is Global.IxdeVio.frmAlarmaBajasSINDO)
                Busca(Of Button)(lista, "btnVistaPrevia").PerformClick()
                Assert.Contains(celdas, File.ReadAllText(Path.Combine(salida, "rptAlarmaBajaSINDO.doc.txt")))
                File.Delete(Path.Combine(salida, "rptAlarmaBajaSINDO.doc.txt"))
                Invoca(lista, "ReporteBajaSINDO")
                Assert.Contains(celdas, File.ReadAllText(Path.Combine(salida, "rptAlarmaBajaSINDO.doc.txt")))
            End Using
        End Sub

        ''' <summary>
        ''' The requests in process (opened by frmMain.Menus's picAlarmaSolicitudesTramite_Click, as here):
        ''' listed and printed on Excel.
        ''' </summary>
        <Fact>
        Public Sub SolicitudesTramite_ListaEImprimeEnExcel()
            TutorSinVerificar()
            Ejecuta("delete from solicitudes where CURPNino = @curp",
                    "insert into solicitudes (Anio, Folio, CURPNino, FechaEmision, CveEstatus, FechaTramite, cFolioInternet) values (2026, 9901, @curp, now(), 2, now(), 'INT-9901')")
            Try
                Using dialogos As New Dialogos(), frm As Global.IxdeVio.frmMain = MainIniciado()
                    Dim lista As New Global.IxdeVio.frmAlarmaSolicitudesTramite()
                    lista.MdiParent = frm
                    lista.Show()
                    Busca(Of Button)(lista, "btnVistaPrevia").PerformClick()
                    Dim excel As String = File.ReadAllText(Path.Combine(salida, "rptAlarmaSolicitudesTramite.xls.txt"))
                    Assert.Contains("B13" & vbTab & "INT-9901", excel)
                    Assert.Contains("D13" & vbTab & "ANA PRUEBA ALARMA", excel)
                    Assert.Empty(dialogos.Textos)
                End Using
            Finally
                Ejecuta("delete from solicitudes where CURPNino = @curp")
            End Try
        End Sub

        <Fact>
        Public Sub ListaVacia_AvisaYNoDejaImprimir()
            Using dialogos As New Dialogos(), frm As Global.IxdeVio.frmMain = MainIniciado()
                Llama(frm, "picAlarmaBajaSINDO_Click")
                Dim sindo As Form = frm.MdiChildren.Single(Function(f) TypeOf f Is Global.IxdeVio.frmAlarmaBajasSINDO)
                Assert.False(Busca(Of Button)(sindo, "btnVistaPrevia").Enabled)
                Assert.Contains("No hay tutores en período de conservación de derechos.", dialogos.Textos)
            End Using
        End Sub

    End Class

End Namespace
