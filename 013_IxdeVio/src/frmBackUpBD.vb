' Runs one of three database file jobs for a SQL Server instance on a worker thread, picked by
' iAccion when the form loads: restore, back up, or shrink the log. Each job stops the instance's
' service and waits until it has stopped. It then reads the instance's SQLPath from the registry,
' keeps its Data folder in sVariableEntorno, and copies bdsiag.mdf and bdsiag.ldf between that
' folder and the root of C:. Every job ends by posting Close to the form's thread and clearing the
' SqlClient connection pools.
Imports BELDETOR.Command
Imports BELDETOR.Framework

Imports Microsoft.Win32
Imports System.ServiceProcess
Imports System.IO
Imports System.Threading
Imports System.Data.SqlClient
Imports System.Windows.Forms

''' <summary>
''' Callers set iAccion before the form is shown, because Load reads it once to choose the job.
''' </summary>
Public Class frmBackUpBD
    Inherits AbstractForm

    ''' <summary>
    ''' Data folder of the instance: a SQLPath of "D:\Sql" becomes "D:\Sql\Data". Each job rewrites
    ''' it before using it.
    ''' </summary>
    Dim sVariableEntorno As String
    ''' <summary>
    ''' 1 restores, 2 backs up, 3 shrinks the log. Any other value starts no thread, and the form
    ''' stays open.
    ''' </summary>
    Public iAccion As Integer
#Region "Resturar"
    ''' <summary>
    ''' Copies the pair at C:\ back into the Data folder and replaces the files the instance uses.
    ''' </summary>
    Private Sub RestaurarBaseDatos()
        Dim sOpcion As ServiceController
        Dim sRegistro As String
        Dim rClave As RegistryKey
        'SQL Path

        sOpcion = New ServiceController("MSSQL$BELDETOR")

        ' The files can be deleted or copied only once the service has stopped. WaitForStatus
        ' blocks this worker until then, and the sleep adds a configured pause.
        sOpcion.Stop()
        sOpcion.WaitForStatus(System.ServiceProcess.ServiceControllerStatus.Stopped)
        System.Threading.Thread.Sleep(Util.Constants.giSleepThread)

        sRegistro = "Software\\Microsoft\\Microsoft SQL Server\\BELDETOR\\Setup"
        ' Opened read-only. It is Nothing when the instance has no Setup key, which leads to the
        ' Else message.
        rClave = Registry.LocalMachine.OpenSubKey(sRegistro, False)


        If rClave IsNot Nothing Then
            sVariableEntorno = rClave.GetValue("SQLPath", 0)
            sVariableEntorno &= "\Data"
            rClave.Close()
            Try
                ' Both copies must exist before anything is deleted, so a missing half leaves the
                ' current files in place.
                If File.Exists(Path.GetFullPath("C:\bdsiag.ldf")) AndAlso File.Exists(Path.GetFullPath("C:\bdsiag.mdf")) Then
                    ' File.Copy without the overwrite flag throws when the target exists, so each
                    ' target is removed first.
                    If File.Exists(sVariableEntorno & "\bdsiag.ldf") Then
                        File.Delete(sVariableEntorno & "\bdsiag.ldf")
                    End If

                    If File.Exists(sVariableEntorno & "\bdsiag.mdf") Then
                        File.Delete(sVariableEntorno & "\bdsiag.mdf")
                    End If

                    File.Copy("C:\bdsiag.ldf", sVariableEntorno & "\bdsiag.ldf")
                    File.Copy("C:\bdsiag.mdf", sVariableEntorno & "\bdsiag.mdf")
                Else
                    MsgBox("No se pudo realizar el BackUp de la Base de Datos.", vbInformation, "BackUp de la Base de Datos del BELDETOR")
                End If
            Catch ex As Exception
                ' A file that cannot be deleted or copied ends the job with its message, and the
                ' service is started again.
                MsgBox("No se pudo realizar el BackUp de la Base de Datos.", vbInformation, "BackUp de la Base de Datos del BELDETOR")
                sOpcion.Start()
            End Try

        Else
            MsgBox("No se pudo realizar el BackUp de la Base de Datos.", vbInformation, "BackUp de la Base de Datos del BELDETOR")
        End If

        ' BeginInvoke returns at once, so the pools are cleared on every path, failure branches
        ' included.
        Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
        ' Drops pooled connections opened before the service stopped. After a restore the service
        ' is started again only when a file operation failed.
        SqlConnection.ClearAllPools()
    End Sub
