' Lets the user pick a child from a grid filtered by sala and MesIngreso, plus the surnames, name
' and CURP typed into text boxes, then copies the chosen CURP and full name into the owner form's
' txtCurp and txtNombre controls. One shared DTO holds every filter, and each text handler updates
' one field and reruns CargarNino, which runs the search command and either rebinds the grid or
' shows the error or validation form. sala and MesIngreso must be set before the form loads,
' because each search copies them into the DTO. Option Compare Text makes the string comparisons
' below case-insensitive.
Option Compare Text

Imports BELDETOR.Dto.Expediente
Imports BELDETOR.Dto
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Command.ControlPoblacion
Imports System.Windows.Forms

Public Class frmBuscaNino
    Inherits AbstractForm

    Public sala As String
    Public MesIngreso As String
    ''' <summary>
    ''' Filters build up here across handlers, so typing in a second box narrows the search already
    ''' set by the first.
    ''' </summary>
    Private ninoExtendedDto As NinoExtendedDto = New NinoExtendedDto()

#Region "Private Methods"
    Private Sub CargarNino(ByVal dto As NinoExtendedDto)
        Dim ninoExtendedDtoList As List(Of NinoExtendedDto) = New List(Of NinoExtendedDto)()
        Dim cmd As CtrlPobBuscarNinoSalaCmd

        dto.sCveNumeroSala = sala
        dto.sMesIngreso = MesIngreso

        cmd = New CtrlPobBuscarNinoSalaCmd(dto)
        dc = cmd.Execute()

        ' When Execute returns any entries, the grid keeps its previous rows; fatal entries go to
        ' the error form, sorted by severity, and the rest go to the validation form.
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) = True Then
                dc.OrderBySeverity()

                RedirectToErrorForm("Buscar Niño", "- Cargar Niño :", dc)
            Else
                RedirectToValidationForm("Buscar Niño", "- Cargar Niño :", dc)
            End If
        Else
            ninoExtendedDtoList = cmd.GetResultNino()
            ' Column 0 must hold the CURP and column 1 the full name, because btnAceptar_Click
            ' reads the selection by these indexes.
            dgvNinos.Columns(0).DataPropertyName = "sCURPNino"
            dgvNinos.Columns(1).DataPropertyName = "sNombreCompleto"
            dgvNinos.DataSource = ninoExtendedDtoList
            dgvNinos.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Every reachable control whose name matches, ignoring case, receives the value, not just the
    ''' first one found.
    ''' </summary>
    Private Sub Asigna(ByRef col As Control.ControlCollection, ByVal ctrlName As String, ByVal ctrlValue As String)
        Dim c As New Control
        ' The code only descends into controls with more than one child, or into TabPages. A
        ' control nested under a single-child container is not reached. An empty col assigns
        ' nothing.
        If col.Count = 0 Then Exit Sub
        If col.Count > 1 Or col.Item(0).Controls.Count > 1 Then
            For Each c In col
                If c.Name = ctrlName Then
                    c.Text = ctrlValue
                End If
                If c.Controls.Count > 1 Or c.GetType.FullName = "System.Windows.Forms.TabPage" Then
                    Asigna(c.Controls, ctrlName, ctrlValue)
                End If
            Next
        Else
            c = col.Item(0)
            If c.Name = ctrlName Then
                c.Text = ctrlValue
            End If
        End If
    End Sub

#End Region

#Region "Control Events"

    Private Sub frmBuscaNino_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ninoExtendedDto.StartNullDto()

        CargarNino(ninoExtendedDto)
    End Sub

    Private Sub txtApellidoPaterno_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtApellidoPaterno.TextChanged
        ' Because of Option Compare Text, changing only the letter case (for example "ga" to "GA")
        ' does not rerun the search. An empty box also equals a Nothing field, so clearing a
        ' filter that is already empty does nothing. Each other keystroke runs a new search, so
        ' typing "Ga" searches twice.
        If txtApellidoPaterno.Text.ToLower <> ninoExtendedDto.sApellidoPaterno Then
            ' An empty box is stored as Nothing rather than an empty string, so the DTO field
            ' returns to Nothing.
            ninoExtendedDto.sApellidoPaterno = IIf(txtApellidoPaterno.Text = "", Nothing, txtApellidoPaterno.Text)
            CargarNino(ninoExtendedDto)
        End If
    End Sub

    Private Sub txtApellidoMaterno_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtApellidoMaterno.TextChanged
        If txtApellidoMaterno.Text.ToLower <> ninoExtendedDto.sApellidoMaterno Then
            ninoExtendedDto.sApellidoMaterno = IIf(txtApellidoMaterno.Text = "", Nothing, txtApellidoMaterno.Text)
            CargarNino(ninoExtendedDto)
        End If
    End Sub

    Private Sub txtNombre_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        If txtNombre.Text.ToLower <> ninoExtendedDto.sNombre Then
            ninoExtendedDto.sNombre = IIf(txtNombre.Text = "", Nothing, txtNombre.Text)
            CargarNino(ninoExtendedDto)
        End If
    End Sub

    Private Sub txtCurp_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCurp.TextChanged
        If txtCurp.Text.ToLower <> ninoExtendedDto.sCURPNino Then
            ninoExtendedDto.sCURPNino = IIf(txtCurp.Text = "", Nothing, txtCurp.Text)
            CargarNino(ninoExtendedDto)
        End If
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        'Si existe algun niño dado de alta con esos criterios
        If dgvNinos.Rows.Count > 0 Then
            Dim curp As String
            Dim nombreNino As String
            Dim nomEntidad As New Control
            Dim btnBuscar As New Control
            Dim tbcPadre As New Control
            Dim tbcAsentPadron As New Control

            Dim vacio As Boolean = False

            ' The owner form must be set here, since its controls receive the selection; the form
            ' closes whether or not anything was copied.
            If Not dgvNinos.CurrentRow Is Nothing Then
                If dgvNinos.CurrentRow.Index >= 0 Then
                    curp = dgvNinos.Item(0, dgvNinos.CurrentRow.Index).Value
                    nombreNino = dgvNinos.Item(1, dgvNinos.CurrentRow.Index).Value
                Else
                    curp = ""
                    nombreNino = ""
                End If
                Asigna(Owner.Controls(), "txtCurp", curp)
                Asigna(Owner.Controls(), "txtNombre", nombreNino)
            End If
        End If
        Me.Close()
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

    Private Sub dgvNinos_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvNinos.DoubleClick
        ' A double-click follows the same path as Aceptar, including closing the form.
        btnAceptar_Click(dgvNinos, e)
    End Sub

#End Region

End Class
