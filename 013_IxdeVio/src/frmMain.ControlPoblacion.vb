''' <summary>
''' The menu items of Control de Población that open its forms: attendance by hand or bar code,
''' by emergency (the child chosen without its credential) and in block, the projection of one and of three rooms, absence justifications and the
''' entries and exits.
''' </summary>
Partial Public Class frmMain

    ''' <summary>
    ''' Each click opens a new non-modal child form, given the logged-in user's full name before it
    ''' is shown.
    ''' </summary>
    Private Sub opcCtrlPobAsistenciaManual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcCtrlPobAsistenciaManual.Click
        Dim frmToLoad As New frmAsistenciaManual
        frmToLoad.snombrePersona = BELDETOR.Framework.Util.Constants.NombreCompleto
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    ''' <summary>
    ''' The same attendance form as the manual entry, with bEmergencia and its caption set before
    ''' Show, so the form has them when it loads.
    ''' </summary>
    Private Sub opcCtrlPobAsistenciaEmergencia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcCtrlPobAsistenciaEmergencia.Click
        Dim frmToLoad As New frmAsistenciaManual
        frmToLoad.snombrePersona = BELDETOR.Framework.Util.Constants.NombreCompleto
        frmToLoad.bEmergencia = True
        frmToLoad.Text = "Registro por Emergencia"
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    ''' <summary>
    ''' Block attendance takes no data from this window.
    ''' </summary>
    Private Sub opcCtrlPobAsistenciaBloque_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcCtrlPobAsistenciaBloque.Click
        Dim frmToLoad As New frmAsistenciaBloque
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    ''' <summary>
    ''' The one-room projection; the three-room projection is a separate form below.
    ''' </summary>
    Private Sub opcCtrlPobProyeccionUnaSala_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcCtrlPobProyeccionUnaSala.Click
        Dim frmToLoad As New frmConsultaSala
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    Private Sub opcCtrlPobProyeccionTresSalas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcCtrlPobProyeccionTresSalas.Click
        Dim frmToLoad As New frmConsultaTresSalas
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    ''' <summary>
    ''' Absence justifications open with nothing passed in.
    ''' </summary>
    Private Sub opcCtrlPobRegistroJustificaciones_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcCtrlPobRegistroJustificaciones.Click
        Dim frmToLoad As New frmJustificacion
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    ''' <summary>
    ''' Entries and exits are only consulted here; nothing is set on the form.
    ''' </summary>
    Private Sub opcCtrlPobConsultaEntradasSalidas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcCtrlPobConsultaEntradasSalidas.Click
        Dim frmToLoad As New frmEntraSal
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

End Class
