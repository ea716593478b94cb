' Hosts a child form inside whichever tab page is selected, and removes the
' tpIntercambiarTiemposAlimentacion page when the scheme key is "M" or "G". Each page change
' builds a new child form, disposes the form the page held before, embeds the new one without
' borders and sets the window width for that page.
Option Compare Text

Imports BELDETOR.Framework.Util

Public Class frmAdminMinDesarrolladas

    Private Sub frmAdminMinDesarrolladas_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

        If (Constants.gsCveEsquema = "M" Or Constants.gsCveEsquema = "G") Then
            Me.tcAdminMinDesarrolladas.TabPages.Remove(Me.tpIntercambiarTiemposAlimentacion)
            ' Under Mono the page that takes the removed selected page's place stays hidden.
            Me.tcAdminMinDesarrolladas.SelectedTab.Show()
        End If

        ' Calls the handler directly so that the page selected at load gets its form and width.
        tcAdminMinDesarrolladas_SelectedIndexChanged(sender, e)
    End Sub

    Private Sub tcAdminMinDesarrolladas_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tcAdminMinDesarrolladas.SelectedIndexChanged
        ' Pages are matched by Name, and Option Compare Text makes the match ignore case. Any
        ' other name adds no form and leaves the width unchanged.
        Select Case tcAdminMinDesarrolladas.SelectedTab.Name
            Case "tpIntercambiarTiemposAlimentacion"
                ShowForm(New frmIntercambiarTA(), tpIntercambiarTiemposAlimentacion)
                Me.Width = 1190
            Case "tpAsignarFrutasAguaPlatillo"
                ShowForm(New frmSeleccionFrutas(), tpAsignarFrutasAguaPlatillo)
                Me.Width = 1000
            Case "tpSustituirIngredientes"
                ShowForm(New frmSustitucionIngredientes(), tpSustituirIngredientes)
                Me.Width = 835
        End Select
    End Sub

    Private Sub btnSalir_Click(sender As Object, e As EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

    Private Sub ShowForm(ByVal form As Form, ByVal tabPageActivo As TabPage)

        If (tabPageActivo.Controls.Count > 0) Then
            ' The cast holds because ShowForm only ever adds forms to a page. Clear detaches the
            ' old form before Dispose, so the page never holds a disposed control.
            Dim formAnterior As Form = CType(tabPageActivo.Controls(0), Form)
            tabPageActivo.Controls.Clear()

            formAnterior.Dispose()
        End If

        If Not form Is Nothing Then
            ' Once it is no longer top-level, the borderless form set to Fill acts like a child
            ' control that fills the page.
            form.TopLevel = False
            form.FormBorderStyle = FormBorderStyle.None
            form.Dock = DockStyle.Fill
            'Se agrega el Formulario que se mostrará dentro del contenedor
            tabPageActivo.Controls.Add(form)
            'Mostramos el formulario
            form.Show()
        End If

    End Sub
End Class
