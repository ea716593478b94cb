' Stand-in for the Windows service manager as reached through System.ServiceProcess.ServiceController
' (whose members throw NotImplementedException under Mono), for the VB parts; the same convention as
' ServiceController.cs beside it. Compiled into a part's own build, it takes the place of the framework
' class there. Each service is a file in <temp>/ServiceManager named after the service: its first line
' holds the status (Running, Stopped, Paused ...); a second line, when present, names the service's
' program, which Start runs under mono-service (lock file <temp>/ServiceManager/<name>.lock) and
' Stop, Pause and Continue signal (TERM, USR1, USR2). A service without a file does not exist.
Imports System.Collections.Generic
Imports System.Diagnostics
Imports System.IO
Imports System.Threading

Namespace Global.System.ServiceProcess

    Public Class ServiceController
        Implements IDisposable

        Public Shared ReadOnly Carpeta As String = Path.Combine(Path.GetTempPath(), "ServiceManager")

        Public Sub New()
        End Sub

        Public Sub New(ByVal name As String)
            ServiceName = name
        End Sub

        Public Property ServiceName As String

        Public Shared Function GetServices() As ServiceController()
            If Not Directory.Exists(Carpeta) Then Return New ServiceController() {}
            Dim lista As New List(Of ServiceController)
            For Each archivo As String In Directory.GetFiles(Carpeta)
                If Not archivo.EndsWith(".lock") Then lista.Add(New ServiceController(Path.GetFileName(archivo)))
            Next
            Return lista.ToArray()
        End Function

        Private ReadOnly Property Archivo As String
            Get
                Return Path.Combine(Carpeta, ServiceName)
            End Get
        End Property

        Private Function Lineas() As String()
            If Not File.Exists(Archivo) Then Throw New InvalidOperationException("Service " & ServiceName & " was not found on computer '.'.")
            Return File.ReadAllLines(Archivo)
        End Function

        Public ReadOnly Property Status As ServiceControllerStatus
            Get
                Return CType([Enum].Parse(GetType(ServiceControllerStatus), Lineas()(0).Trim()), ServiceControllerStatus)
            End Get
        End Property

        Private Sub Cambia(ByVal estado As ServiceControllerStatus)
            Dim l As String() = Lineas()
            l(0) = estado.ToString()
            File.WriteAllLines(Archivo, l)
        End Sub

        ''' <summary>The program under mono-service, when the service names one.</summary>
        Private Function Programa() As String
            Dim l As String() = Lineas()
            Return If(l.Length > 1 AndAlso l(1).Trim() <> "", l(1).Trim(), Nothing)
        End Function

        Private Sub Senal(ByVal senal As String)
            Dim bloqueo As String = Archivo & ".lock"
            If Programa() Is Nothing OrElse Not File.Exists(bloqueo) Then Exit Sub
            Using p As Process = Process.Start(New ProcessStartInfo("kill", "-" & senal & " " & File.ReadAllText(bloqueo).Trim()) With {.UseShellExecute = False})
                p.WaitForExit()
            End Using
        End Sub

        Public Sub Start()
            If Status <> ServiceControllerStatus.Stopped Then Throw New InvalidOperationException("Cannot start service " & ServiceName & " on computer '.'.")
            If Programa() IsNot Nothing Then
                Dim info As New ProcessStartInfo("mono-service", "-l:""" & Archivo & ".lock"" -d:""" & Path.GetDirectoryName(Programa()) & """ -n:" & ServiceName & " """ & Programa() & """")
                info.UseShellExecute = False
                Process.Start(info).Dispose()
            End If
            Cambia(ServiceControllerStatus.Running)
        End Sub

        Public Sub [Stop]()
            If Status = ServiceControllerStatus.Stopped Then Throw New InvalidOperationException("Cannot stop " & ServiceName & " service on computer '.'.")
            Senal("TERM")
            Cambia(ServiceControllerStatus.Stopped)
        End Sub

        Public Sub Pause()
            If Status <> ServiceControllerStatus.Running Then Throw New InvalidOperationException("Cannot pause " & ServiceName & " service on computer '.'.")
            Senal("USR1")
            Cambia(ServiceControllerStatus.Paused)
        End Sub

        Public Sub [Continue]()
            If Status <> ServiceControllerStatus.Paused Then Throw New InvalidOperationException("Cannot resume " & ServiceName & " service on computer '.'.")
            Senal("USR2")
            Cambia(ServiceControllerStatus.Running)
        End Sub

        Public Sub WaitForStatus(ByVal desiredStatus As ServiceControllerStatus)
            WaitForStatus(desiredStatus, TimeSpan.MaxValue)
        End Sub

        Public Sub WaitForStatus(ByVal desiredStatus As ServiceControllerStatus, ByVal timeout As TimeSpan)
            Dim limite As DateTime = If(timeout = TimeSpan.MaxValue, DateTime.MaxValue, DateTime.Now + timeout)
            Do While Status <> desiredStatus
                If DateTime.Now > limite Then Throw New System.ServiceProcess.TimeoutException("Time out has expired and the operation has not been completed.")
                Thread.Sleep(100)
            Loop
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
