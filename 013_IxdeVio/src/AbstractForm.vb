Public Class AbstractForm
    ''' <summary>
    ''' One frmError instance is shared by both redirect methods; each call overwrites its image
    ''' flags and texts before ShowDialog.
    ''' </summary>
    Dim paginaError As frmError = New frmError()
    Protected dc As BELDETOR.Framework.Exceptions.ExceptionList = New BELDETOR.Framework.Exceptions.ExceptionList()
    ''' <summary>
    ''' Holds the first exception of the last list passed to RedirectToErrorForm, and is overwritten
    ''' on each call.
    ''' </summary>
    Dim exceptionForm As BELDETOR.Framework.Exceptions.AbstractException = New BELDETOR.Framework.Exceptions.AbstractException()
    ' Result lists of the commands the forms run (errores, listErrores, ListErrors in the forms).
    Protected errores As BELDETOR.Framework.Exceptions.ExceptionList
    Protected listErrores As BELDETOR.Framework.Exceptions.ExceptionList
    Protected ListErrors As BELDETOR.Framework.Exceptions.ExceptionList


    Public Sub RedirectToErrorForm(ByVal Titulo As String, ByVal Accion As String, ByVal listException As BELDETOR.Framework.Exceptions.ExceptionList)

        ' Reads the first exception's severity, so the list must hold at least one item. Every
        ' exception is logged, but the dialog opens only for Alert, Error, Fatal, Critical or
        ' Security; any other severity is only logged.
        exceptionForm = listException.Exceptions(0)

        ' Se agrega Logs en la pantalla de Error
        WriteListaExceptions(Titulo, Accion, listException)

        Select Case exceptionForm.Severity
            Case BELDETOR.Framework.Exceptions.ExceptionSeverity.Alert, BELDETOR.Framework.Exceptions.ExceptionSeverity.Error, BELDETOR.Framework.Exceptions.ExceptionSeverity.Fatal, BELDETOR.Framework.Exceptions.ExceptionSeverity.Critical, BELDETOR.Framework.Exceptions.ExceptionSeverity.Security
                paginaError.ImagenErrorVisible = True
                paginaError.ImagenInfoVisible = False
                paginaError.TituloErrorText = Titulo
                ' Only the first exception's full ToString is shown, even when the list holds
                ' several.
                paginaError.ErrorText = exceptionForm.ToString()
                paginaError.ShowDialog()
        End Select


    End Sub

    '
    '   Agrego datos al log
    '
    Private Sub WriteListaExceptions(ByVal Titulo As String, ByVal Accion As String, ByVal listException As BELDETOR.Framework.Exceptions.ExceptionList)
        Dim exception As BELDETOR.Framework.Exceptions.AbstractException
        Dim listString As String = ""
        For Each exception In listException
            ' Uses ToString, one line per exception, so the log gets more detail than the dialog's
            ' Message text.
            listString = listString & exception.ToString() & Environment.NewLine
        Next
        ' Writes a single log entry: title, action, then the joined exceptions.
        BELDETOR.Framework.Logger.CommonLogger.EscribeLog(Titulo & " " & Accion & " " & listString)
    End Sub


    ''' <summary>
    ''' Nothing is logged here. An empty list still opens the dialog, with empty text.
    ''' </summary>
    Public Sub RedirectToValidationForm(ByVal Titulo As String, ByVal Accion As String, ByVal exceptionList As BELDETOR.Framework.Exceptions.ExceptionList)

        Dim errorText As String = String.Empty

        For Each exception As BELDETOR.Framework.Exceptions.AbstractException In exceptionList
            errorText = errorText & exception.Message & " " & Environment.NewLine
        Next
        ' The image flags are the reverse of the error path: info image shown, error image hidden.
        paginaError.ImagenErrorVisible = False
        paginaError.ImagenInfoVisible = True
        paginaError.TituloErrorText = Titulo
        paginaError.ErrorText = errorText
        paginaError.ShowDialog()

    End Sub
End Class