#End Region

#Region "BackUp"
    ''' <summary>
    ''' Copies the live files from the Data folder to C:\, replacing any earlier copies there.
    ''' </summary>
    Private Sub RespaldarBaseDatos()
        
        Dim sOpcion As ServiceController
        Dim sRegistro As String
        Dim rClave As RegistryKey
        'SQL Path

        sOpcion = New ServiceController("MSSQL$BELDETOR")

        sOpcion.Stop()
        sOpcion.WaitForStatus(System.ServiceProcess.ServiceControllerStatus.Stopped)
        System.Threading.Thread.Sleep(Util.Constants.giSleepThread)

        sRegistro = "Software\\Microsoft\\Microsoft SQL Server\\BELDETOR\\Setup"
        rClave = Registry.LocalMachine.OpenSubKey(sRegistro, False)


        If rClave IsNot Nothing Then
            sVariableEntorno = rClave.GetValue("SQLPath", 0)
            sVariableEntorno &= "\Data"
            rClave.Close()
            ' The copies' full path, as File.Copy resolves it: with MONO_IOMAP, File.Exists and
            ' File.Delete look a drive-letter path up elsewhere.
            Try
                If File.Exists(Path.GetFullPath("C:\bdsiag.ldf")) Then
                    File.Delete(Path.GetFullPath("C:\bdsiag.ldf"))
                End If

                If File.Exists(Path.GetFullPath("C:\bdsiag.mdf")) Then
                    File.Delete(Path.GetFullPath("C:\bdsiag.mdf"))
                End If

                ' The log is copied before the data file. If the second copy fails, C:\ holds only
                ' the new log and the earlier mdf copy is gone.
                File.Copy(sVariableEntorno & "\bdsiag.ldf", "C:\bdsiag.ldf")
                File.Copy(sVariableEntorno & "\bdsiag.mdf", "C:\bdsiag.mdf")
            Catch ex As Exception
                ' A file that cannot be deleted or copied ends the job with its message, and the
                ' service is started again.
                MsgBox("No se pudo realizar el BackUp de la Base de Datos.", vbInformation, "BackUp de la Base de Datos del BELDETOR")
                sOpcion.Start()
            End Try

        Else
            MsgBox("No se pudo realizar el BackUp de la Base de Datos.", vbInformation, "BackUp de la Base de Datos del BELDETOR")
        End If

        Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
        SqlConnection.ClearAllPools()
    End Sub
#End Region

#Region "Reducir LDF"
    ''' <summary>
    ''' Saves both files to C:\, deletes the live log, restarts the service, then hands the Data
    ''' folder to RegenerarLdfCmd. Afterwards it removes any bdsiag_log.LDF left in the folder.
    ''' </summary>
    Private Sub ReducirBaseDatos()
        
        Dim sOpcion As ServiceController
        Dim sRegistro As String
        Dim rClave As RegistryKey

        sOpcion = New ServiceController("MSSQL$BELDETOR")

        sOpcion.Stop()
        sOpcion.WaitForStatus(System.ServiceProcess.ServiceControllerStatus.Stopped)
        System.Threading.Thread.Sleep(Util.Constants.giSleepThread)

        sRegistro = "Software\\Microsoft\\Microsoft SQL Server\\BELDETOR\\Setup"
        rClave = Registry.LocalMachine.OpenSubKey(sRegistro, False)


        If rClave IsNot Nothing Then
            sVariableEntorno = rClave.GetValue("SQLPath", 0)
            sVariableEntorno &= "\Data"
            rClave.Close()

            Try
                If File.Exists(Path.GetFullPath("C:\bdsiag.ldf")) Then
                    File.Delete(Path.GetFullPath("C:\bdsiag.ldf"))
                End If

                If File.Exists(Path.GetFullPath("C:\bdsiag.mdf")) Then
                    File.Delete(Path.GetFullPath("C:\bdsiag.mdf"))
                End If

                ' Each copy runs only if its source exists, so a missing file is skipped instead
                ' of raising an error.
                If File.Exists(sVariableEntorno & "\bdsiag.ldf") Then
                    File.Copy(sVariableEntorno & "\bdsiag.ldf", "C:\bdsiag.ldf")
                End If

                If File.Exists(sVariableEntorno & "\bdsiag.mdf") Then
                    File.Copy(sVariableEntorno & "\bdsiag.mdf", "C:\bdsiag.mdf")
                End If

                ' The live log is deleted only after the copy step above. An exception there jumps
                ' to Catch, and the log stays.
                If File.Exists(sVariableEntorno & "\bdsiag.ldf") Then
                    File.Delete(sVariableEntorno & "\bdsiag.ldf")
                End If
            
                ' Or evaluates both Status reads. A service still in StopPending is also started.
                If sOpcion.Status.Equals(ServiceControllerStatus.Stopped) Or sOpcion.Status.Equals(ServiceControllerStatus.StopPending) Then
                     sOpcion.Start()
                    ' Paso 3, Comparando para ver si ya arranco
                    sOpcion.WaitForStatus(ServiceControllerStatus.Running)
                    ' Pooled connections from before the stop are dropped before the command runs
                    ' against the restarted instance.
                    SqlConnection.ClearAllPools()
                    System.Threading.Thread.Sleep(Util.Constants.giSleepThread)
                End If

                Dim command As New MyApplication.RegenerarLdfCmd(sVariableEntorno)
                command.PerformOperation()

                ' The file name differs from the bdsiag.ldf handled above. It is deleted only if
                ' the command left one behind.
                If File.Exists(sVariableEntorno & "\bdsiag_log.LDF") Then
                    File.Delete(sVariableEntorno & "\bdsiag_log.LDF")
                End If
            Catch ex As Exception
                ' A file that cannot be deleted or copied ends the job with its message, and the
                ' service is started again.
                MsgBox("No se pudo realizar la reducción del LDF de la Base de Datos.", vbInformation, "BackUp de la Base de Datos del BELDETOR")
                ' Unlike the other jobs, it starts the service only if it is stopped, so a failure
                ' after the restart does not start it twice.
                If sOpcion.Status.Equals(ServiceControllerStatus.Stopped) Then sOpcion.Start()
            End Try

            

        Else
            MsgBox("No se pudo realizar la reducción del LDF de la Base de Datos.", vbInformation, "BackUp de la Base de Datos del BELDETOR")
        End If

        Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
        SqlConnection.ClearAllPools()
    End Sub
#End Region

#Region "Form"
    ''' <summary>
    ''' The worker is a foreground thread, so the process stays alive until the job finishes, even
    ''' if the form has already closed.
    ''' </summary>
    Private Sub frmBackUpBD_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim threadAccion As Thread
        ' Turned off for the whole program; the worker threads close this form through BeginInvoke.
        Control.CheckForIllegalCrossThreadCalls = False
        Select Case iAccion
            Case 1 'En caso que sea 1, significa que va a restaurar
                threadAccion = New Thread(AddressOf RestaurarBaseDatos)
                threadAccion.Start()
            Case 2 ' 2 Significa que va a generar el BackUp
                threadAccion = New Thread(AddressOf RespaldarBaseDatos)
                threadAccion.Start()
            Case 3
                threadAccion = New Thread(AddressOf ReducirBaseDatos)
                threadAccion.Start()
        End Select
    End Sub
#End Region

End Class
