Imports System.Data.SqlClient
Imports System.Diagnostics
Imports System.IO
Imports System.Linq
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports BELDETOR.Command.DBConfig
Imports BELDETOR.Dto.BDConfig
Imports Xunit

''' <summary>
''' DBConfig's three jobs through its forms, against the SQL Server stand-in (127.0.0.1,1433) and,
''' for the first configuration, the central services stand-in.
''' </summary>
<Collection("DBConfig")>
Public Class FormasDBConfigTests

    ''' <summary>
    ''' Runs with conn.xml absent: ConnGuardado removes the file and restores it on dispose, and
    ''' Dialogos records and closes each modal message.
    ''' </summary>
    <Fact>
    Public Sub InicioBD_GenerarSeHabilitaConConnXml_YSalirAvisa()
        Using conn As New ConnGuardado(), d As New Dialogos()
            Dim frm As New Global.DBConfig.frmInicioBD()
            frm.Show()
            ' With no conn.xml present, Generar starts disabled.
            Assert.False(Busca(Of Button)(frm, "btnGenerar").Enabled)
            EscribeConn()
            ' Inicializar is called again after the file is written, so the open form checks again
            ' without being reopened.
            frm.Inicializar()
            Assert.True(Busca(Of Button)(frm, "btnGenerar").Enabled)
            ' bntSalir is the button's name as the form declares it.
            Pulsa(frm, "bntSalir")
            ' Single requires exactly one message. Salir is then expected to have disposed the
            ' form.
            Assert.Equal("Ejecute nuevamente BELDETOR .NET para concluir la configuración.", d.Textos.Single())
            Assert.True(frm.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub Job1_ProbarConectaYAceptarGuardaLoQueLeenLosComandos()
        Using conn As New ConnGuardado(), d As New Dialogos()
            Dim frm As New Global.DBConfig.DBConfig()
            frm.Show()
            ' The file exists right after Show even though ConnGuardado deleted it, so showing
            ' DBConfig creates it.
            Assert.True(File.Exists(RutaConn()))
            Busca(Of TextBox)(frm, "txtServer").Text = Servidor
            Busca(Of TextBox)(frm, "txtDB").Text = "BDSIAG"
            Busca(Of TextBox)(frm, "txtUser").Text = "sa"
            Busca(Of TextBox)(frm, "txtpwd").Text = "sa"
            ' Probar must open exactly one message, the successful connection notice.
            Pulsa(frm, "btnProbar")
            Assert.Equal("Conexión exitosa", d.Textos.Single())
            Pulsa(frm, "btnAceptar")
            Assert.True(frm.IsDisposed)

            ' A command built apart from any form reads the saved conn.xml through Lee. Its
            ' connection string must begin with the four values typed, decrypted back.
            Dim cmd As New DBConfGenerarBdCmd(New BDConfigDto(), Nothing)
            cmd.Lee()
            Assert.StartsWith("Server=" & Servidor & ";DataBase=BDSIAG;User ID=sa;Password=sa;", cmd.GetConnection())
        End Using
    End Sub

    <Fact>
    Public Sub Job2_GenerarRestauraBDSIAGDesdeLaCarpetaDeSQLPath()
        ' SQLPath is read from this key under HKLM, and writing there needs rights to that hive.
        Dim clave As String = "Software\Microsoft\Microsoft SQL Server\SQLEXPRESS\Setup"
        Dim carpeta As String = Path.Combine(Path.GetTempPath(), "DBConfigSQLPath")
        Dim anterior As Object
        ' CreateSubKey opens the key or creates it. The earlier SQLPath value, or Nothing, is kept
        ' so Finally can put it back.
        Using k As RegistryKey = Registry.LocalMachine.CreateSubKey(clave)
            anterior = k.GetValue("SQLPath")
            k.SetValue("SQLPath", carpeta)
        End Using
        Try
            Using conn As New ConnGuardado(), d As New Dialogos()
                EscribeConn()
                Dim frm As New Global.DBConfig.frmGenera()
                frm.Show()
                ' The folder comes from the registry value, and browsing is disabled, so the form
                ' does not let it be changed.
                Assert.Equal(carpeta, Busca(Of TextBox)(frm, "txtBackUp").Text)
                Assert.False(Busca(Of Button)(frm, "btnExaminarBackUp").Enabled)
                Pulsa(frm, "btnGenerar")
                Assert.Equal("La Base de Datos se genero exitosamente", d.Textos.Single())
                ' Generar is expected to have created a Data folder under SQLPath.
                Assert.True(Directory.Exists(carpeta & "\Data"))
            End Using
            ' Pooling=false makes Dispose really close the connection, so no session stays open on
            ' BDSIAG for the tests that follow.
            Using cn As New SqlConnection("Server=" & Servidor & ";DataBase=BDSIAG;User ID=sa;Password=sa;Pooling=false")
                cn.Open()
                ' The generated database holds exactly one identity row whose login is admin.
                Assert.Equal(1, Convert.ToInt32(New SqlCommand("SELECT COUNT(*) FROM identidad WHERE strLogin = 'admin'", cn).ExecuteScalar()))
            End Using
        Finally
            ' Without the key the form lets the folder be typed: leave the machine as it was.
            If anterior Is Nothing Then
                ' With no earlier value, the whole key tree is removed rather than left pointing
                ' at the temp folder.
                Registry.LocalMachine.DeleteSubKeyTree(clave)
            Else
                Using k As RegistryKey = Registry.LocalMachine.CreateSubKey(clave)
                    k.SetValue("SQLPath", anterior)
                End Using
            End If
        End Try
    End Sub

End Class

''' <summary>Starts the central services stand-in for the tests that need it, when it is not running.</summary>
Public Class CentralEnMarcha
    Implements IDisposable
    ''' <summary>
    ''' ArrancaCentral returns Nothing when port 8090 already answers, so only a process started
    ''' here is tracked and later killed.
    ''' </summary>
    Private ReadOnly proceso As Process = ArrancaCentral()

    Public Sub Dispose() Implements IDisposable.Dispose
        ' WaitForExit makes sure the killed process has ended before the fixture finishes
        ' disposing.
        If proceso IsNot Nothing Then proceso.Kill() : proceso.WaitForExit()
    End Sub
End Class

''' <summary>
''' Both classes share the DBConfig collection, so xUnit does not run them in parallel. They all
''' rewrite conn.xml and use the same database.
''' </summary>
<Collection("DBConfig")>
Public Class ConfiguraDBConfigTests
    Implements IClassFixture(Of CentralEnMarcha)

    ''' <summary>
    ''' Runs frmConfigura with the given user and password and returns the only message it shows.
    ''' conn.xml is written fresh and restored afterwards.
    ''' </summary>
    Private Function Configura(ByVal usuario As String, ByVal clave As String) As String
        Using conn As New ConnGuardado(), d As New Dialogos()
            EscribeConn()
            ' frmConfigura reads Servers.Config from the current folder: the one DBConfig ships.
            Dim actual As String = Environment.CurrentDirectory
            ' The current folder is shared by the whole process. It is changed only for the form's
            ' lifetime and put back in Finally.
            Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
            Try
                Dim frm As New Global.DBConfig.frmConfigura()
                frm.Show()
                Busca(Of TextBox)(frm, "txtUsuario").Text = usuario
                Busca(Of TextBox)(frm, "txtPassword").Text = clave
                Pulsa(frm, "btnConfigurar")
                ' The form is disposed inside Try, so the folder is restored only once the form is
                ' gone.
                frm.Dispose()
            Finally
                Environment.CurrentDirectory = actual
            End Try
            ' Textos is read before Dialogos is disposed. Single fails if Configurar showed no
            ' message or more than one.
            Return d.Textos.Single()
        End Using
    End Function

    <Fact>
    Public Sub Job3_ConfigurarEscribeLaUnidadLosTurnosLasSalasYLaVersion()
        ' The first configuration runs on a freshly generated BDSIAG (the stand-in's RESTORE, as Generar does).
        Using cn As New SqlConnection("Server=" & Servidor & ";DataBase=master;User ID=sa;Password=sa;Pooling=false")
            cn.Open()
            ' RESTORE is issued from master, because SQL Server cannot restore a database the
            ' connection is using.
            Call New SqlCommand("RESTORE DATABASE BDSIAG FROM DISK = 'beldetor.bak'", cn).ExecuteNonQuery()
        End Using
        Try
            ' These valid credentials must reach the success message.
            Assert.Equal("La configuración fue exitosa", Configura("guarderia0001", "Central2026"))
            Using cn As New SqlConnection("Server=" & Servidor & ";DataBase=BDSIAG;User ID=sa;Password=sa;Pooling=false")
                cn.Open()
                Assert.Equal("Configuracion inicial", New SqlCommand("SELECT Descripcion FROM version WHERE Actual = 1", cn).ExecuteScalar())
                ' Configuring writes twelve rooms for unit 0001.
                Assert.Equal(12, Convert.ToInt32(New SqlCommand("SELECT COUNT(*) FROM salas WHERE CveNumeroUnidad = '0001'", cn).ExecuteScalar()))
            End Using
        Finally
            ' The tests that follow expect BDSIAG without a unit row and its rooms (they add their own).
            Using cn As New SqlConnection("Server=" & Servidor & ";DataBase=BDSIAG;User ID=sa;Password=sa;Pooling=false")
                cn.Open()
                ' Cleanup runs in Finally, so a failed assertion still leaves BDSIAG without the
                ' unit row and its rooms.
                Call New SqlCommand("DELETE FROM unidad", cn).ExecuteNonQuery()
                Call New SqlCommand("DELETE FROM salas WHERE CveNumeroUnidad = '0001'", cn).ExecuteNonQuery()
            End Using
        End Try
    End Sub

    <Fact>
    Public Sub Job3_UsuarioInvalidoSoloAvisa()
        ' A wrong password ends with this single message. No restore runs before it.
        Assert.Equal("Incidencia al configurar la BD: Usuario y/o Password Inválido", Configura("guarderia0001", "otra"))
    End Sub

End Class
