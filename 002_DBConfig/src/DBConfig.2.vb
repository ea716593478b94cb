' Lets the user edit, test and save SQL Server connection settings kept in conn.xml beside the
' running executable. On load, the file is created with empty Server, DB, User and Pwd elements if
' it is absent, then read, with each value decrypted into its text box. Guarda encrypts the boxes
' back into the same loaded document and saves it. Lee must run before Guarda, since Guarda writes
' through the XmlConn node and XmlDocumento that Lee fills. The test button builds its own
' connection string from the boxes rather than from the file.
Imports System.IO
Imports System.Reflection
Imports System.Xml
Imports System.Text
Imports System.Data.SqlClient
Imports BELDETOR.Framework.Util

Public Class DBConfig
    Inherits AbstractForm

#Region "Declaraciones"
    Private sArchivoConn As String
    Private XmlDocumento As New XmlDocument()
    Private XmlConn As XmlNode
#End Region

#Region "Metodos"
    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

    Private Sub DBConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim _Path As String
        ' Resolves next to the entry assembly, not the current working directory, so the file
        ' follows the executable.
        _Path = Path.GetDirectoryName(Assembly.GetEntryAssembly().Location) + "\"
        sArchivoConn = _Path + "conn.xml"
        Try
            Dim oFile As New FileInfo(sArchivoConn)
            If (oFile.Exists) Then
                Lee()
            Else
                ' A new file is written first so that Lee always finds the four elements it
                ' selects.
                CreaXML(sArchivoConn)
                Lee()
            End If

        Catch ex As Exception
            ' Any failure while creating or reading, including the wrapped exceptions rethrown by
            ' CreaXML and Lee, closes the form.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ocurrio un error:" + ex.ToString)
            Me.Close()
        End Try
    End Sub

    Private Function GetConnection() As String
        Dim cnn As New StringBuilder()
        cnn.Append("Server=" + txtServer.Text + ";")
        ' The test always connects to master, so the database typed in txtDB is stored but not
        ' checked here.
        cnn.Append("DataBase=" + "master" + ";")
        cnn.Append("User ID=" + txtUser.Text + ";")
        cnn.Append("Password=" + txtpwd.Text + ";")
        'Timeout en segundos
        cnn.Append("Connect Timeout=20;")
        cnn.Append("Pooling=true;")
        Return cnn.ToString
    End Function

    Private Sub btnProbar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProbar.Click
        Try
            Dim conexion As New SqlConnection(GetConnection)
            conexion.Open()
            conexion.Close()
            MsgBox("Conexión exitosa")
        Catch ex As Exception
            MsgBox("Conexión erronea: " + ex.ToString())
        End Try

    End Sub

    Public Sub Guarda()
        Try
            ' Must use the same key and IV as Lee, or the saved values cannot be decrypted on the
            ' next load.
            Dim cif As Cryptography = New Cryptography("<ENCRYPTION_KEY>", "<ENCRYPTION_IV>")
            XmlConn.SelectSingleNode("/Conn/Server").InnerText = cif.Encrypt(txtServer.Text)
            XmlConn.SelectSingleNode("/Conn/User").InnerText = cif.Encrypt(txtUser.Text)
            XmlConn.SelectSingleNode("/Conn/DB").InnerText = cif.Encrypt(txtDB.Text)
            XmlConn.SelectSingleNode("/Conn/Pwd").InnerText = cif.Encrypt(txtpwd.Text)
            XmlDocumento.Save(sArchivoConn)
        Catch ex As Exception
            Throw New Exception("Aviso al guardar la configuracion. " + ex.Message)
        End Try
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Guarda()
        Me.Close()
    End Sub

    Public Sub Lee()
        Try
            Dim cif As Cryptography = New Cryptography("<ENCRYPTION_KEY>", "<ENCRYPTION_IV>")
            XmlDocumento.Load(sArchivoConn)
            XmlConn = XmlDocumento.DocumentElement
            txtServer.Text = cif.Decrypt(XmlConn.SelectSingleNode("/Conn/Server").InnerText)
            txtUser.Text = cif.Decrypt(XmlConn.SelectSingleNode("/Conn/User").InnerText)
            txtDB.Text = cif.Decrypt(XmlConn.SelectSingleNode("/Conn/DB").InnerText)
            txtpwd.Text = cif.Decrypt(XmlConn.SelectSingleNode("/Conn/Pwd").InnerText)
        Catch ex As Exception
            Throw New Exception("Aviso al leer el archivo de configuracion de la conexión. " + ex.Message)
        End Try
    End Sub

    Public Sub CreaXML(ByVal sPathXML As String)
        Dim xmlwrite As XmlTextWriter
        Dim CrLf() As Char = vbCrLf
        Try
            ' Passing Nothing as the encoding makes the writer use UTF-8, and an existing file at
            ' this path is overwritten.
            xmlwrite = New XmlTextWriter(sPathXML, Nothing)
            With xmlwrite
                .Indentation = 4
                .IndentChar = " "
                .Formatting = Formatting.Indented
                .WriteStartDocument()
                ' Element names must match the /Conn/... paths that Lee and Guarda select.
                .WriteStartElement("Conn")
                .WriteElementString("Server", "")
                .WriteElementString("DB", "")
                .WriteElementString("User", "")
                .WriteElementString("Pwd", "")
                .WriteEndElement()
                .WriteEndDocument()
                .Close()
            End With
        Catch ex As Exception
            Throw New Exception("Aviso al crear el archivo de configuracion del Patrón. " + ex.Message)
        End Try
    End Sub

#End Region


End Class
