' Sends the local director's account data to the central service, then deletes the client's local
' users. PerformOperation points the shared EnvioInformacion proxy at the server and reads one
' record through DatosDirectoraDao. It stages that record alone in DatosCrearCuenta and keeps the
' first result the server returns in resultUnidadDto, which ObtenerDatosDirectora exposes after
' the run. Any exception is recorded in ExceptionList with message, inner message and stack trace
' rather than thrown.
Option Strict On
Option Explicit On
Option Infer On

Imports BELDETOR.Framework
Imports BELDETOR.Command
Imports BELDETOR.Dao
Imports BELDETOR.Dto
Imports BELDETOR.DAAB
Imports System.Windows.Forms
Imports IxdeVio.Web.Service.Proxy
Imports IxdeVio.Web.Service.Proxy.Sincronizacion
Imports BELDETOR.Dto.BDSIAGSync

Public Class DataSyncCorreoUsuarioCentralCmd
    Inherits AbstractCmd

    Private strServer As String
    Private prgBarSync As ProgressBar
    Private lblMsgAvance As Label
    Private dto As ConteoTablasDto
    ''' <summary>
    ''' Stays Nothing when no director data exists, when the server returns an empty list, or when
    ''' the run fails before assignment.
    ''' </summary>
    Public resultUnidadDto As CrearCuentaDtoSync

    Public Delegate Sub Mensaje(ByVal mensaje As String)
    Public Event MandaMensaje As Mensaje

    Public Sub New(ByVal AddressServBELDETORSync As String, ByVal barra As ProgressBar, ByVal dto As ConteoTablasDto)
        strServer = AddressServBELDETORSync
        prgBarSync = barra
        Me.dto = dto
        Me.bIsEncrypted = True
    End Sub

    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function

    Protected Overrides Function GetName() As String
        Return "DataSyncCorreoUsuarioCentralCmd"
    End Function

    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function

    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function

    Protected Overrides Function PerformOperation() As Boolean
        Dim result As Boolean = True

        Dim proxySync As EnvioInformacion = EnvioInformacion.Instancia

        proxySync.PrgBarSync = prgBarSync
        proxySync.UrlServer = strServer

        Try
            Dim oDatosDirectoraDao As New DatosDirectoraDao(sqlConnection, sqlTransaction)
            ' Cleared so the upload carries only the record read below.
            EnvioInformacion.Instancia.DatosCrearCuenta.Clear()

            Dim crearCuentaDtoSync As CrearCuentaDtoSync
            crearCuentaDtoSync = oDatosDirectoraDao.GET_DATOS_DIRECTORASYNC()

            If Not crearCuentaDtoSync Is Nothing Then
                EnvioInformacion.Instancia.DatosCrearCuenta.Add(crearCuentaDtoSync)
                Dim lisNino As List(Of CrearCuentaDtoSync) = proxySync.EnvioUsurioCuenta()
                resultUnidadDto = lisNino.FirstOrDefault
            End If

            ' Runs whether or not director data was found. It is skipped if anything above throws,
            ' because control jumps straight to the catch.
            oDatosDirectoraDao.ELIMINAR_USUARIOS_CLIENTE()

        Catch exGenerico As Exception
            Dim errorStr As String

            If exGenerico.InnerException Is Nothing Then
                errorStr = "Mensage: " & exGenerico.Message & System.Environment.NewLine
            Else
                errorStr = "Mensage: " & exGenerico.Message &
                                " | " & exGenerico.InnerException.Message & System.Environment.NewLine
            End If
            errorStr += "StackTrace: " & exGenerico.StackTrace
            MyBase.ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(errorStr))
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Meaningful only after the command has run; before that, or when nothing came back, it
    ''' returns Nothing.
    ''' </summary>
    Public Function ObtenerDatosDirectora() As CrearCuentaDtoSync
        Return resultUnidadDto
    End Function

End Class
