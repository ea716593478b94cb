''' <summary>
''' The guide the exam form's link opens: the four kinds of disability the exam records (the
''' check boxes of grbTipoDiscapacidad), to pick the right one.
''' </summary>
Public Class GuiaClasificacionDiscapacidad
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtGuia As System.Windows.Forms.TextBox
    Friend WithEvents btnCerrar As System.Windows.Forms.Button

    Public Sub New()
        ' The box is multiline and read-only with a vertical scroll bar, so the guide can be
        ' scrolled but not changed.
        txtGuia = New System.Windows.Forms.TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical,
            .Location = New Point(8, 8), .Size = New Size(460, 220), .Name = "txtGuia"}
        ' Four entries, each separated by a blank line (two vbCrLf).
        txtGuia.Text = "Física o motriz: limitación para moverse, caminar o usar brazos y manos." & vbCrLf & vbCrLf &
                       "Sensorial: limitación para ver, oír o hablar." & vbCrLf & vbCrLf &
                       "Intelectual: limitación para aprender, comprender o comunicarse." & vbCrLf & vbCrLf &
                       "Mental o psicosocial: limitación en la conducta o en la relación con los demás."
        ' The "&" makes C the access key, so Alt+C closes the guide.
        btnCerrar = New System.Windows.Forms.Button With {.Text = "&Cerrar", .Location = New Point(393, 236), .Size = New Size(75, 25), .Name = "btnCerrar"}
        Controls.Add(txtGuia)
        Controls.Add(btnCerrar)
        ' The size follows the controls. Width: 8 + 460 + 8 = 476. Height: button top 236 + 25 =
        ' 261, plus a 7 margin gives 268.
        ClientSize = New Size(476, 268)
        Text = "Guía de clasificación de la discapacidad"
        Name = "GuiaClasificacionDiscapacidad"
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Close()
    End Sub

End Class
