' Shows a grid of persons found through a search command and lets the user copy one into the form
' that owns this dialog. The person DTO holds the filter. Load clears it and runs the first
' search, and each filter text box updates one field and searches again. Accepting, or
' double-clicking the grid, reads the current row by column index. It writes each value into the
' control of a given name on the owner form, looking through nested containers. Option Compare
' Text makes every string comparison below case-insensitive.
Option Compare Text
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dto
Public Class frmBuscaPersona
    Inherits IxdeVio.AbstractForm

#Region " Variables "
    ''' <summary>
    ''' The filter is shared by all four text boxes, so each search uses every field that has been
    ''' set so far, not just the one last edited.
    ''' </summary>
    Private dtoPersona As New PersonaDto

#End Region

    Private Sub frmBuscaFolioPendientes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dtoPersona.StartNullDto()
        CargarPersona(dtoPersona)
    End Sub

    ''' <summary>
    ''' Any entry returned by Execute counts as failure. Fatal entries go to the error form, sorted
    ''' by severity, and others go to the validation form. In either case the grid keeps its
    ''' previous rows.
    ''' </summary>
    Private Sub CargarPersona(ByVal dto As PersonaDto)
        Dim cmdBuscar As New BELDETOR.Command.AccesoComun.AccesoComunBuscarPersonaCmd(dto)
        Dim lstPersonas As New List(Of PersonaDto)
        dc = cmdBuscar.Execute()
        If dc.Count > 0 Then
            If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) = True Then
                dc.OrderBySeverity()
                Me.RedirectToErrorForm("Buscar Persona", "- Cargar Persona :", dc)
            Else
                Me.RedirectToValidationForm("Buscar Persona", "- Cargar Persona :", dc)
            End If
        Else
            lstPersonas = cmdBuscar.GetResult()

            ' Columns are bound by index to DTO property names, and btnAceptar_Click reads cells
            ' by the same indexes 0 to 5, so both must change together.
            dgvPersonas.Columns(0).DataPropertyName = "sOIDPersona"
            dgvPersonas.Columns(1).DataPropertyName = "sNombre"
            dgvPersonas.Columns(2).DataPropertyName = "sAp_pat"
            dgvPersonas.Columns(3).DataPropertyName = "sAp_mat"
            dgvPersonas.Columns(4).DataPropertyName = "sEMail"
            dgvPersonas.Columns(5).DataPropertyName = "dfechaAlta"
            dgvPersonas.DataSource = lstPersonas

            dgvPersonas.Refresh()
        End If

    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

    Private Sub dgvPersonas_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvPersonas.DoubleClick
        ' A double-click reuses the accept logic, with the grid as sender.
        btnAceptar_Click(dgvPersonas, e)
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Try
            Dim strOIDPersona, strNombre, strAp_pat, strAp_mat, strEmail, dtFechaAlta As String
            ' Preset because the no-row branch below does not assign it.
            dtFechaAlta = ""
            ' With no current row, every field is sent as an empty string, which clears the
            ' matching owner controls.
            If dgvPersonas.CurrentRow IsNot Nothing AndAlso dgvPersonas.CurrentRow.Index >= 0 Then
                strOIDPersona = dgvPersonas.Item(0, dgvPersonas.CurrentRow.Index).Value
                strNombre = dgvPersonas.Item(1, dgvPersonas.CurrentRow.Index).Value
                strAp_pat = dgvPersonas.Item(2, dgvPersonas.CurrentRow.Index).Value
                strAp_mat = dgvPersonas.Item(3, dgvPersonas.CurrentRow.Index).Value
                strEmail = dgvPersonas.Item(4, dgvPersonas.CurrentRow.Index).Value
                dtFechaAlta = dgvPersonas.Item(5, dgvPersonas.CurrentRow.Index).Value
            Else
                strOIDPersona = ""
                strNombre = ""
                strAp_pat = ""
                strAp_mat = ""
                strEmail = ""
            End If

            ' If Owner is Nothing, reading Owner.Controls throws, and the Catch reports it through
            ' the error form instead of closing.
            Asigna(Owner.Controls, "txtOIDPersona", strOIDPersona)
            Asigna(Owner.Controls, "txtNombrePersona", strNombre)
            Asigna(Owner.Controls, "txtAPaternoPersona", strAp_pat)
            Asigna(Owner.Controls, "txtAMaternoPersona", strAp_mat)
            Asigna(Owner.Controls, "txtEmailPersona", strEmail)
            Asigna(Owner.Controls, "dtFechaAltaPersona", dtFechaAlta)
            Me.Close()
        Catch ex As Exception
            Dim excepList As New ExceptionList
            ' The message is wrapped in an ExceptionList so it reaches the same error form used
            ' for command errors.
            Dim procExp As New ProcessException(ex.Message(), 6)
            excepList.Add(procExp)
            Me.RedirectToErrorForm("Buscar Persona", "- Asigna Persona :", excepList)
        End Try
    End Sub

    ''' <summary>
    ''' Sets Text on every control whose name matches, at any depth, so duplicate names all receive
    ''' the value. Example: a GroupBox holding txtNombrePersona has children, so the loop recurses
    ''' into it and sets the box there. An empty collection runs the loop zero times.
    ''' </summary>
    Private Sub Asigna(ByRef col As System.Windows.Forms.Control.ControlCollection, ByVal ctrlName As String, ByVal ctrlValue As String)
        Dim c1 As New Control
        If col.Count <> 1 OrElse col.Item(0).Controls.Count > 0 Then
            For Each c1 In col
                If c1.Name = ctrlName Then
                    c1.Text = ctrlValue
                End If
                ' Every container with children is searched, tab pages included, so a field
                ' inside a single-child panel is also reached.
                If c1.Controls.Count > 0 Or c1.GetType().FullName = "System.Windows.Forms.TabPage" Then
                    Asigna(c1.Controls, ctrlName, ctrlValue)
                End If
            Next
        Else
            ' Only a collection holding exactly one childless control reaches here.
            c1 = col.Item(0)
            If c1.Name = ctrlName Then
                c1.Text = ctrlValue
            End If
        End If
    End Sub

    Private Sub txtApellidoPaterno_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtApellidoPaterno.TextChanged
        ' The comparison ignores case, so changing only the case of the text does not search
        ' again. An empty box is stored as Nothing, which drops this filter. Because "" equals
        ' Nothing in VB, clearing an already unset field triggers no search.
        If txtApellidoPaterno.Text.ToLower() <> dtoPersona.sAp_pat Then
            dtoPersona.sAp_pat = _
            IIf(txtApellidoPaterno.Text = "", Nothing, txtApellidoPaterno.Text)
            CargarPersona(dtoPersona)
        End If
    End Sub

    Private Sub txtApellidoMaterno_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtApellidoMaterno.TextChanged
        If txtApellidoMaterno.Text.ToLower() <> dtoPersona.sAp_mat Then
            dtoPersona.sAp_mat = _
            IIf(txtApellidoMaterno.Text = "", Nothing, txtApellidoMaterno.Text)
            CargarPersona(dtoPersona)
        End If
    End Sub

    Private Sub txtNombre_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        If txtNombre.Text.ToLower() <> dtoPersona.sNombre Then
            dtoPersona.sNombre = _
            IIf(txtNombre.Text = "", Nothing, txtNombre.Text)
            CargarPersona(dtoPersona)
        End If
    End Sub

    Private Sub txtOID_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOID.TextChanged
        ' Same pattern as the other filters, applied to the id.
        If txtOID.Text.ToLower() <> dtoPersona.sOIDPersona Then
            dtoPersona.sOIDPersona = _
            IIf(txtOID.Text = "", Nothing, txtOID.Text)
            CargarPersona(dtoPersona)
        End If
    End Sub
End Class
