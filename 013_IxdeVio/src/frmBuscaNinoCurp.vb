' Lets the user pick a child from a grid of search results and copies the chosen child's CURP and
' full name back into the form that opened it. On load, and again after every filter text box
' edit, the same shared filter DTO is passed to a search command; its result list becomes a
' DataTable bound to the grid. The search mode depends on the owner form's name, so the form must
' be shown with an owner set. Option Compare Text makes every string equality test below
' case-insensitive.
Option Compare Text

Imports BELDETOR.Framework
Imports System.Windows.Forms.Control
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Command
Imports BELDETOR.Command.Expediente
Imports BELDETOR.Dto.Expediente
Imports BELDETOR.Dto.Inscripcion

Public Class frmBuscaNinoCurp
    Inherits AbstractForm

    ''' <summary>
    ''' Shared search filter; the text boxes update its fields and every search reads from it.
    ''' </summary>
    Private ninoExtendedDto As New BELDETOR.Dto.Expediente.NinoExtendedDto
    ''' <summary>
    ''' Read only when the owner is frmCapturaEvaluacionAtrasadas, so the caller must set it and
    ''' anio before showing the form.
    ''' </summary>
    Public mes As Int32
    Public anio As Int32

    Private Sub frmBuscaNinoCurp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starts from a null filter, so the first search runs with no name or CURP criteria.
        ninoExtendedDto.StartNullDto()
        CargarNino(Me.ninoExtendedDto)
    End Sub

    Private Sub CargarNino(ByVal dto As BELDETOR.Dto.Expediente.NinoExtendedDto)
        Dim lstNinoExt As New List(Of NinoExtendedInscripcionDto)

        ' Chooses the search mode from the owner's name. For example, an owner named frmVacunacion
        ' gives iOpcion 2, and any unlisted owner falls back to 1.
        If Me.Owner.Name = "frmEmisionCredencial" Or Me.Owner.Name = "frmFmtoInscripcion" _
            Or Me.Owner.Name = "frmPesoTalla" Or Me.Owner.Name = "frmVacunacion" Then

            dto.iOpcion = 2
        ElseIf Me.Owner.Name = "frmBajaRegistro" Or Me.Owner.Name = "frmReporteEvaluacion" Then
            dto.iOpcion = 3
        ElseIf Me.Owner.Name = "frmCapturaEvaluacion" Then
            dto.iOpcion = 4
        ElseIf Me.Owner.Name = "frmCapturaEvaluacionAtrasadas" Then
            dto.iOpcion = 5
            dto.iMes = Me.mes
            dto.iAnio = Me.anio
        ElseIf Me.Owner.Name = "frmFormulasLacteas" Then
            dto.iOpcion = 6
        Else
            dto.iOpcion = 1
        End If

        Dim cmd As New ExpBuscarNinoCurpEstatusCmd(dto)
        Me.dc = cmd.Execute()
        ' A non-empty message collection means the search failed or was rejected. Fatal errors go
        ' to the error form after sorting by severity, other messages go to the validation form,
        ' and the grid keeps its previous contents.
        If Me.dc.Count > 0 Then
            If (ErrorHandler.HasFatalErrors(Me.dc)) Then
                Me.dc.OrderBySeverity()
                Me.RedirectToErrorForm("Búsqueda de Niños por CURP", "- Cargar Niño :", Me.dc)
            Else
                Me.RedirectToValidationForm("Búsqueda de Niños por CURP", "- Cargar Niño :", Me.dc)
            End If
        Else
            lstNinoExt = cmd.GetResultNino()
            Dim dt As New DataTable
            dt = ListToTable(Of NinoExtendedInscripcionDto).ListToDatatable(lstNinoExt)

            ' The grid columns are bound by position: column 1 holds the CURP and columns 2 to 4
            ' hold the two surnames and the name, which btnAceptar_Click reads by these indexes.
            Me.dgvBuscaNinoCurp.Columns(0).DataPropertyName = "sTipoTutor"
            Me.dgvBuscaNinoCurp.Columns(1).DataPropertyName = "sCurpNino"
            Me.dgvBuscaNinoCurp.Columns(2).DataPropertyName = "sApellidoPaterno"
            Me.dgvBuscaNinoCurp.Columns(3).DataPropertyName = "sApellidoMaterno"
            Me.dgvBuscaNinoCurp.Columns(4).DataPropertyName = "sNombre"
            Me.dgvBuscaNinoCurp.DataSource = dt

            Me.dgvBuscaNinoCurp.Refresh()
        End If

    End Sub

    Private Sub txtApellidoPaterno_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtApellidoPaterno.TextChanged
        ' The comparison is case-insensitive, so changing only the letter case does not trigger a
        ' new search. When the box is cleared, the field is set to Nothing, and afterwards an
        ' empty box compares equal to it, so no repeat search runs.
        If Me.txtApellidoPaterno.Text.ToLower() <> Me.ninoExtendedDto.sApellidoPaterno Then
            Me.ninoExtendedDto.sApellidoPaterno = CStr(IIf(Me.txtApellidoPaterno.Text = "", Nothing, Me.txtApellidoPaterno.Text))
            Me.CargarNino(Me.ninoExtendedDto)
        End If
    End Sub

    Private Sub txtApellidoMaterno_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtApellidoMaterno.TextChanged
        If Me.txtApellidoMaterno.Text.ToLower() <> Me.ninoExtendedDto.sApellidoMaterno Then
            Me.ninoExtendedDto.sApellidoMaterno = CStr(IIf(Me.txtApellidoMaterno.Text = "", Nothing, Me.txtApellidoMaterno.Text))
            Me.CargarNino(Me.ninoExtendedDto)
        End If
    End Sub

    Private Sub txtNombre_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        If Me.txtNombre.Text.ToLower() <> Me.ninoExtendedDto.sNombre Then
            Me.ninoExtendedDto.sNombre = CStr(IIf(Me.txtNombre.Text = "", Nothing, Me.txtNombre.Text))
            Me.CargarNino(Me.ninoExtendedDto)
        End If
    End Sub

    Private Sub txtCurp_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCurp.TextChanged
        ' Any change other than letter case stores the CURP filter, with an empty box stored as
        ' Nothing, and searches again.
        If Me.txtCurp.Text.ToUpper().ToLower() <> Me.ninoExtendedDto.sCURPNino Then
            Me.ninoExtendedDto.sCURPNino = CStr(IIf(Me.txtCurp.Text = "", Nothing, Me.txtCurp.Text))
            Me.CargarNino(Me.ninoExtendedDto)
        End If
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Try

            ' With an empty grid nothing is copied and the form simply closes.
            If dgvBuscaNinoCurp.Rows.Count > 0 Then
                Dim myFrmMenu As New frmBuscaNinoCurp
                Dim myControl As New Control
                Dim myControlDet As New Control
                Dim sCurpNino As String
                Dim sNombrecompleto As String
                Dim bBreakSearch As Boolean = False

                If dgvBuscaNinoCurp.CurrentRow.Index >= 0 Then
                    sCurpNino = CStr(dgvBuscaNinoCurp(1, dgvBuscaNinoCurp.CurrentRow.Index).Value)
                    ' Trims each name part and joins them with single spaces, e.g. " LOPEZ",
                    ' "PEREZ " and "ANA" become "LOPEZ PEREZ ANA".
                    sNombrecompleto = Trim(CStr(dgvBuscaNinoCurp(2, dgvBuscaNinoCurp.CurrentRow.Index).Value)) + " " + Trim(CStr(dgvBuscaNinoCurp(3, dgvBuscaNinoCurp.CurrentRow.Index).Value)) + " " + Trim(CStr(dgvBuscaNinoCurp(4, dgvBuscaNinoCurp.CurrentRow.Index).Value))
                Else
                    sCurpNino = ""
                    sNombrecompleto = ""
                End If

                ' Searches the owner's controls up to three levels deep, matching by name. A
                ' container is only entered when it has more than one child, so a control nested
                ' inside a single-child container is never reached.
                For Each myControl In Me.Owner.Controls
                    If myControl.Controls.Count > 1 Then
                        For Each myControlDet In myControl.Controls
                            ' When this inner control is entered, its own name is not checked;
                            ' only its children's names are.
                            If myControlDet.Controls.Count > 1 Then
                                For Each CtrlBusqueda As Control In myControlDet.Controls
                                    If CtrlBusqueda.Name = "lblNombreNino" Then
                                        CtrlBusqueda.Text = sNombrecompleto
                                    End If
                                    If CtrlBusqueda.Name = "txtCurp" Then
                                        CtrlBusqueda.Text = sCurpNino
                                    End If
                                    ' txtCurpBk receives the same CURP as txtCurp.
                                    If CtrlBusqueda.Name = "txtCurpBk" Then
                                        CtrlBusqueda.Text = sCurpNino
                                    End If
                                Next
                            Else
                                If myControlDet.Name = "lblNombreNino" Then
                                    myControlDet.Text = sNombrecompleto
                                End If
                                If myControlDet.Name = "txtCurp" Then
                                    myControlDet.Text = sCurpNino
                                End If
                                If myControlDet.Name = "txtCurpBk" Then
                                    myControlDet.Text = sCurpNino
                                End If
                            End If
                        Next
                        If bBreakSearch = True Then
                            Exit For
                        End If
                    End If

                    ' Top-level controls are matched by name as well, whether or not their
                    ' children were searched.
                    If myControl.Name = "lblNombreNino" Then
                        myControl.Text = sNombrecompleto
                    End If
                    If myControl.Name = "txtCurp" Then
                        myControl.Text = sCurpNino
                    End If
                    If myControl.Name = "txtCurpBk" Then
                        myControl.Text = sCurpNino
                    End If
                Next
            End If
            ' The form closes both after a copy and when the grid is empty.
            Me.Close()

        Catch ex As Exception
            ' Wraps any failure in a new exception carrying the full original text with a
            ' "btnAceptar :" prefix and rethrows it to the caller.
            Throw New Exception("btnAceptar :" + ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A double-click on a row acts the same as pressing Aceptar for the current row.
    ''' </summary>
    Private Sub dgvBuscaNinoCurp_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvBuscaNinoCurp.DoubleClick
        btnAceptar_Click(sender, e)
    End Sub
End Class
