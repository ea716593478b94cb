Imports System.Globalization
Imports System.IO

''' <summary>
''' The sync service's schedule, one row in ConfigBeldetorSyncWindowsService.xml in the service folder
''' BeldetorSyncSrvW at the root of the system drive (the SystemDrive setting): NumIntentos, HoraInicio
''' and HoraFin ("HH:mm"), UltimaSync ("dd/MM/yyyy|HH:mm"). All values are read as text.
''' </summary>
Public Class DatasetConfigWindowsSrv
    Private Const NombreArchivo As String = "ConfigBeldetorSyncWindowsService.xml"

    Public ReadOnly Property NumIntentosDefault As Integer
        Get
            Return 4
        End Get
    End Property

    Public ReadOnly Property HoraInicioDefault As String
        Get
            Return "08:00"
        End Get
    End Property

    Public ReadOnly Property HoraFinDefault As String
        Get
            Return "18:00"
        End Get
    End Property

    Private ReadOnly Property RutaArchivo As String
        Get
            Return Environment.GetEnvironmentVariable("SystemDrive") & "\BeldetorSyncSrvW\" & NombreArchivo
        End Get
    End Property

    ''' <summary>
    ''' Throws FileNotFoundException when the file does not exist.
    ''' </summary>
    Public Function ObtenValoresDataset() As DataSet
        If Not File.Exists(RutaArchivo) Then
            Throw New FileNotFoundException("No existe el archivo de configuración " & NombreArchivo, RutaArchivo)
        End If
        Dim ds As New DataSet
        Using archivo As FileStream = File.OpenRead(RutaArchivo)
            ds.ReadXml(archivo)
        End Using
        Return ds
    End Function

    ''' <summary>
    ''' The default values in a new dataset; nothing is written.
    ''' </summary>
    Public Function CreaDatasetDefault() As DataSet
        Dim ds As New DataSet("ConfigBeldetorSyncWindowsService")
        Dim dt As DataTable = ds.Tables.Add("Configuracion")
        dt.Columns.Add("NumIntentos")
        dt.Columns.Add("HoraInicio")
        dt.Columns.Add("HoraFin")
        dt.Columns.Add("UltimaSync")
        dt.Rows.Add(NumIntentosDefault.ToString, HoraInicioDefault, HoraFinDefault, "")
        ds.AcceptChanges()
        Return ds
    End Function

    Public Sub GuardaDataset(ByVal ds As DataSet)
        Using archivo As FileStream = File.Create(RutaArchivo)
            ds.WriteXml(archivo)
        End Using
    End Sub

    ''' <summary>
    ''' Records now as the last sync, keeping the other values (the defaults when there is no file yet).
    ''' </summary>
    Public Sub GuardaUltimaSync()
        Dim ds As DataSet
        Try
            ds = ObtenValoresDataset()
        Catch ex As FileNotFoundException
            ds = CreaDatasetDefault()
        End Try
        ds.Tables(0).Rows(0)("UltimaSync") = Now.ToString("dd/MM/yyyy|HH:mm", CultureInfo.InvariantCulture)
        ds.AcceptChanges()
        GuardaDataset(ds)
    End Sub

    ''' <summary>
    ''' The stored last sync as its date and its time; empty when there is none.
    ''' </summary>
    Public Function TraeUltimaSync() As ArrayList
        Dim valores As New ArrayList
        If Not File.Exists(RutaArchivo) Then Return valores
        Dim ultimaSync As String = ObtenValoresDataset().Tables(0).Rows(0)("UltimaSync").ToString
        If ultimaSync.Trim = "" Then Return valores
        For Each parte As String In ultimaSync.Split("|"c)
            valores.Add(parte.Trim)
        Next
        Return valores
    End Function
End Class
