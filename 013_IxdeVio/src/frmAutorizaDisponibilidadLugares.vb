' Lets a user review and authorize how many places each room may still offer, with one grid row
' per room. On load the form sizes itself by schema, binds the rooms returned by a command to
' fixed grid columns, computes each room's suggested availability and locks the authorized cell
' wherever nothing is available. Edits to the scholarship and authorized cells are filtered at
' each keystroke and rechecked when the cell is left. Accept runs four row-by-row checks, then
' sends the whole grid to the central web service and, only if that succeeds, saves it through the
' local command. Every method addresses cells by column index, so columns 2 to 5 and 8 to 11 must
' keep the meanings bound in CargaGridSalas.
Option Compare Text

Imports BELDETOR.Dto
Imports BELDETOR.Command.ControlPoblacion
Imports BELDETOR.Framework.Exceptions
Imports IxdeVio.Web.Service.Command
Imports IxdeVio.Web.Service
Imports System.ComponentModel
Imports System.Windows.Forms.DataGridView
Imports BELDETOR.Framework.Util

Public Class frmAutorizaDisponibilidadLugares
    ''' <summary>
    ''' Rooms loaded by CargaGridSalas; its Count bounds the row loops in the validation and save
    ''' methods, which read grid row i as the room at list index i.
    ''' </summary>
    Dim listaSalaDto As New List(Of SalaExtendedDto)
    ''' <summary>
    ''' Scratch value overwritten by both 20% checks and read only inside the check that wrote it.
    ''' </summary>
    Dim ValorCapacidadInstalada As Integer
    Dim valorActualCelda As Short


    ''' <summary>
    ''' The layout branch only shows or hides columns 6 and 7, which no calculation here reads.
    ''' Under Option Compare Text a lowercase "y" also matches. The three calls must run in this
    ''' order, because the calculation and the locking read the cells that the binding fills.
    ''' </summary>
    Private Sub frmAutorizaDisponibilidadLugares_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        If Constants.gsCveEsquema = "Y" Then

            Me.Width = 1070
            Me.Height = 360
            Me.dgvDisponibilidadSalas.Width = 1050
            Me.dgvDisponibilidadSalas.Height = 287
            Me.dgvDisponibilidadSalas.Columns(6).Visible = True
            Me.dgvDisponibilidadSalas.Columns(7).Visible = True
            Me.btnAceptar.Location = New Point(970, 290)
        Else
            Me.Width = 870
            Me.Height = 330
            Me.dgvDisponibilidadSalas.Width = 850
            Me.dgvDisponibilidadSalas.Height = 227
            Me.dgvDisponibilidadSalas.Columns(6).Visible = False
            Me.dgvDisponibilidadSalas.Columns(7).Visible = False
            Me.btnAceptar.Location = New Point(770, 234)
        End If

        CargaGridSalas()
        CalculaDisponibilidadSugeridaAll()
        HabilitaDisponibilidadAutorizada()

    End Sub

    ''' <summary>
    ''' Any message returned by the command sends the user to the error or validation form and
    ''' leaves the grid unbound, so the later calculations run over no rows.
    ''' </summary>
    Sub CargaGridSalas()

        Dim cmd As New CtrlPobAutorizaDisponibilidadLugaresCmd
        dc = cmd.Execute()

        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Autoriza disponibilidad de lugares", "- Carga Salas: ", dc)
            Else
                RedirectToValidationForm("Autoriza disponibilidad de lugares", "- Carga Salas: ", dc)
            End If
        Else
            Me.listaSalaDto = cmd.GetResultListaSalaDisponibilidadLugares()
            ' With generation off, only the designer columns exist. Each one is tied to a DTO
            ' field by index below, and every other method relies on that mapping.
            Me.dgvDisponibilidadSalas.AutoGenerateColumns = False
            Me.dgvDisponibilidadSalas.ReadOnly = False

            Dim dtListaNuevos As New DataTable

            dtListaNuevos = ListToTable(Of SalaExtendedDto).ListToDatatable(listaSalaDto)

            dgvDisponibilidadSalas.Columns(0).DataPropertyName = "sCveNumeroSala"
            dgvDisponibilidadSalas.Columns(1).DataPropertyName = "sDescripcion"
            dgvDisponibilidadSalas.Columns(2).DataPropertyName = "iCapacidad"
            dgvDisponibilidadSalas.Columns(3).DataPropertyName = "iInscritos"
            dgvDisponibilidadSalas.Columns(4).DataPropertyName = "iCambiosMas"
            dgvDisponibilidadSalas.Columns(5).DataPropertyName = "iCambiosMenos"
            dgvDisponibilidadSalas.Columns(6).DataPropertyName = "iIntegracionesMas"
            dgvDisponibilidadSalas.Columns(7).DataPropertyName = "iIntegracionesMenos"
            dgvDisponibilidadSalas.Columns(8).DataPropertyName = "iBecadosSEP"
            dgvDisponibilidadSalas.Columns(9).DataPropertyName = "iSolTramite"
            dgvDisponibilidadSalas.Columns(10).DataPropertyName = "iDispSugerida"
            dgvDisponibilidadSalas.Columns(11).DataPropertyName = "iDispAutorizada"
            ' Bound once the columns name their fields: Mono binds a column only when the source is set.
            dgvDisponibilidadSalas.DataSource = dtListaNuevos

            ' Sorting is disabled so that grid row i stays aligned with listaSalaDto(i). The save
            ' methods pair the two by position.
            dgvDisponibilidadSalas.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
            dgvDisponibilidadSalas.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
            dgvDisponibilidadSalas.Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable
            dgvDisponibilidadSalas.Columns(3).SortMode = DataGridViewColumnSortMode.NotSortable
            dgvDisponibilidadSalas.Columns(4).SortMode = DataGridViewColumnSortMode.NotSortable
            dgvDisponibilidadSalas.Columns(5).SortMode = DataGridViewColumnSortMode.NotSortable
            dgvDisponibilidadSalas.Columns(6).SortMode = DataGridViewColumnSortMode.NotSortable
            dgvDisponibilidadSalas.Columns(7).SortMode = DataGridViewColumnSortMode.NotSortable
            dgvDisponibilidadSalas.Columns(8).SortMode = DataGridViewColumnSortMode.NotSortable
            dgvDisponibilidadSalas.Columns(9).SortMode = DataGridViewColumnSortMode.NotSortable
            dgvDisponibilidadSalas.Columns(10).SortMode = DataGridViewColumnSortMode.NotSortable
            dgvDisponibilidadSalas.Columns(11).SortMode = DataGridViewColumnSortMode.NotSortable

            Me.dgvDisponibilidadSalas.Refresh()

        End If

    End Sub


    Private Sub btnSalir_Click(sender As Object, e As EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The checks are ordered so that nothing is sent until every row passes. The local save runs
    ''' only after the central send reports no messages. When the send fails, including when it only
    ''' shows validation messages, the local save is skipped and the form still closes. When the
    ''' local save fails, the form stays open.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        If ValidaCampos() Then
            If validaVeintePorcientoCapacidadInstaladaGuardar() Then
                If LimiteDisponibilidadAutorizadaGuardar() Then
                    If EnviaDisponibilidadLugaresSalasACental() Then
                        If GuardaDisponibilidadLugaresSalas() Then
                            MsgBox("La disponibilidad de lugares se realizó correctamente", MsgBoxStyle.Information, "")
                            Me.Close()
                        End If
                    Else
                        MsgBox("No ha sido posible actualizar la disponibilidad de lugares en nivel central, en cuanto se reestablezca su servicio de internet ingrese al menú Control Población Niños -> Autoriza Disponibilidad de Lugares y actualice su información.", MsgBoxStyle.Information, "")
                        Me.Close()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks the current row only. The 20% cap is rounded up: a capacity of 12 gives 12 * 0.2 =
    ''' 2.4, so the cap is 3, and 3 scholarship holders pass while 4 fail. When a cell cannot be
    ''' converted, the catch shows the exception and the function returns the default False.
    ''' </summary>
    Function validaVeintePorcientoCapacidadInstalada() As Boolean

        Try
            ValorCapacidadInstalada = CInt(dgvDisponibilidadSalas.Rows(dgvDisponibilidadSalas.CurrentCell.RowIndex).Cells(2).Value.ToString())
            Dim ValorVeintePorciento As Integer = Math.Ceiling(ValorCapacidadInstalada * 0.2)
            Dim ValorBecadosSEP As Integer = CInt(dgvDisponibilidadSalas.Rows(dgvDisponibilidadSalas.CurrentCell.RowIndex).Cells(8).Value.ToString())
            Dim NombreSala As String = dgvDisponibilidadSalas.Rows(dgvDisponibilidadSalas.CurrentCell.RowIndex).Cells(1).Value.ToString()

            If ValorBecadosSEP > ValorVeintePorciento Then
                MsgBox("Becarios SEP no puede ser mayor al 20% de la Capacidad Instalada para la sala " & NombreSala.Trim, MsgBoxStyle.Information, "")
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            MsgBox("Error: " & ex.ToString, MsgBoxStyle.Critical, "Error")
        End Try

    End Function

    ''' <summary>
    ''' Runs after any cell in the row is edited, whichever column it is. An empty scholarship or
    ''' authorized cell stops here with a message. A DBNull value also counts as empty, because its
    ''' ToString is an empty string.
    ''' </summary>
    Private Sub dgvDisponibilidadSalas_CellEndEdit(sender As Object, e As Windows.Forms.DataGridViewCellEventArgs) Handles dgvDisponibilidadSalas.CellEndEdit

        If Not dgvDisponibilidadSalas.Rows(dgvDisponibilidadSalas.CurrentCell.RowIndex).Cells(8).Value Is Nothing Then
            If String.IsNullOrEmpty(dgvDisponibilidadSalas.Rows(dgvDisponibilidadSalas.CurrentCell.RowIndex).Cells(8).Value.ToString) Then
                MsgBox("El campo no puede quedar vacio", MsgBoxStyle.Information, "")
                Exit Sub
            End If
        End If

        If Not dgvDisponibilidadSalas.Rows(dgvDisponibilidadSalas.CurrentCell.RowIndex).Cells(11).Value Is Nothing Then
            If String.IsNullOrEmpty(dgvDisponibilidadSalas.Rows(dgvDisponibilidadSalas.CurrentCell.RowIndex).Cells(11).Value.ToString) Then
                MsgBox("El campo no puede quedar vacio", MsgBoxStyle.Information, "")
                Exit Sub
            End If
        End If

        ' The result is ignored. A failing 20% check only warns here, and the blocking check
        ' happens in btnAceptar_Click.
        validaVeintePorcientoCapacidadInstalada()

        ' The recalculation runs before the limit check so that the limit compares against the new
        ' suggested value. It can also zero and lock the authorized cell.
        CalculaDisponibilidadSugerida()
        LimiteDisponibilidadAutorizada()
    End Sub

    ''' <summary>
    ''' Highlights the authorized cell of whatever row is entered. Nothing in this form resets the
    ''' style, so every row visited stays highlighted.
    ''' </summary>
    Private Sub dgvDisponibilidadSalas_CellEnter(sender As Object, e As Windows.Forms.DataGridViewCellEventArgs) Handles dgvDisponibilidadSalas.CellEnter
        dgvDisponibilidadSalas.Item(11, dgvDisponibilidadSalas.CurrentCell.RowIndex).Style.BackColor = Color.DarkRed
        dgvDisponibilidadSalas.Item(11, dgvDisponibilidadSalas.CurrentCell.RowIndex).Style.ForeColor = Color.White
    End Sub

    ''' <summary>
    ''' Suppresses the grid's own exception when a typed value cannot be stored in the bound column,
    ''' and shows no message.
    ''' </summary>
    Private Sub dgvDisponibilidadSalas_DataError(sender As Object, e As Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgvDisponibilidadSalas.DataError
        e.ThrowException = False
    End Sub

    ''' <summary>
    ''' The grid reuses its editing control across edits, so the handler is removed before it is
    ''' added again. Otherwise one keystroke would run the filter several times. The editing control
    ''' is assumed to be a TextBox, and any other kind would fail this conversion.
    ''' </summary>
    Private Sub dgvDisponibilidadSalas_EditingControlShowing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgvDisponibilidadSalas.EditingControlShowing

        Dim validar As TextBox
        validar = e.Control
        RemoveHandler validar.KeyPress, AddressOf validar_Keypress
        AddHandler validar.KeyPress, AddressOf validar_Keypress

    End Sub

    Private Sub validar_Keypress(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        Dim columnaActual As Integer
        Dim caracterClave As Char
        Dim validador As TextBox

        columnaActual = dgvDisponibilidadSalas.CurrentCell.ColumnIndex

        ' The filter runs only while the current cell is in column 8 or 11. In other columns every
        ' key passes.
        If columnaActual = 8 Or columnaActual = 11 Then
            caracterClave = e.KeyChar
            validador = CType(sender, TextBox)

            ' And binds tighter than Or, so digits and backspace always pass, and a comma passes
            ' only when the text has no comma yet. Char.IsNumber also accepts Unicode numeric
            ' characters other than 0-9.
            If Char.IsNumber(caracterClave) Or caracterClave = ChrW(Keys.Back) Or CStr(caracterClave) = "," And Not validador.Text.Contains(",") Then
                e.Handled = False
            Else
                e.Handled = True
            End If

        End If

    End Sub

    ''' <summary>
    ''' Recomputes one row: suggested = capacity - enrolled - scholarship holders - pending requests
    ''' - (changes in - changes out). With over-enrollment on, capacity is first raised 15% and
    ''' rounded up. Example: capacity 10 becomes 12, and 12 - 8 - 1 - 1 - (2 - 1) = 1. Without
    ''' over-enrollment the same row gives -1, so the row is set to 0 and locked.
    ''' </summary>
    Private Sub CalculaDisponibilidadSugerida()
        Dim iCapacidad As Integer = Convert.ToInt32(dgvDisponibilidadSalas.Rows(dgvDisponibilidadSalas.CurrentCell.RowIndex).Cells(2).Value.ToString())
        Dim iInscritos As Integer = Convert.ToInt32(dgvDisponibilidadSalas.Rows(dgvDisponibilidadSalas.CurrentCell.RowIndex).Cells(3).Value.ToString())
        Dim iBecados As Integer = Convert.ToInt32(dgvDisponibilidadSalas.Rows(dgvDisponibilidadSalas.CurrentCell.RowIndex).Cells(8).Value.ToString())
        Dim iSolicitudesTramite As Integer = Convert.ToInt32(dgvDisponibilidadSalas.Rows(dgvDisponibilidadSalas.CurrentCell.RowIndex).Cells(9).Value.ToString())
        Dim iCambiosMas As Integer = Convert.ToInt32(dgvDisponibilidadSalas.Rows(dgvDisponibilidadSalas.CurrentCell.RowIndex).Cells(4).Value.ToString())
        Dim iCambiosMenos As Integer = Convert.ToInt32(dgvDisponibilidadSalas.Rows(dgvDisponibilidadSalas.CurrentCell.RowIndex).Cells(5).Value.ToString())
        Dim iDisponibilidadSugerida As Integer

        If Constants.gbSobreInscripcion Then
            iCapacidad = Math.Ceiling(iCapacidad * 1.15)
        End If

        iDisponibilidadSugerida = iCapacidad - iInscritos - iBecados - iSolicitudesTramite - (iCambiosMas - iCambiosMenos)

        If iDisponibilidadSugerida > 0 Then
            dgvDisponibilidadSalas.Rows(dgvDisponibilidadSalas.CurrentCell.RowIndex).Cells(10).Value = iDisponibilidadSugerida
            dgvDisponibilidadSalas.Rows(dgvDisponibilidadSalas.CurrentCell.RowIndex).Cells(11).ReadOnly = False
        Else
            dgvDisponibilidadSalas.Rows(dgvDisponibilidadSalas.CurrentCell.RowIndex).Cells(10).Value = 0
            dgvDisponibilidadSalas.Rows(dgvDisponibilidadSalas.CurrentCell.RowIndex).Cells(11).Value = 0
            dgvDisponibilidadSalas.Rows(dgvDisponibilidadSalas.CurrentCell.RowIndex).Cells(11).ReadOnly = True
        End If

    End Sub

    ''' <summary>
    ''' Warns but leaves the authorized value as typed. LimiteDisponibilidadAutorizadaGuardar blocks
    ''' saving it.
    ''' </summary>
    Private Sub LimiteDisponibilidadAutorizada()

        Dim iDisponibilidadSugerida As Integer = CInt(dgvDisponibilidadSalas.Rows(dgvDisponibilidadSalas.CurrentCell.RowIndex).Cells(10).Value.ToString())
        Dim iDisponibilidadAutorizada As Integer = CInt(dgvDisponibilidadSalas.Rows(dgvDisponibilidadSalas.CurrentCell.RowIndex).Cells(11).Value.ToString())
        Dim nombreSala As String = dgvDisponibilidadSalas.Rows(dgvDisponibilidadSalas.CurrentCell.RowIndex).Cells(1).Value.ToString()

        If iDisponibilidadAutorizada > iDisponibilidadSugerida Then
            MsgBox("La disponibilidad autorizada en la sala de atención " & nombreSala & " no debe ser mayor a la disponibilidad sugerida", MsgBoxStyle.Information, "")
        End If

    End Sub

    ''' <summary>
    ''' Builds one web-service DTO per room from the grid, adding the unit's identity keys from
    ''' InformacionGuarderia. Returns True only when the command returns no messages. An empty list
    ''' gives a zero-length array.
    ''' </summary>
    Private Function EnviaDisponibilidadLugaresSalasACental() As Boolean

        'crear arreglo ed salasdto
        Dim salaWsdto(listaSalaDto.Count - 1) As wsInscripcion.SalaDto
        ' Declared as Object, so the property sets are late-bound and the cell strings are
        ' converted to the property types at run time.
        Dim wsSalaDto As Object
        Dim uniEduInf As New InformacionGuarderia


        ' This loop is outside the Try, so a missing or unconvertible cell throws to the caller
        ' instead of returning False.
        For i As Integer = 0 To listaSalaDto.Count - 1
            wsSalaDto = New wsInscripcion.SalaDto

            wsSalaDto.sCveNumeroSala = dgvDisponibilidadSalas.Rows(i).Cells(0).Value.ToString()
            wsSalaDto.sCveNumeroUnidad = uniEduInf.ClaveNumUnidad
            wsSalaDto.sCveDelegacion = uniEduInf.ClaveDelegacion
            wsSalaDto.sCveEsquema = uniEduInf.ClaveEsquema
            wsSalaDto.sCveLocalidad = uniEduInf.ClaveLocalidad
            wsSalaDto.iCapacidad = dgvDisponibilidadSalas.Rows(i).Cells(2).Value.ToString()
            wsSalaDto.iInscritos = dgvDisponibilidadSalas.Rows(i).Cells(3).Value.ToString()
            wsSalaDto.iCambiosMas = dgvDisponibilidadSalas.Rows(i).Cells(4).Value.ToString()
            wsSalaDto.iCambiosMenos = dgvDisponibilidadSalas.Rows(i).Cells(5).Value.ToString()
            wsSalaDto.iBecadosSEP = dgvDisponibilidadSalas.Rows(i).Cells(8).Value.ToString()
            wsSalaDto.iSolTramite = dgvDisponibilidadSalas.Rows(i).Cells(9).Value.ToString()
            wsSalaDto.iDispSugerida = dgvDisponibilidadSalas.Rows(i).Cells(10).Value.ToString()
            wsSalaDto.iDispAutorizada = dgvDisponibilidadSalas.Rows(i).Cells(11).Value.ToString()

            salaWsdto(i) = wsSalaDto

        Next

        Try
            Dim cmdSalaDisponibilidad As New SalaDisponibilidadLugarCmd(salaWsdto)
            dc = cmdSalaDisponibilidad.Execute()

            ' Any message at all, even a non-fatal one, counts as failure, so btnAceptar_Click
            ' skips the local save.
            If dc.Count >= 1 Then
                If ErrorHandler.HasFatalErrors(dc) Then
                    dc.OrderBySeverity()
                    RedirectToErrorForm("Procesos Iniciales", "- Envia Disponibilidad :", dc)
                    Return False
                Else
                    RedirectToValidationForm("Procesos Iniciales ", "- Envia Disponibilidad :", dc)
                    Return False
                End If
            Else
                Return True
            End If

        Catch ex As Exception
            MsgBox("Ocurrió un error al actualizar los datos ", MsgBoxStyle.Information, "Aviso!")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Mirrors the central send for the local save, with fewer fields per room: capacity, schema
    ''' and locality are not set on the local DTO.
    ''' </summary>
    Private Function GuardaDisponibilidadLugaresSalas() As Boolean

        'crear arreglo ed salasdto
        Dim ListaSalas As New List(Of SalaDto)
        Dim sala As SalaDto
        Dim uniEduInf As New InformacionGuarderia

        For i As Integer = 0 To listaSalaDto.Count - 1
            sala = New SalaDto()
            sala.sCveNumeroSala = dgvDisponibilidadSalas.Rows(i).Cells(0).Value.ToString()
            sala.sCveNumeroUnidad = uniEduInf.ClaveNumUnidad
            sala.sCveDelegacion = uniEduInf.ClaveDelegacion
            ' CShort throws OverflowException above 32767. The conversions are outside the Try, so
            ' that exception reaches the click handler.
            sala.iInscritos = CShort(dgvDisponibilidadSalas.Rows(i).Cells(3).Value.ToString())
            sala.iCambiosMas = CShort(dgvDisponibilidadSalas.Rows(i).Cells(4).Value.ToString())
            sala.iCambiosMenos = CShort(dgvDisponibilidadSalas.Rows(i).Cells(5).Value.ToString())
            sala.iBecadosSEP = CShort(dgvDisponibilidadSalas.Rows(i).Cells(8).Value.ToString())
            sala.iSolTramite = CShort(dgvDisponibilidadSalas.Rows(i).Cells(9).Value.ToString())
            sala.iDispSugerida = CShort(dgvDisponibilidadSalas.Rows(i).Cells(10).Value.ToString())
            sala.iDispAutorizada = dgvDisponibilidadSalas.Rows(i).Cells(11).Value.ToString()

            ListaSalas.Add(sala)

        Next

        Try

            Dim cmd As New CtrlPobActualizaSalaDisponibilidadLugaresCmd(ListaSalas)
            dc = cmd.Execute()

            If dc.Count >= 1 Then
                If ErrorHandler.HasFatalErrors(dc) Then
                    dc.OrderBySeverity()
                    RedirectToErrorForm("DProcesos Iniciales", "- Envia Disponibilidad :", dc)
                    Return False
                Else
                    RedirectToValidationForm("Procesos Iniciales ", "- Envia Disponibilidad :", dc)
                    Return False
                End If
            Else
                'si no hay errores regresa True.
                Return True
            End If

        Catch ex As Exception
            ' The catch has no Return, so the function yields the default False and the form stays
            ' open.
            MsgBox("Ocurrió un error al actualizar los datos ", MsgBoxStyle.Information, "Aviso!")
        End Try


    End Function

    ''' <summary>
    ''' Applies the same rounded-up 20% cap as the single-row check to every room. The first failing
    ''' room shows its name and stops the save.
    ''' </summary>
    Function validaVeintePorcientoCapacidadInstaladaGuardar() As Boolean

        Try
            Dim ValorVeintePorciento As Integer
            Dim ValorBecadosSEP As Integer
            Dim NombreSala As String

            For i As Integer = 0 To listaSalaDto.Count - 1
                ValorCapacidadInstalada = CInt(dgvDisponibilidadSalas.Rows(i).Cells(2).Value.ToString())
                ValorVeintePorciento = Math.Ceiling(ValorCapacidadInstalada * 0.2)
                ValorBecadosSEP = CInt(dgvDisponibilidadSalas.Rows(i).Cells(8).Value.ToString())
                NombreSala = dgvDisponibilidadSalas.Rows(i).Cells(1).Value.ToString()

                If ValorBecadosSEP > ValorVeintePorciento Then
                    MsgBox("Becarios SEP no puede ser mayor al 20% de la Capacidad Instalada para la sala " & NombreSala.Trim, MsgBoxStyle.Information, "")
                    Return False
                End If
            Next

            Return True

        Catch ex As Exception
            MsgBox("Error: " & ex.ToString, MsgBoxStyle.Critical, "Error")
        End Try

    End Function

    ''' <summary>
    ''' Enforces 0 &lt;= authorized &lt;= suggested for every room. For example, with suggested 3,
    ''' an authorized 4 is rejected and so is -1. The keystroke filter blocks a minus sign, so a
    ''' negative value can only come from the data itself. The loop has no Try, so a non-numeric
    ''' cell throws.
    ''' </summary>
    Function LimiteDisponibilidadAutorizadaGuardar() As Boolean

        Dim iDisponibilidadSugerida As Integer
        Dim iDisponibilidadAutorizada As Integer
        Dim nombreSala As String

        For i As Integer = 0 To listaSalaDto.Count - 1
            iDisponibilidadSugerida = CInt(dgvDisponibilidadSalas.Rows(i).Cells(10).Value.ToString())
            iDisponibilidadAutorizada = CInt(dgvDisponibilidadSalas.Rows(i).Cells(11).Value.ToString())
            nombreSala = dgvDisponibilidadSalas.Rows(i).Cells(1).Value.ToString()

            ' The negative check runs first, so a row that breaks both rules reports only this
            ' message.
            If iDisponibilidadAutorizada < 0 Then
                MsgBox("La disponibilidad autorizada en la sala de atención " & nombreSala & " no debe ser menor a 0", MsgBoxStyle.Information, "")
                Return False
            End If

            If iDisponibilidadAutorizada > iDisponibilidadSugerida Then
                MsgBox("La disponibilidad autorizada en la sala de atención " & nombreSala & " no debe ser mayor a la disponibilidad sugerida", MsgBoxStyle.Information, "")
                Return False
            End If

        Next

        Return True

    End Function

    ''' <summary>
    ''' Rejects a room whose scholarship or authorized cell is empty or DBNull. The first such room
    ''' stops the check.
    ''' </summary>
    Function ValidaCampos() As Boolean

        Try
            For i As Integer = 0 To listaSalaDto.Count - 1
                ' IIf evaluates both branches and maps DBNull to Nothing. The string comparison
                ' with Nothing below is true for both Nothing and an empty string, so the inner
                ' IsNullOrEmpty never changes the result.
                Dim iBecadosSEP As String = IIf(IsDBNull(dgvDisponibilidadSalas.Rows(i).Cells(8).Value), Nothing, dgvDisponibilidadSalas.Rows(i).Cells(8).Value)
                Dim iDispAutorizada As String = IIf(IsDBNull(dgvDisponibilidadSalas.Rows(i).Cells(11).Value), Nothing, dgvDisponibilidadSalas.Rows(i).Cells(11).Value)
                Dim sNombreSala As String = dgvDisponibilidadSalas.Rows(i).Cells(1).Value

                If iBecadosSEP = Nothing Then
                    If String.IsNullOrEmpty(iBecadosSEP) Then
                        MsgBox("Favor capturar Becarios SEP para la sala " & sNombreSala, MsgBoxStyle.Information, "")
                        Return False
                    End If
                End If

                If iDispAutorizada = Nothing Then
                    If String.IsNullOrEmpty(iDispAutorizada) Then
                        MsgBox("Favor capturar Disp. Autirzada para la sala " & sNombreSala, MsgBoxStyle.Information, "")
                        Return False
                    End If
                End If
            Next

            Return True

        Catch ex As Exception
            MsgBox("Error: " & ex.ToString, MsgBoxStyle.Critical, "Error")
        End Try

    End Function

    ''' <summary>
    ''' Reapplies the locking rule to each listed row after load: an authorized cell is editable
    ''' only when the suggested value is positive.
    ''' </summary>
    Private Sub HabilitaDisponibilidadAutorizada()
        Dim iDisponibilidadSugerida As Integer

        For i As Integer = 0 To listaSalaDto.Count - 1
            iDisponibilidadSugerida = Convert.ToInt32(dgvDisponibilidadSalas.Rows(i).Cells(10).Value.ToString())
            If iDisponibilidadSugerida <= 0 Then
                dgvDisponibilidadSalas.Rows(i).Cells(11).ReadOnly = True
            Else
                dgvDisponibilidadSalas.Rows(i).Cells(11).ReadOnly = False
            End If
            iDisponibilidadSugerida = 0
        Next

    End Sub

    ''' <summary>
    ''' Load-time version of CalculaDisponibilidadSugerida applied to every grid row. It overwrites
    ''' the bound suggested value, and for rooms with no places it also zeroes the authorized value,
    ''' before the user sees the grid.
    ''' </summary>
    Private Sub CalculaDisponibilidadSugeridaAll()
        Dim iCapacidad As Integer = 0
        Dim iInscritos As Integer = 0
        Dim iBecados As Integer = 0
        Dim iSolicitudesTramite As Integer = 0
        Dim iCambiosMas As Integer = 0
        Dim iCambiosMenos As Integer = 0
        Dim iDisponibilidadSugerida As Integer

        ' Loops over every grid row rather than the list count used elsewhere. The two agree only
        ' while each room has exactly one row.
        For Each row As DataGridViewRow In Me.dgvDisponibilidadSalas.Rows

            iCapacidad = 0
            iInscritos = 0
            iBecados = 0
            iSolicitudesTramite = 0
            iCambiosMas = 0
            iCambiosMenos = 0

            iCapacidad = Convert.ToInt32(row.Cells(2).Value.ToString())
            iInscritos = Convert.ToInt32(row.Cells(3).Value.ToString())
            iBecados = Convert.ToInt32(row.Cells(8).Value.ToString())
            iSolicitudesTramite = Convert.ToInt32(row.Cells(9).Value.ToString())
            iCambiosMas = Convert.ToInt32(row.Cells(4).Value.ToString())
            iCambiosMenos = Convert.ToInt32(row.Cells(5).Value.ToString())

            If Constants.gbSobreInscripcion Then
                iCapacidad = Math.Ceiling(iCapacidad * 1.15)
            End If

            iDisponibilidadSugerida = iCapacidad - iInscritos - iBecados - iSolicitudesTramite - (iCambiosMas - iCambiosMenos)

            If iDisponibilidadSugerida > 0 Then
                row.Cells(10).Value = iDisponibilidadSugerida
                row.Cells(11).ReadOnly = False
            Else
                row.Cells(10).Value = 0
                row.Cells(11).Value = 0
                row.Cells(11).ReadOnly = True
            End If
        Next

    End Sub

End Class
