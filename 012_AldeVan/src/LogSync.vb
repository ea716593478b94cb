Imports System
Imports System.IO
Imports System.Text

Public Class LogSync
    ''' <summary>
    ''' Public and writable, so callers can redirect the logs. By default it points to a
    ''' BELDETORLogSync folder under the user's local application data.
    ''' </summary>
    Public rutaCarpeta As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\BELDETORLogSync"

    ''' <summary>
    ''' Despite the name this is a file path, with one file per day named by NombreArchivo(True).
    ''' For example, day 5 of month 3 gives "0503", then the year, then "_LogSync.txt".
    ''' </summary>
    Public ReadOnly Property PathCarpetaLogs As String
        Get
            Return rutaCarpeta & "\" & NombreArchivo(True) & "_LogSync.txt"
        End Get
    End Property

    ''' <summary>
    ''' Appends one line per call and creates the folder first. Line breaks in mensaje become spaces
    ''' so an entry never spans lines. Failures are rethrown carrying only the original message
    ''' text.
    ''' </summary>
    Public Sub EscribeLogSync(ByVal mensaje As String)
        VerificaCarpeta()
        Dim objNewFile As StreamWriter = Nothing
        Try
            objNewFile = New StreamWriter(PathCarpetaLogs, True, Encoding.UTF8)
            objNewFile.WriteLine("-->>" & "Entrada: " & DateTime.Now.ToShortTimeString() & "<<--.  " & mensaje.Replace(vbLf, " ").Replace(vbCr, " "))
        Catch Exc As Exception
            Throw New Exception("No fué posible escribir en archivo Log:  " & Exc.Message)
        Finally
            If objNewFile IsNot Nothing Then objNewFile.Close()
        End Try
    End Sub
    Public Sub VerificaCarpeta()
        If Not Directory.Exists(rutaCarpeta) Then
            Try
                Directory.CreateDirectory(rutaCarpeta)
            Catch Exc As Exception
                Throw New Exception("No fué posible crear la carpeta de Logs" & Exc.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Builds ddMM followed by the unpadded year, for today when hoy is True or for yesterday
    ''' otherwise, and reads Now separately for each part.
    ''' </summary>
    Public Shared Function NombreArchivo(ByVal hoy As Boolean) As String
        Dim DiaMes, Mes, Fecha As String
        Dim FechaDia As DateTime
        If hoy = True Then
            FechaDia = Now
            DiaMes = Format(FechaDia.Day, "00")
            FechaDia = Now
            Mes = Format(FechaDia.Month, "00")
            FechaDia = Now
            Fecha = DiaMes & Mes & FechaDia.Year

        Else
            FechaDia = Now
            FechaDia = FechaDia.AddDays(-1)
            DiaMes = Format(FechaDia.Day, "00")
            FechaDia = Now
            FechaDia = FechaDia.AddDays(-1)
            Mes = Format(FechaDia.Month, "00")
            FechaDia = Now
            FechaDia = FechaDia.AddDays(-1)
            Fecha = DiaMes & Mes & FechaDia.Year.ToString()
        End If
        Return Fecha
    End Function
End Class
