' Implements a Windows Forms lookup dialog that searches personnel through
' PersonalBuscarPersonalBajaCurpCmd and lists the matches in a grid. Each edit to the CURP,
' surname or name boxes updates one field of a shared filter DTO and reruns the search with every
' current filter. Accepting a row, by button or double-click, copies its CURP, category and room
' into same-named text boxes on the owner form and closes the dialog. Text comparison mode is
' case-insensitive for the whole file.
Option Compare Text

Imports System.Windows.Forms
Imports BELDETOR.Command.Personal
Imports BELDETOR.Dto.Personal
Imports BELDETOR.Framework.Exceptions

Public Class frmBuscaPersonalBajaCurp

    ''' <summary>
    ''' Holds every active filter between events, so each search combines all the boxes' values, not
    ''' just the one edited.
    ''' </summary>
    Dim dtoPersonal As New BELDETOR.Dto.PersonalDto

    Private Sub frmBuscaNinoCurp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The first search runs on load with no text typed, using the DTO as reset here.
        dtoPersonal.StartNullDto()

        BuscarPersonalBaja(dtoPersonal)

    End Sub


    Private Sub BuscarPersonalBaja(ByVal dto As BELDETOR.Dto.PersonalDto)

        Dim listaResultadosPersonalBaja As New List(Of PersonalExtendedDto)

        Dim cmdPersonal As New PersonalBuscarPersonalBajaCurpCmd(dto)
        ' The command's Execute result decides the path: an empty collection means success and the
        ' rows are read from the command afterwards.
        dc = cmdPersonal.Execute()

        ' A non-empty collection abandons the search; fatal entries are sorted by severity for the
        ' error form, anything else goes to the validation form.
        If dc.Count > 0 Then

            If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then       'Evaluamos si la coleccion contiene algun error de tipo FatalError.

                dc.OrderBySeverity()
                RedirectToErrorForm("Búsqueda por CURP del Personal dado de Baja", "- Cargar Personal :", dc)
            Else
                RedirectToValidationForm("Búsqueda por CURP del Personal dado de Baja", "- Cargar Personal :", dc)
            End If

        Else

            listaResultadosPersonalBaja = cmdPersonal.GetResultPersonalBajaCurp()

            ' Converting to a DataTable lets the grid bind to columns named after the DTO
            ' properties listed below.
            Dim dtResultadosPersonalBaja As DataTable = ListToTable(Of BELDETOR.Dto.Personal.PersonalExtendedDto).ListToDatatable(listaResultadosPersonalBaja)

            ' Column positions 0 to 5 are also read by index in btnAceptar_Click, so their order
            ' must stay in step with that method.
            dgvBuscaPersonalBajaCurp.Columns.Item(0).DataPropertyName = "sCurp"
            dgvBuscaPersonalBajaCurp.Columns.Item(1).DataPropertyName = "sApellidoPaterno"
            dgvBuscaPersonalBajaCurp.Columns.Item(2).DataPropertyName = "sApellidoMaterno"
            dgvBuscaPersonalBajaCurp.Columns.Item(3).DataPropertyName = "sNombre"
            dgvBuscaPersonalBajaCurp.Columns.Item(4).DataPropertyName = "sDescCategoria"
            dgvBuscaPersonalBajaCurp.Columns.Item(5).DataPropertyName = "sDescSala"
            dgvBuscaPersonalBajaCurp.DataSource = dtResultadosPersonalBaja

            dgvBuscaPersonalBajaCurp.Refresh()
        End If

    End Sub

    Private Sub txtApellidoPaterno_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtApellidoPaterno.TextChanged

        ' Under Option Compare Text this test ignores case, so typing "A" over a stored "a" does
        ' not search again, and an empty box equals a Nothing field.
        If txtApellidoPaterno.Text.ToLower <> dtoPersonal.sApellidoPaterno Then
            ' Clearing the box stores Nothing, which drops this filter instead of searching for an
            ' empty surname.
            dtoPersonal.sApellidoPaterno = IIf(txtApellidoPaterno.Text = "", Nothing, txtApellidoPaterno.Text)
            BuscarPersonalBaja(dtoPersonal)
        End If

    End Sub

    Private Sub txtApellidoMaterno_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtApellidoMaterno.TextChanged

        If txtApellidoMaterno.Text.ToLower <> dtoPersonal.sApellidoMaterno Then
            dtoPersonal.sApellidoMaterno = IIf(txtApellidoMaterno.Text = "", Nothing, txtApellidoMaterno.Text)
            BuscarPersonalBaja(dtoPersonal)
        End If

    End Sub


    Private Sub txtNombre_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged

        If txtNombre.Text.ToLower <> dtoPersonal.sNombre Then
            dtoPersonal.sNombre = IIf(txtNombre.Text = "", Nothing, txtNombre.Text)
            BuscarPersonalBaja(dtoPersonal)
        End If

    End Sub

    Private Sub txtCurp_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCurp.TextChanged

        If txtCurp.Text.ToLower <> dtoPersonal.sCurp Then
            dtoPersonal.sCurp = IIf(txtCurp.Text = "", Nothing, txtCurp.Text)
            BuscarPersonalBaja(dtoPersonal)
        End If

    End Sub


    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click

        Try

            Dim sCURP As String  'CURP del personal seleccionado
            Dim sNombreCompleto As String  'Nombre completo del personal seleccionado
            Dim sCategoria As String    'Categoria del personal
            Dim sSalaAtencion As String    'Sala de atencion del personal

            ' With no rows nothing is written to the owner, but the dialog still closes below.
            If dgvBuscaPersonalBajaCurp.Rows.Count > 0 Then

                Dim objControl As New Control
                Dim objControlHijo As New Control
                Dim bObjetoEncontrado As Boolean = False

                If dgvBuscaPersonalBajaCurp.CurrentRow.Index >= 0 Then

                    ' Trim turns each cell value into a string; cells 1 to 3 are joined with
                    ' single spaces for the full name.
                    sCURP = Trim(dgvBuscaPersonalBajaCurp.Item(0, dgvBuscaPersonalBajaCurp.CurrentRow.Index).Value)
                    sNombreCompleto = Trim(dgvBuscaPersonalBajaCurp.Item(1, dgvBuscaPersonalBajaCurp.CurrentRow.Index).Value) & " " & Trim(dgvBuscaPersonalBajaCurp.Item(2, dgvBuscaPersonalBajaCurp.CurrentRow.Index).Value) & " " & Trim(dgvBuscaPersonalBajaCurp.Item(3, dgvBuscaPersonalBajaCurp.CurrentRow.Index).Value)
                    sCategoria = Trim(dgvBuscaPersonalBajaCurp.Item(4, dgvBuscaPersonalBajaCurp.CurrentRow.Index).Value)
                    sSalaAtencion = Trim(dgvBuscaPersonalBajaCurp.Item(5, dgvBuscaPersonalBajaCurp.CurrentRow.Index).Value)

                Else
                    sCURP = ""
                    sNombreCompleto = ""
                    sCategoria = ""
                    sSalaAtencion = ""
                End If

                'Buscar el control del nombre del personal y actualizar la CURP
                For Each objControl In Me.Owner.Controls
                    If objControl.Controls.Count > 1 Then
                        For Each objControlHijo In objControl.Controls
                            ' Name matching is case-insensitive here as well, so a box named
                            ' "txtCurp" would also receive the value.
                            If objControlHijo.Name = "txtCURP" Then
                                objControlHijo.Text = sCURP
                            End If
                            If objControlHijo.Name = "txtCategoria" Then
                                objControlHijo.Text = sCategoria
                            End If
                            If objControlHijo.Name = "txtSalaAtencion" Then
                                objControlHijo.Text = sSalaAtencion
                            End If
                        Next
                        If bObjetoEncontrado = True Then
                            Exit For
                        End If
                    End If
                    If objControl.Name = "txtCURP" Then
                        objControl.Text = sCURP
                    End If
                    If objControl.Name = "txtCategoria" Then
                        objControl.Text = sCategoria
                    End If
                    If objControl.Name = "txtSalaAtencion" Then
                        objControl.Text = sSalaAtencion
                    End If
                Next

            End If

            ' Closing happens whether or not a row was copied.
            Me.Close()

        Catch ex As Exception
            ' The handler name and the full exception text, including its stack trace, become the
            ' message of the new exception.
            Throw New Exception("btnAceptar :" & ex.ToString)
        End Try


    End Sub

    Private Sub dgvBuscaNinoCurp_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvBuscaPersonalBajaCurp.DoubleClick
        ' Double-clicking the grid takes the same path as the accept button for the current row.
        btnAceptar_Click(sender, e)
    End Sub

End Class
