' Configures the application database through a web service. Load reads the service address from
' Servers.Config into a field. The Configurar button sends the typed user and password to that
' service, checks the returned DataSet and hands it to DBConfConfigurarBdCmd. Lee and LeeMaster
' read conn.xml, next to the entry assembly, into fields that GetConnection and Guarda use
' afterwards. CreaXML writes a blank conn.xml in the same shape.
Imports BELDETOR.Command.DBConfig
Imports System.IO
Imports System.Xml
Imports System.Reflection
Imports System.Text
Imports IxdeVio.Web.Service
Imports IxdeVio.Web.Service.Proxy
Imports IxdeVio.Web.Service.wsBeldetorSyncSmartClient
Imports BELDETOR.Framework.Exceptions
Public Class frmConfigura

  ''' <summary>
  ''' Lee or LeeMaster fill these four fields, and GetConnection reads them; GetConnection treats an
  ''' empty sServer as not yet loaded.
  ''' </summary>
  Private sServer As String
  Private sDB As String
  Private sUser As String
  Private sPwd As String
  Private sServerBELDETORSync As String
  Private sArchivoConn As String
  ''' <summary>
  ''' Holds the parsed conn.xml so that Guarda can edit and save the same document that Lee or
  ''' LeeMaster loaded.
  ''' </summary>
  Private XmlDocumento As New XmlDocument
  Private XmlConn As XmlNode

  ''' <summary>
  ''' The service address must be read before the button is clicked. A missing Servers.Config or
  ''' BELDETORSync entry makes Load throw.
  ''' </summary>
  Private Sub frmConfigura_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    CargaConfServer()
  End Sub
  Public Sub Lee()
    Dim sPath As String
    Dim sPathXML As String
    sPath = Path.GetDirectoryName(Assembly.GetEntryAssembly.Location) & "\"
    sPathXML = sPath & "conn.xml"
    sArchivoConn = sPathXML
    Try
      ' A missing file, malformed XML or a missing Conn child is wrapped in a new exception that
      ' keeps the original message. A missing child makes SelectSingleNode return Nothing, so
      ' InnerText throws.
      XmlDocumento.Load(sPathXML)
      XmlConn = XmlDocumento.DocumentElement
      sServer = XmlConn.SelectSingleNode("/Conn/Server").InnerText
      sDB = XmlConn.SelectSingleNode("/Conn/DB").InnerText
      sUser = XmlConn.SelectSingleNode("/Conn/User").InnerText
      sPwd = XmlConn.SelectSingleNode("/Conn/Pwd").InnerText
    Catch ex As Exception
      Throw New Exception("Aviso al leer el archivo de configuracion de la conexión. " & ex.Message)
    End Try
  End Sub
  Public Sub LeeMaster()
    Dim sPath As String
    Dim sPathXML As String
    sPath = Path.GetDirectoryName(Assembly.GetEntryAssembly.Location) & "\"
    sPathXML = sPath & "conn.xml"
    sArchivoConn = sPathXML
    Try
      XmlDocumento.Load(sPathXML)
      XmlConn = XmlDocumento.DocumentElement
      sServer = XmlConn.SelectSingleNode("/Conn/Server").InnerText
      ' Same as Lee, except the database is forced to master while the server and credentials
      ' still come from the file.
      sDB = "master"
      sUser = XmlConn.SelectSingleNode("/Conn/User").InnerText
      sPwd = XmlConn.SelectSingleNode("/Conn/Pwd").InnerText
    Catch ex As Exception
      Throw New Exception("Aviso al leer el archivo de configuracion de la conexión. " & ex.Message)
    End Try
  End Sub
  Private Function GetConnection() As String
    Dim DBConnect As New StringBuilder
    ' The file is only read on first use. For example, Server srv, DB app, User u and Pwd p give
    ' "Server=srv;DataBase=app;User ID=u;Password=p;Connect Timeout=50;".
    If sServer = "" Then
      Lee()
    End If
    DBConnect.Append("Server=" & sServer & ";")
    DBConnect.Append("DataBase=" & sDB & ";")
    DBConnect.Append("User ID=" & sUser & ";")
    DBConnect.Append("Password=" & sPwd & ";")
    DBConnect.Append("Connect Timeout=50;")
    Return DBConnect.ToString
  End Function
  Public Sub Guarda()
    Try
      ' Depends on an earlier Lee or LeeMaster to set XmlConn and sArchivoConn; without one,
      ' XmlConn is Nothing and the error is rewrapped. The four values are replaced with fixed
      ' ones and saved to the path that was read last.
      XmlConn.SelectSingleNode("/Conn/Server").InnerText = "(local)\SQLEXPRESS"
      XmlConn.SelectSingleNode("/Conn/User").InnerText = "sa"
      XmlConn.SelectSingleNode("/Conn/DB").InnerText = "BDSIAG"
      XmlConn.SelectSingleNode("/Conn/Pwd").InnerText = "<password>"
      XmlDocumento.Save(sArchivoConn)
    Catch ex As Exception
      Throw New Exception("Aviso al guardar la configuracion. " & ex.Message)
    End Try
  End Sub
  Public Sub CreaXML(ByVal sPathXML As String)
    Dim xmlTextW As XmlTextWriter
    Dim sep() As Char = ControlChars.CrLf

    Try
      ' A Nothing encoding makes the writer use UTF-8. The result is a Conn root with empty
      ' Server, DB, User and Pwd elements, which Lee reads back as empty strings.
      xmlTextW = New XmlTextWriter(sPathXML, Nothing)
      With xmlTextW
        .Indentation = 4
        .IndentChar = " "c
        .Formatting = Formatting.Indented

        .WriteStartDocument()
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
      Throw New System.Exception("Aviso al crear el archivo de configuracion del Patrón. " & ex.Message)
    End Try

  End Sub
  Public Sub CargaConfServer()
    Dim sPath As String
    Dim XmlDoc As New XmlDocument
    ' This relative path resolves against the current working directory, not the assembly folder
    ' used for conn.xml.
    sPath = "Servers.Config"
    XmlDoc.Load(sPath)
    ' Select the root node.
    Dim RootNode As XmlNode = XmlDoc.DocumentElement
    ' Takes the first Server at any depth whose Name child is BELDETORSync.
    Dim oNodo As XmlNode = RootNode.SelectSingleNode("descendant::Server[Name='BELDETORSync']")
    sServerBELDETORSync = oNodo.SelectSingleNode("Address").InnerText
  End Sub

  Private Sub btnConfigurar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfigurar.Click
    Dim sv As New ProxySync(sServerBELDETORSync)
    Dim param As New ConfigInicialId
    Dim oDsConfigInicial As DataSet
    With param
      .ConfigIU = txtUsuario.Text
      .ConfigP = txtPassword.Text
    End With
    oDsConfigInicial = sv.ConfiguracionInicial(param)
    ' An empty DataSet is taken to mean the service rejected the credentials. Otherwise a table
    ' named unidad must exist, because Tables by name returns Nothing when it is absent.
    If oDsConfigInicial.Tables.Count = 0 Then
      MsgBox("Incidencia al configurar la BD: Usuario y/o Password Inválido")
    Else
      Dim dv As DataView = oDsConfigInicial.Tables("unidad").DefaultView
      If dv.Count = 0 Then
        MsgBox("Incidencia al configurar la BD: No se encontraron datos de la unidad")
      Else
        Dim cmd As DBConfConfigurarBdCmd
        cmd = New DBConfConfigurarBdCmd(oDsConfigInicial)
        ' Fatal errors are reported as invalid credentials and any other errors as missing unit
        ' data; in both cases the form stays open. The form closes only when the list is empty.
        listException = cmd.Execute()
        If listException.Count > 0 Then
          If ErrorHandler.HasFatalErrors(listException) Then
            listException.OrderBySeverity()
            MsgBox("Incidencia al configurar la BD: Usuario y/o Password Inválido")
            Exit Sub
          Else
            MsgBox("Incidencia al configurar la BD: No se encontraron datos de la unidad")
            Exit Sub
          End If
        End If
        MsgBox("La configuración fue exitosa", vbInformation, "Configuración Base Datos")
        Close()
      End If
    End If
  End Sub

End Class
