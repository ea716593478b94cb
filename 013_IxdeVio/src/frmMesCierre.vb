''' <summary>
''' A month-selection dialog that shows a read-only notice loaded from gsAppPath; callers set
''' gsAppPath before showing it, and read mes and year only after an OK result.
''' </summary>
Public Class frmMesCierre
    Public mes As Integer
    Public year As Integer
    Public gsAppPath As String = ""

    Private Sub frmMesCierre_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' The file name is appended directly to gsAppPath, so the path must end with a
            ' separator.
            rtbConsideraciones.LoadFile(gsAppPath & "AvisosDeConsideracion.rtf", RichTextBoxStreamType.RichText)
            rtbConsideraciones.ReadOnly = True
        Catch ex As Exception
            Me.lblError.Visible = True
            ' The error message is appended to the label's existing text.
            Me.lblError.Text = Me.lblError.Text & ex.Message
        End Try

    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        DialogResult = Windows.Forms.DialogResult.OK
        ' mes and year are only set on accept, so after Cancel they keep their earlier values.
        mes = Me.dtMes.Value.Month
        year = Me.dtMes.Value.Year
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
