' Prepares a target folder and then runs a database-generation command against SQL Server. On
' load, a SQL Server setup path is looked up in the registry; if it is found, it fills and locks
' the folder field. Otherwise the user picks a folder with the browse dialog. Generating creates
' BACKUP and Data subfolders and deletes any old data and log files. It then passes the backup,
' data and log paths in a BDConfigDto to DBConfGenerarBdCmd over a connection to master, built
' from the encrypted values in conn.xml. Any errors the command returns are sent to an error or
' validation form; on success the form closes.
Imports System.Xml
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports System.Text
Imports System.IO
Imports System.Reflection
Imports BELDETOR.Command.DBConfig
Imports BELDETOR.Dto.BDConfig
Imports BELDETOR.Framework.Util
Imports BELDETOR.Framework.Exceptions

Public Class frmGenera
    Inherits BELDETOR.Framework.AbstractForm

    ''' <summary>
    ''' Created fresh in each Generate click and closed and cleared in its Finally, so it is only
    ''' live while that handler runs.
    ''' </summary>
    Private Cn As SqlConnection


    Private Sub frmGenera_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        'Validar si existe la llave del registro de windows
        Dim rgkBeldetor As RegistryKey
        Dim keyBeldetor As String
        Dim sDirectorio As String

        keyBeldetor = "Software\\Microsoft\\Microsoft SQL Server\\BELDETOR\\Setup"
        rgkBeldetor = Registry.LocalMachine.OpenSubKey(keyBeldetor, False)

        ' When the key is found, the path comes from the registry, and the text box and browse
        ' button are disabled so the user cannot change it.
        If rgkBeldetor IsNot Nothing Then
            sDirectorio = rgkBeldetor.GetValue("SQLPath", 0)
            txtBackUp.Text = sDirectorio
            txtBackUp.Enabled = False
            btnExaminarBackUp.Enabled = False
            rgkBeldetor.Close()
        End If

    End Sub

    Private Sub btnExaminarBackUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExaminarBackUp.Click
        ' The dialog opens at the current folder; if the user cancels, SelectedPath keeps that
        ' value and the text box is left unchanged.
        fdbBackUp.SelectedPath = txtBackUp.Text
        fdbBackUp.ShowDialog()
        txtBackUp.Text = fdbBackUp.SelectedPath
    End Sub

    Private Sub btnGenerar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerar.Click
        Dim nombreArchivoBakcup As String = "beldetor.bak"
        Dim nombreArchivoData As String = "bdsiag.mdf"
        Dim nombreArchivoLog As String = "bdsiag.ldf"

        Dim dir As New IO.DirectoryInfo(txtBackUp.Text)
        ' For example, a folder of D:\SQL gives D:\SQL\BACKUP and D:\SQL\Data, which are created
        ' below if missing.
        Dim dirBackup As New IO.DirectoryInfo(dir.FullName & "\BACKUP")
        Dim dirData As New IO.DirectoryInfo(dir.FullName & "\Data")

        If Not dirBackup.Exists Then dirBackup.Create()
        If Not dirData.Exists Then dirData.Create()

        Dim fi As New FileInfo(Path.GetFullPath([Assembly].GetEntryAssembly().Location))

        ' The backup is taken from the parent of the executable's folder. For example, an
        ' executable in C:\App\bin reads C:\App\beldetor.bak.
        Dim fiBackUp As New FileInfo(fi.Directory.Parent.FullName & "\" & nombreArchivoBakcup)
        Dim fiData As New FileInfo(dirData.FullName & "\" & nombreArchivoData)
        Dim fiLog As New FileInfo(dirData.FullName & "\" & nombreArchivoLog)


        'Si existen los archivos de data o log se eliminan
        If fiData.Exists Then fiData.Delete()
        If fiLog.Exists Then fiLog.Delete()

        ' The DTO carries the three full paths into the command.
        Dim bdao As New BDConfigDto

        bdao.sArchivoBackUpNew = fiBackUp.FullName
        bdao.sArchivoData = fiData.FullName
        bdao.sArchivoLog = fiLog.FullName

        fiBackUp = Nothing
        fiBackUp = Nothing
        fiData = Nothing
        fiLog = Nothing

        ' StrConnection always targets the master database.
        Cn = New SqlConnection(StrConnection())
        Try
        Cn.Open()

        Dim cmd As New DBConfGenerarBdCmd(bdao, Cn)
        ' listException comes from the base form; an empty list means the command succeeded.
        listException = cmd.Execute()
        If listException.Count > 0 Then
            ' Fatal errors are sorted by severity and shown on the error form, and anything else
            ' goes to the validation form. Exit Sub keeps this form open, and the Finally block
            ' still closes the connection.
            If ErrorHandler.HasFatalErrors(listException) Then
                listException.OrderBySeverity()
                RedirectToErrorForm("Genera Base Datos ", "- Generar BD :", listException)
            Else
                RedirectToValidationForm("Genera Base Datos ", "- Generar BD :", listException)
            End If
            Exit Sub
        Else
            MsgBox("La Base de Datos se genero exitosamente", MsgBoxStyle.Information, "Genera BD")
        End If

        Finally
            ' The state check matters because Open itself may have thrown, leaving nothing to
            ' close.
            If Cn.State = ConnectionState.Open Then
                Cn.Close()
            End If
            Cn = Nothing
        End Try

        ' Reached only when the command returned no errors.
        Me.Close()


    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reads conn.xml from the executable's own folder, not its parent, and decrypts the Server,
    ''' User and Pwd nodes. Load throws if the file is missing. The result looks like
    ''' "Server=x;DataBase=master;User ID=y;Password=z;Connect Timeout=500;Pooling=true;", with the
    ''' timeout in seconds.
    ''' </summary>
    Private Function StrConnection() As String

        Dim StrConn As New StringBuilder
        Dim sPtaConf As String
        Dim sArchivo As String
        Dim xmlDoc As New XmlDocument()
        Dim root As XmlNode

        sPtaConf = System.IO.Path.GetDirectoryName([Assembly].GetEntryAssembly().Location) & "\"

        sArchivo = sPtaConf & "conn.xml"

        xmlDoc.Load(sArchivo)

        root = xmlDoc.DocumentElement

        Dim cryp As New Cryptography("<ENCRYPTION_KEY>", "<ENCRYPTION_IV>")
        StrConn.Append("Server=" + cryp.Decrypt(root.SelectSingleNode("/Conn/Server").InnerText) + ";")
        StrConn.Append("DataBase=master;")
        StrConn.Append("User ID=" + cryp.Decrypt(root.SelectSingleNode("/Conn/User").InnerText) + ";")
        StrConn.Append("Password=" + cryp.Decrypt(root.SelectSingleNode("/Conn/Pwd").InnerText) + ";")
        StrConn.Append("Connect Timeout=500;")
        StrConn.Append("Pooling=true;")

        Return (StrConn.ToString)

    End Function

End Class
