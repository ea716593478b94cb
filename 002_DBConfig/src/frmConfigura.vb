Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Command
Imports BELDETOR.Command.DBConfig
Imports System.IO
Imports System.Reflection
Imports System.Xml
Imports System.Text
Imports IxdeVio.Web.Service.wsBeldetorSyncSmartClient

Imports IxdeVio.Web.Service
Imports IxdeVio.Web.Service.Proxy


Partial Public Class frmConfigura

#Region "Variables locales"
    '******************************************
    '*                                        *
    '*            Variables Locales           *
    '*                                        *
    '******************************************

    'Variables de conexión a la BD que se leen desde el archivo XML
    Private sServer, sDB, sUser, sPwd, sServerBELDETORSync As String

    'Nombre y ruta del archivo XML
    Private sArchivoConn As String

    'Objeto Documento XML
    Private XmlDocumento As New XmlDocument

    'Objetos de lectura/escritura del XML
    Private XmlConn As XmlNode

#End Region


    Private Sub frmConfigura_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Must run first: sServerBELDETORSync, read by the button click, is only set here. A missing
        ' Servers.Config or BELDETORSync entry throws during Load.
        CargaConfServer()

    End Sub

#Region "MÉTODOS DE USO PÚBLICO"

    '----------------------------------------------------------------
    'Objetivo: Obtener la ruta y el archivo xml que se utiliza para
    '          obtener los datos de la conexión y guardarlos en
    '          variables de la clase.
    '
    '----------------------------------------------------------------
    Public Sub Lee()

        Dim sArchivoConn As String
        Dim sPathXML As String

        ' Built from the executable's folder, so conn.xml is found whatever the current directory
        ' is.
        sPathXML = Path.GetDirectoryName(Assembly.GetEntryAssembly.Location) & "\"
        sArchivoConn = sPathXML & "conn.xml"
        Me.sArchivoConn = sArchivoConn

        Try

            XmlDocumento.Load(sArchivoConn)

            XmlConn = XmlDocumento.DocumentElement

            ' Each element must exist; a missing one gives Nothing and InnerText throws, which is
            ' then wrapped below.
            sServer = XmlConn.SelectSingleNode("/Conn/Server").InnerText
            sDB = XmlConn.SelectSingleNode("/Conn/DB").InnerText
            sUser = XmlConn.SelectSingleNode("/Conn/User").InnerText
            sPwd = XmlConn.SelectSingleNode("/Conn/Pwd").InnerText

        Catch ex As Exception
            ' Only the message of the cause is kept in the new exception.
            Throw New Exception("Aviso al leer el archivo de configuracion de la conexión. " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Same as Lee, except the database name is always master, whatever conn.xml holds.
    ''' </summary>
    Public Sub LeeMaster()

        Dim sArchivoConn As String
        Dim sPathXML As String

        sPathXML = Path.GetDirectoryName(Assembly.GetEntryAssembly.Location) & "\"
        sArchivoConn = sPathXML & "conn.xml"
        Me.sArchivoConn = sArchivoConn

        Try

            XmlDocumento.Load(sArchivoConn)

            XmlConn = XmlDocumento.DocumentElement

            sServer = XmlConn.SelectSingleNode("/Conn/Server").InnerText
            sDB = "master"
            sUser = XmlConn.SelectSingleNode("/Conn/User").InnerText
            sPwd = XmlConn.SelectSingleNode("/Conn/Pwd").InnerText

        Catch ex As Exception
            Throw New Exception("Aviso al leer el archivo de configuracion de la conexión. " & ex.Message)
        End Try

    End Sub

    '----------------------------------------------------------------
    'Objetivo: Construir una cadena con los datos de la conexión
    '          a la BD.
    '
    '----------------------------------------------------------------
    Private Function GetConnection() As String

        Dim sbConn As New StringBuilder

        ' The file is read only while sServer is empty, so after LeeMaster the DB stays master. An
        ' empty Server element makes every call read the file again.
        If sServer = "" Then
            Lee()
        End If

        sbConn.Append("Server=" & sServer & ";")
        sbConn.Append("DataBase=" & sDB & ";")
        sbConn.Append("User ID=" & sUser & ";")
        sbConn.Append("Password=" & sPwd & ";")
        ' Connect Timeout is in seconds.
        sbConn.Append("Connect Timeout=50;")

        GetConnection = sbConn.ToString

    End Function

    '----------------------------------------------------------------
    'Objetivo: Guardar las variables de la conexión en el archivo
    '          de configuración conn.xml
    '
    '----------------------------------------------------------------

    Public Sub Guarda()

        Try

            ' XmlConn and XmlDocumento must already be loaded by Lee or LeeMaster; otherwise
            ' XmlConn is Nothing.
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

        Dim sep() As Char = "" & vbCrLf

        Try

            ' A Nothing encoding writes UTF-8, and an existing file at sPathXML is overwritten.
            Dim xmlW As New XmlTextWriter(sPathXML, Nothing)
            With xmlW

                .Indentation = 4
                .IndentChar = " "
                .Formatting = Formatting.Indented

                .WriteStartDocument()                                               'Comienzo del documento

                ' These element names must match the XPath used by Lee and Guarda.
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
            Throw New Exception("Aviso al crear el archivo de configuracion del Patrón. " & ex.Message)
        End Try

    End Sub

    Public Sub CargaConfServer()
        ' parametros de la conexion al servidor
        Dim doc As New XmlDocument()
        ' A relative path resolves against the current directory, not the executable's folder as
        ' conn.xml does.
        doc.Load("Servers.Config")
        Dim root As XmlNode = doc.DocumentElement
        ' parametros de la conexion al server de datos
        Dim nodoServerBELDETORSync As XmlNode = root.SelectSingleNode("descendant::Server[Name='BELDETORSync']")

        sServerBELDETORSync = nodoServerBELDETORSync.SelectSingleNode("Address").InnerText

    End Sub

    Private Sub btnConfigurar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfigurar.Click
        '-- 1.Consumir WS para obtener la informacion de usuario y unidad
        '-- 2.Escribir informacion en el archivo conn.XML
        '-- 3.Ejecutar programa restauración de BD

        Dim proxySync As New ProxySync(sServerBELDETORSync)
        '-- Iniciando proceso de configuracion con WebService
        Dim ds As DataSet
        Dim ConfInic As ConfigInicialId
        ConfInic = New ConfigInicialId
        ConfInic.ConfigIU = txtUsuario.Text
        ConfInic.ConfigP = txtPassword.Text
        ds = proxySync.ConfiguracionInicial(ConfInic)

        ' A result with no tables is taken as rejected credentials.
        If ds.Tables.Count = 0 Then
            MsgBox("Incidencia al configurar la BD: Usuario y/o Password Inválido")
        Else
            Dim dv As DataView
            ' Requires a table named unidad; without it Tables returns Nothing.
            dv = ds.Tables("unidad").DefaultView

            If dv.Count = 0 Then
                MsgBox("Incidencia al configurar la BD: No se encontraron datos de la unidad")
            Else
                Dim cmd As New BELDETOR.Command.DBConfig.DBConfConfigurarBdCmd(ds)
                listException = cmd.Execute()

                If listException.Count > 0 Then
                    ' Fatal errors are reported as bad credentials and all others as missing unit
                    ' data, whatever the actual messages are.
                    If ErrorHandler.HasFatalErrors(listException) Then
                        listException.OrderBySeverity()
                        MsgBox("Incidencia al configurar la BD: Usuario y/o Password Inválido")
                    Else
                        MsgBox("Incidencia al configurar la BD: No se encontraron datos de la unidad")
                    End If
                Else
                    ' la configuracion se realizó satisfactoriamente
                    MsgBox("La configuración fue exitosa", MsgBoxStyle.Information, "Configuración Base Datos")
                    ' The form closes only on success, so the user can retry after any failure.
                    Me.Close()
                End If

            End If

        End If

    End Sub

#End Region

End Class
