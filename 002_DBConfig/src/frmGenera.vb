' Creates the application's SQL Server database from a backup file shipped with it. On load, the
' form tries to read the SQL Express install folder from the registry. If it finds it, it locks
' that path in; otherwise the user browses for a folder. Generating builds the data and backup
' folder paths under that folder and deletes old data and log files. It then puts the paths into a
' BDConfigDto and passes it, with an open connection, to DBConfGenerarBdCmd. StrConnection builds
' that connection from the encrypted conn.xml beside the executable.
Imports System.Windows.Forms
Imports System.IO
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Reflection
Imports System.Text

Imports Microsoft.Win32
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Framework.Util
Imports BELDETOR.Command.DBConfig
Imports BELDETOR.Dto.BDConfig
Imports BELDETOR.Framework
Imports BELDETOR.Dto

Public Class frmGenera
    ''' <summary>
    ''' Opened and closed only inside btnGenerar_Click.
    ''' </summary>
    Dim Cn As SqlClient.SqlConnection

    Private Sub frmGenera_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sqlSetupKey As String = "Software\\Microsoft\\Microsoft SQL Server\\SQLEXPRESS\\Setup"
        ' Opened read-only. A Nothing result means the key is absent, and the folder text box then
        ' stays editable for browsing.
        Dim rkSqlSetupKey As RegistryKey = Registry.LocalMachine.OpenSubKey(sqlSetupKey, False)
        If rkSqlSetupKey IsNot Nothing Then
            ' If SQLPath is missing, GetValue returns the default 0, and the text box shows "0".
            Me.txtBackUp.Text = rkSqlSetupKey.GetValue("SQLPath", 0)
            Me.txtBackUp.Enabled = False
            Me.btnExaminarBackUp.Enabled = False
            rkSqlSetupKey.Close()
        End If
    End Sub

    Private Sub btnExaminarBackUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExaminarBackUp.Click
        ' The dialog starts at the current text. A cancelled dialog keeps this preset
        ' SelectedPath, so the text is left unchanged.
        Me.fdbBackUp.SelectedPath = Me.txtBackUp.Text
        Me.fdbBackUp.ShowDialog()
        Me.txtBackUp.Text = Me.fdbBackUp.SelectedPath
    End Sub

    Private Sub btnGenerar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerar.Click
        Dim sNombreArchivoBackUpNew As String = "beldetor.bak"
        Dim sNombreArchivoBackUpData As String = "bdsiag.mdf"
        Dim sNombreArchivoBackUpLog As String = "bdsiag.ldf"

        ' Example: a folder of C:\SQL gives C:\SQL\BACKUP and C:\SQL\Data. Both are created if
        ' absent, so the command always receives existing folders.
        Dim diDBDirectory As New DirectoryInfo(Me.txtBackUp.Text)
        Dim diBackUpDirectory As New DirectoryInfo(diDBDirectory.FullName + "\BACKUP")
        Dim diDataDirectory As New DirectoryInfo(diDBDirectory.FullName + "\Data")

        If Not diBackUpDirectory.Exists Then
            diBackUpDirectory.Create()
        End If

        If Not diDataDirectory.Exists Then
            diDataDirectory.Create()
        End If

        ' The bundled backup is looked for one level above the executable's folder, e.g.
        ' C:\App\bin\setup.exe gives C:\App\beldetor.bak.
        Dim fiAplicacion As New FileInfo(Path.GetFullPath(System.Reflection.Assembly.GetEntryAssembly().Location))
        Dim fiBackUpNew As New FileInfo(fiAplicacion.Directory.Parent.FullName & "\" & sNombreArchivoBackUpNew)
        Dim fiBackUpDataMDF As New FileInfo(diDataDirectory.FullName & "\" & sNombreArchivoBackUpData)
        Dim fiBackUpDataLDF As New FileInfo(diDataDirectory.FullName & "\" & sNombreArchivoBackUpLog)

        ' Data and log files with these names are deleted first, so files left by an earlier run
        ' are not in the way.
        If fiBackUpDataMDF.Exists Then
            fiBackUpDataMDF.Delete()
        End If

        If fiBackUpDataLDF.Exists Then
            fiBackUpDataLDF.Delete()
        End If
        ' The DTO carries only full path strings, so the FileInfo objects can be released right
        ' after.
        Dim dto As New BDConfigDto
        dto.sArchivoBackUpNew = fiBackUpNew.FullName
        dto.sArchivoData = fiBackUpDataMDF.FullName
        dto.sArchivoLog = fiBackUpDataLDF.FullName

        fiBackUpNew = Nothing
        fiBackUpNew = Nothing
        fiBackUpDataMDF = Nothing
        fiBackUpDataLDF = Nothing
        'Abrir conecxiOn .............................
        Me.Cn = New SqlClient.SqlConnection(Me.StrConnection)
        Me.Cn.Open()
        Try

        'Creación de Base de Datos....................

        Dim CmdInsert As New DBConfGenerarBdCmd(dto, Cn)
        Me.listException = CmdInsert.Execute
        ' An empty list is the only success path. Only then is the form closed; the connection
        ' is closed in every case. On any error the form stays open.
        If Me.listException.Count > 0 Then
            ' Fatal lists are sorted by severity and sent to the error form. Non-fatal lists go to
            ' the validation form.
            If ErrorHandler.HasFatalErrors(Me.listException) Then
                Me.listException.OrderBySeverity()
                Me.RedirectToErrorForm("Genera Base Datos ", "- Generar BD :", Me.listException)
            Else
                Me.RedirectToValidationForm("Genera Base Datos ", "- Generar BD :", Me.listException)
            End If
        Else
            MsgBox("La Base de Datos se genero exitosamente", MsgBoxStyle.Information, "Genera BD")
            If Cn.State = ConnectionState.Open Then
                Cn.Close()
            End If
            Cn = Nothing
            Me.Close()
        End If

        Finally
            ' Cn is Nothing only after the success path, which has already closed it.
            If Cn IsNot Nothing AndAlso Cn.State = ConnectionState.Open Then
                Cn.Close()
            End If
        End Try

    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds the login string from conn.xml in the executable's folder. The Server, User and Pwd
    ''' node texts are stored encrypted and decrypted by one Cryptography instance.
    ''' </summary>
    Private Function StrConnection() As String

        Dim cn As New StringBuilder
        Dim xmlDoc As New XmlDocument
        Dim xmlNode As XmlNode
        Dim sFile As String
        Dim StrPathConf As String

        StrPathConf = Path.GetDirectoryName(Assembly.GetEntryAssembly().Location) & "\"
        sFile = StrPathConf & "conn.xml"

        ' If conn.xml is missing or malformed, the exception is thrown here to the caller.
        xmlDoc.Load(sFile)
        xmlNode = xmlDoc.DocumentElement

        Dim c As New Cryptography("<CRYPTO_PASSWORD>", "<CRYPTO_SALT>")

        cn.Append("Server=" & c.Decrypt(xmlNode.SelectSingleNode("/Conn/Server").InnerText) & ";")
        ' Connects to master, which exists on any SQL Server instance even before the
        ' application's database does.
        cn.Append("DataBase=master;")
        cn.Append("User ID=" & c.Decrypt(xmlNode.SelectSingleNode("/Conn/User").InnerText) & ";")
        cn.Append("Password=" & c.Decrypt(xmlNode.SelectSingleNode("/Conn/Pwd").InnerText) & ";")
        ' The timeout is in seconds, so the server gets 500 seconds to answer.
        cn.Append("Connect Timeout=500;")
        cn.Append("Pooling=true;")
        Return cn.ToString

    End Function

End Class
