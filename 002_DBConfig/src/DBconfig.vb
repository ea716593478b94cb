' A Windows form for editing database connection settings kept in conn.xml beside the running
' executable. On load it creates that file with empty elements if it is missing, then reads it and
' decrypts the Server, User, DB and Pwd values into the text boxes. The test button builds a SQL
' Server connection string from the boxes and opens a connection. Accept encrypts the four values
' back into the already loaded document and saves it, so Lee must run before Guarda.
Imports System.Text
Imports System.Xml
Imports System.IO
Imports System.Data.SqlClient
Imports System.Reflection

Public Class DBConfig
    ''' <summary>
    ''' Full path of conn.xml, set in the Load handler before any read or write.
    ''' </summary>
    Dim sArchivoConn As String
    Dim XmlDocumento As New XmlDocument
    ''' <summary>
    ''' Root element of the loaded document; Lee sets it and Guarda writes through it.
    ''' </summary>
    Dim XmlConn As XmlNode

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Close()
    End Sub

    Private Sub DBConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The trailing backslash lets the file name be appended directly.
        Dim sPath As String = Path.GetDirectoryName(Assembly.GetEntryAssembly().Location) & "\"
        sArchivoConn = sPath & "conn.xml"
        Try
            Dim oArchivo As New FileInfo(sArchivoConn)
            If oArchivo.Exists Then
                Lee()
            Else
                ' The new file is read at once so that XmlConn and the text boxes are set, just as
                ' for an existing file.
                CreaXML(sArchivoConn)
                Lee()
            End If

        Catch ex As Exception
            ' Errors from Lee or CreaXML arrive here already wrapped with a notice; the form then
            ' closes instead of editing an unread file.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ocurrio un error:" & ex.ToString)
            Close()
        End Try
    End Sub

    Private Function GetConnection() As String
        Dim sConn As StringBuilder = New StringBuilder
        sConn.Append("Server=" & txtServer.Text & ";")
        ' The test always targets master, so the DB box plays no part in the test.
        sConn.Append("DataBase=master;")
        sConn.Append("User ID=" & txtUser.Text & ";")
        sConn.Append("Password=" & txtpwd.Text & ";")
        sConn.Append("Connect Timeout=20;")
        sConn.Append("Pooling=true;")
        Return sConn.ToString
    End Function

    Private Sub btnProbar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProbar.Click
        Try
            Dim dcon As New SqlConnection(GetConnection)
            dcon.Open()
            dcon.Close()
            MsgBox("Conexión exitosa")
        Catch ex As Exception
            MsgBox("Conexión erronea: " & ex.ToString)
        End Try
    End Sub

    Public Sub Guarda()
        Dim _Cripto As BELDETOR.Framework.Util.Cryptography
        Try
            _Cripto = New BELDETOR.Framework.Util.Cryptography("<CRYPTO_PASSWORD>", "<CRYPTO_SALT>")
            ' The paths are absolute, so they resolve from the document root whatever node they
            ' are called on.
            XmlConn.SelectSingleNode("/Conn/Server").InnerText = _Cripto.Encrypt(txtServer.Text)
            XmlConn.SelectSingleNode("/Conn/User").InnerText = _Cripto.Encrypt(txtUser.Text)
            XmlConn.SelectSingleNode("/Conn/DB").InnerText = _Cripto.Encrypt(txtDB.Text)
            XmlConn.SelectSingleNode("/Conn/Pwd").InnerText = _Cripto.Encrypt(txtpwd.Text)
            XmlDocumento.Save(sArchivoConn)
        Catch ex As Exception
            Throw New System.Exception("Aviso al guardar la configuracion. " & ex.Message)
        End Try
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' Guarda's exception is not caught here, so on failure the form stays open.
        Guarda()
        Close()
    End Sub

    Public Sub Lee()
        Dim _Cripto As BELDETOR.Framework.Util.Cryptography
        Try
            _Cripto = New BELDETOR.Framework.Util.Cryptography("<CRYPTO_PASSWORD>", "<CRYPTO_SALT>")

            ' Clearing the resolver keeps Load from fetching external resources such as DTDs.
            XmlDocumento.XmlResolver = Nothing
            XmlDocumento.Load(sArchivoConn)
            XmlConn = XmlDocumento.DocumentElement
            txtServer.Text = _Cripto.Decrypt(XmlConn.SelectSingleNode("/Conn/Server").InnerText)
            txtUser.Text = _Cripto.Decrypt(XmlConn.SelectSingleNode("/Conn/User").InnerText)
            txtDB.Text = _Cripto.Decrypt(XmlConn.SelectSingleNode("/Conn/DB").InnerText)
            txtpwd.Text = _Cripto.Decrypt(XmlConn.SelectSingleNode("/Conn/Pwd").InnerText)
        Catch ex As Exception
            Throw New System.Exception("Aviso al leer el archivo de configuracion de la conexión. " & ex.Message)
        End Try
    End Sub

    Public Sub CreaXML(ByVal sPathXML As String)

    Dim aNewLine() As Char = vbCrLf.ToCharArray
    Try
        ' With no encoding given, the writer uses UTF-8.
        Dim w As XmlTextWriter = New XmlTextWriter(sPathXML, Nothing)
        With w
            .Indentation = 4
            .IndentChar = " "
            .Formatting = Formatting.Indented

            .WriteStartDocument()
            .WriteStartElement("Conn")

            ' Lee looks these elements up by name, so their order does not matter.
            .WriteElementString("Server", "")
            .WriteElementString("DB", "")
            .WriteElementString("User", "")
            .WriteElementString("Pwd", "")

            'Cerrar <Conn>
            .WriteEndElement()

            'Cerrar el Documento
            .WriteEndDocument()

            'ciera el documento
            .Close()
        End With
    Catch ex As Exception
        Throw New System.Exception("Aviso al crear el archivo de configuracion del Patrón. " & ex.Message)
    End Try
End Sub

End Class
