' Gives derived forms two ways to report an ExceptionList through one shared frmError dialog.
' RedirectToErrorForm logs every exception in the list and then shows the first one with the error
' image, but only for some severities. RedirectToValidationForm logs nothing and shows every
' message with the info image.
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Framework.Logger

Public Class AbstractForm

    ''' <summary>
    ''' Created once per form and reused by both methods, so each call overwrites the previous
    ''' title, text and image flags before ShowDialog.
    ''' </summary>
    Private paginaError As New frmError()
    Protected listException As New ExceptionList()
    Private exceptionForm As New AbstractException()

    Public Sub RedirectToErrorForm(ByVal Titulo As String, ByVal Accion As String, ByVal listException As ExceptionList)

        ' The list needs at least one exception, because only this first entry decides the
        ' severity and the text shown.
        exceptionForm = listException.Exceptions(0)
        WriteListaExceptions(Titulo, Accion, listException)

        Select Case exceptionForm.Severity

            ' Severities outside these five are still logged above but show no dialog.
            Case ExceptionSeverity.Level7, ExceptionSeverity.Level6, _
                    ExceptionSeverity.Level5, ExceptionSeverity.Level4, _
                    ExceptionSeverity.Level0

                paginaError.ImagenErrorVisible = True
                paginaError.ImagenInfoVisible = False
                paginaError.TituloErrorText = Titulo
                paginaError.ErrorText = exceptionForm.ToString()
                paginaError.ShowDialog()

        End Select

    End Sub

    Private Sub WriteListaExceptions(ByVal Titulo As String, ByVal Accion As String, ByVal listException As ExceptionList)

        Dim Exceptions As String = ""
        For Each ex As AbstractException In listException
            Exceptions = Exceptions + ex.ToString + Environment.NewLine()
        Next

        CommonLogger.EscribeLog(Titulo + " " + Accion + " " + Exceptions)

    End Sub

    Public Sub RedirectToValidationForm(ByVal Titulo As String, ByVal Accion As String, ByVal exceptionList As ExceptionList)

        Dim ErrorString As String = String.Empty

        For Each abstractException As AbstractException In exceptionList
            ErrorString += abstractException.Message + " " + Environment.NewLine()
        Next

        paginaError.ImagenErrorVisible = False
        paginaError.ImagenInfoVisible = True
        paginaError.TituloErrorText = Titulo
        paginaError.ErrorText = ErrorString
        paginaError.ShowDialog()

    End Sub
End Class
