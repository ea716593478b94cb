''' <summary>
''' Shows a modal CURP search dialog owned by this form, then empties the gbAsegurados group box and
''' calls a loader that only checks whether txtCurp holds text.
''' </summary>
Public Class frmDirectorio
   Inherits AbstractForm

   Private Sub btnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscar.Click
      Dim frm As New frmBuscaNinoCurp
      frm.Owner = Me
      frm.ShowDialog()
      gbAsegurados.Controls.Clear()
      CargarDirectorio()
   End Sub

   Private Sub CargarDirectorio()
      If (txtCurp.Text.Length > 0) Then
      End If
   End Sub
End Class
