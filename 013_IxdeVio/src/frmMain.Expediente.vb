''' <summary>
''' The menu items of Expediente: the enrolled children's record (frmAcciones on status 3), a new
''' authorised person, the credentials, the CURP and NSS corrections, the month's vaccines, weight
''' and height control, a child's vaccination card and its weight and height (Consulta de Controles)
''' and the tutors' list.
''' </summary>
Partial Public Class frmMain

    ''' <summary>
    ''' The actions form is given status "3" and the user's name before Show; its caption is set
    ''' here, so the same form can serve other menu items with other statuses.
    ''' </summary>
    Private Sub opcExpRegistro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcExpRegistro.Click
        Dim frmToLoad As New frmAcciones
        frmToLoad.setEstado("3")
        frmToLoad.setNomPersona(BELDETOR.Framework.Util.Constants.NombreCompleto)
        frmToLoad.MdiParent = Me
        frmToLoad.Text = "Registro de Expediente"
        frmToLoad.Show()
    End Sub

    Private Sub opcExpPersonasAutorizadas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcExpPersonasAutorizadas.Click
        Dim frmToLoad As New frmDetalleAutorizado
        frmToLoad.MdiParent = Me
        ' This form is opened through its own MostrarModal instead of Show, with MdiParent set
        ' first.
        frmToLoad.MostrarModal()
    End Sub

    ''' <summary>
    ''' Credential issue receives the user's full name, as the record form does.
    ''' </summary>
    Private Sub opcExpCredenciales_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcExpCredenciales.Click
        Dim frmToLoad As New frmEmisionCredencial
        frmToLoad.setNomPersona(BELDETOR.Framework.Util.Constants.NombreCompleto)
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    ''' <summary>
    ''' CURP and NSS corrections are separate forms, each opened with nothing passed.
    ''' </summary>
    Private Sub opcExpModificarCURP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcExpModificarCURP.Click
        Dim frmToLoad As New frmCambiaCURP
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    Private Sub opcExpModificarNSS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcExpModificarNSS.Click
        Dim frmToLoad As New frmCambiaNSS
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    ''' <summary>
    ''' This item opens the month's vaccination control; the vaccination card of a single child
    ''' opens from the next item, in a different form.
    ''' </summary>
    Private Sub opcExpCtrlInmunizaciones_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcExpCtrlInmunizaciones.Click
        Dim frmToLoad As New frmControlVacunaMes
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    Private Sub opcExpConsultaVacunas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcExpConsultaVacunas.Click
        Dim frmToLoad As New frmVacunacion
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    ''' <summary>
    ''' This item opens the weight and height control report; a child's weight and height are
    ''' consulted in a separate form in the next item.
    ''' </summary>
    Private Sub opcExpCtrlPesoYTalla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcExpCtrlPesoYTalla.Click
        Dim frmToLoad As New frmReportePesoTalla
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    Private Sub opcExpConsultaPesoYTalla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcExpConsultaPesoYTalla.Click
        Dim frmToLoad As New frmPesoTalla
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    ''' <summary>
    ''' The tutors' list form holds the report functions that fill the Word template with one row
    ''' per tutor.
    ''' </summary>
    Private Sub opcExpListaAsegurados_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcExpListaAsegurados.Click
        Dim frmToLoad As New frmListaAsegurado
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

End Class
