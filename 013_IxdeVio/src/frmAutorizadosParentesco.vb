Option Compare Text

Imports BELDETOR.Dto
Imports BELDETOR.Command.Expediente
Imports BELDETOR.Framework.Exceptions

''' <summary>
''' Links an authorised person to a child with a relationship (Agregar), or changes the
''' relationship of one already linked (Modificar: the caller sets sCveAutorizado and the button's
''' text). The caller sets sCURPMenor, sParentesco (a father/mother code another person already
''' holds) and sParentescoNinoSeleccionado (the tutor's relationship) before showing it.
''' </summary>
Public Class frmAutorizadosParentesco

    Public sCURPMenor As String
    Public sParentesco As String
    Public sParentescoNinoSeleccionado As String
    Public sCveAutorizado As String

    Private Sub frmAutorizadosParentesco_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CargarAutorizados()
        CargarParentescos()
        If Not String.IsNullOrEmpty(sCveAutorizado) Then
            cbAutorizados.SelectedValue = sCveAutorizado
        End If
    End Sub

    Private Sub CargarAutorizados()
        Dim cmd As New ExpCargaPersonaAutorizadaComboCmd()
        dc = cmd.Execute()
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Personas Autorizadas", "- Cargar Personas Autorizadas :", dc)
            Else
                RedirectToValidationForm("Personas Autorizadas", "- Cargar Personas Autorizadas :", dc)
            End If
        Else
            cbAutorizados.ValueMember = "sCvePersonaAutorizada"
            cbAutorizados.DisplayMember = "sNombre"
            cbAutorizados.DataSource = cmd.GetResult()
        End If
    End Sub

    ''' <summary>
    ''' Father and mother ("01", "02") are held by one person only: the tutor's relationship and the
    ''' one another authorised person already holds are left out of the list.
    ''' </summary>
    Private Sub CargarParentescos()
        Dim cmd As New ExpCargaParentescoCmd()
        dc = cmd.Execute()
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Personas Autorizadas", "- Cargar Parentesco :", dc)
            Else
                RedirectToValidationForm("Personas Autorizadas", "- Cargar Parentesco :", dc)
            End If
        Else
            Dim lista As List(Of ParentescoDto) = cmd.GetResult().Where(Function(p) Not ((p.sCveParentesco = "01" OrElse p.sCveParentesco = "02") AndAlso (p.sCveParentesco = sParentesco OrElse p.sCveParentesco = sParentescoNinoSeleccionado))).ToList()
            cbParentesco.ValueMember = "sCveParentesco"
            cbParentesco.DisplayMember = "sDescripcion"
            cbParentesco.DataSource = lista
        End If
    End Sub

    Private Sub btnAgregar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAgregar.Click
        If cbAutorizados.SelectedValue Is Nothing Then
            MsgBox("Seleccione la persona autorizada.", MsgBoxStyle.Exclamation, "Personas Autorizadas")
            Return
        End If
        If cbParentesco.SelectedValue Is Nothing Then
            MsgBox("Seleccione el parentesco.", MsgBoxStyle.Exclamation, "Personas Autorizadas")
            Return
        End If

        Dim ninoResponsable As New NinoResponsableDto(sCURPMenor, cbAutorizados.SelectedValue, cbParentesco.SelectedValue)
        Dim cmd As BELDETOR.Command.AbstractCmd
        If String.IsNullOrEmpty(sCveAutorizado) Then
            ' A new link comes with the person's credential (type 2), still to be issued.
            Dim credencial As New CredencialDto
            credencial.sCURPNino = sCURPMenor
            credencial.iCveTipoPersona = 2
            credencial.iCveEstatus = 0
            credencial.bPuedeImprimirse = False
            Dim credencialResponsable As New CredencialResponsableDto
            credencialResponsable.sCURPNino = sCURPMenor
            credencialResponsable.sCvePersonaAutorizada = cbAutorizados.SelectedValue
            cmd = New ExpAgregarAutorizadoParentescoCmd(ninoResponsable, credencial, credencialResponsable)
        Else
            cmd = New ExpActualizarAutorizadoParentescoCmd(ninoResponsable)
        End If

        dc = cmd.Execute()
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Personas Autorizadas", "- " & btnAgregar.Text & " :", dc)
            Else
                RedirectToValidationForm("Personas Autorizadas", "- " & btnAgregar.Text & " :", dc)
            End If
        Else
            Me.Close()
        End If
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

End Class
