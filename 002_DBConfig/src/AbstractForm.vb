' Base form that reports exception lists through one shared error dialog. RedirectToErrorForm logs
' every exception, then shows the first with the error image; RedirectToValidationForm shows all
' messages with the info image and logs nothing. Both set the dialog's image flags and text before
' each ShowDialog.
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Framework.Attributes
Imports BELDETOR.Framework.Logger
Public Class AbstractForm
    Inherits System.Windows.Forms.Form

    Private paginaError As New frmError
    Protected listException As New ExceptionList
    Private exceptionForm As New AbstractException

    Public Sub RedirectToErrorForm(ByVal Titulo As String, ByVal Accion As String,
              ByVal listException As BELDETOR.Framework.Exceptions.ExceptionList)
        ' Only the first exception sets severity and dialog text, so the list must hold at least
        ' one entry.
        exceptionForm = listException.Exceptions(0)
        WriteListaExceptions(Titulo, Accion, listException)
        ' A severity outside these five cases is logged but shows no dialog.
        Select Case exceptionForm.Severity
            Case ExceptionSeverity.INFO, ExceptionSeverity.DEBUG,
                 ExceptionSeverity.WARNING, ExceptionSeverity.ERROR,
                 ExceptionSeverity.FATAL
                paginaError.ImagenErrorVisible = True
                paginaError.ImagenInfoVisible = False
                paginaError.TituloErrorText = Titulo
                paginaError.ErrorText = exceptionForm.ToString()
                paginaError.ShowDialog()
        End Select
    End Sub

    Private Sub WriteListaExceptions(ByVal Titulo As String, ByVal Accion As String,
                ByVal listException As BELDETOR.Framework.Exceptions.ExceptionList)
        ' Each exception's ToString gets its own line, so one log entry holds the whole list.
        Dim [error] As String = ""
        For Each excep As AbstractException In listException
            [error] = [error] & excep.ToString & Environment.NewLine
        Next
        BELDETOR.Framework.Logger.CommonLogger.EscribeLog(Titulo & " " & Accion & " " & [error])
    End Sub

    Public Sub RedirectToValidationForm(ByVal Titulo As String, ByVal Accion As String,
    ByVal exceptionList As BELDETOR.Framework.Exceptions.ExceptionList)
        Dim sErrors As String = String.Empty
        ' Uses Message rather than ToString, so users see only the text.
        For Each exceptionForm As AbstractException In exceptionList
            sErrors += exceptionForm.Message & " " & Environment.NewLine
        Next
        paginaError.ImagenErrorVisible = False
        paginaError.ImagenInfoVisible = True
        paginaError.TituloErrorText = Titulo
        paginaError.ErrorText = sErrors
        paginaError.ShowDialog()
    End Sub

End Class
