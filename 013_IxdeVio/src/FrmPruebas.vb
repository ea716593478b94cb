' Test form that divides two text box values on a button click and sends any resulting exception
' to the error form as a fatal error.
Imports BELDETOR.Framework.Exceptions

Public Class FrmPruebas
    Inherits AbstractForm
    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            ' Non-numeric text fails in CDbl, and a zero divisor yields Infinity in Double, which
            ' CInt rejects with an overflow; both reach the Catch.
            Dim x As Integer = CInt(CDbl(TextValidator1.Text) / CDbl(TextValidator2.Text))
        Catch ex As Exception
            Dim excList As New ExceptionList
            Dim error_ As New FatalException(ex.Message, "0")
            excList.Add(error_)
            RedirectToErrorForm("Página de Prueba", "- Error generado : ", excList)
        End Try
    End Sub
End Class
