' Lets the user pick one evaluation from a grid of a child's overlapping evaluations, and leaves
' the chosen row's values in the public fields when the form closes. On load, CargaGrid runs a
' command keyed by sCURPNino. It then either redirects to an error or validation form, or binds
' the results to EntryGrid1. A click or double-click on a row copies that row's values into the
' fields. The accept button closes the form only once sCveExamen is filled, while Button2 clears
' all four fields before closing; Textos builds a set of column styles for a DataGridTableStyle.
Option Compare Text
Imports BELDETOR.Dto
Imports System.Windows.Forms.DataGridTableStyle
Imports System.Windows.Forms.DataGridColumnStyle

Imports BELDETOR.Command.EvDesarrollo
Partial Public Class frmEvaluacionesEmpalmadas
    ''' <summary>
    ''' sCURPNino must be set before the form loads, because CargaGrid uses it as its only query
    ''' key; the other three fields are filled from the grid when a row is clicked.
    ''' </summary>
    Public iConsecutivo As Integer
    Public sCURPNino As String
    Public iCveTipoEvaluacion As Integer
    Public sCveExamen As String
    ''' <summary>
    ''' Holds the last successful load; each CargaGrid call replaces the list instead of appending
    ''' to it.
    ''' </summary>
    Private listCargaDatos As New List(Of EvDesarrollo.CargaEvaluacionesEmpalmadasDto)

    Private Sub CargaGrid()
        Dim CargaDatosDto As New EvDesarrollo.CargaEvaluacionesEmpalmadasDto
        CargaDatosDto.sCURPNino = sCURPNino
        Dim cmdCarga As New EvDCargaEvaluacionesEmpalmadasCmd(CargaDatosDto)
        Me.dc = cmdCarga.Execute()

        ' Any returned message means the load did not succeed. Fatal messages go to the error form
        ' sorted by severity, and all others go to the validation form; in both cases the grid is
        ' left unbound.
        If Me.dc.Count > 0 Then
            If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(Me.dc) Then
                Me.dc.OrderBySeverity()
                RedirectToErrorForm("Captura Evaluación del Desarrollo", "- Carga datos :", Me.dc)
            Else
                RedirectToValidationForm("Captura Evaluación del Desarrollo", "- Carga datos :", Me.dc)
            End If
        Else
            listCargaDatos = cmdCarga.GetResult()
            ' The list becomes a DataTable before binding, so the grid's columns come from the
            ' DTO's properties.
            Dim dt As DataTable = ListToTable(Of EvDesarrollo.CargaEvaluacionesEmpalmadasDto).ListToDatatable(listCargaDatos)
            EntryGrid1.DataSource = dt
        End If


    End Sub
    ''' <summary>
    ''' Columns with Width 0 (consecutive, evaluation type key, exam key) stay in the style so their
    ''' values remain mapped but are not shown; every column is read-only.
    ''' </summary>
    Private Sub Textos(ByVal ts1 As DataGridTableStyle)
        Dim xTextColumnStyle As New DataGridTextBoxColumn
        Dim xDataGridEnableTextBoxColumn As New DataGridEnableTextBoxColumn(0)
        Dim xDataGridEnableTextBoxColumn2 As New DataGridEnableTextBoxColumn(0)

        xTextColumnStyle.MappingName = "iConsecutivo"
        xTextColumnStyle.HeaderText = "Consecutivo"
        xTextColumnStyle.Width = 0
        xTextColumnStyle.ReadOnly = True
        ts1.GridColumnStyles.Add(xTextColumnStyle)

        xDataGridEnableTextBoxColumn = New DataGridEnableTextBoxColumn(1)
        xDataGridEnableTextBoxColumn.MappingName = "sCURPNino"
        xDataGridEnableTextBoxColumn.HeaderText = "CURP Nino"
        xDataGridEnableTextBoxColumn.Width = 140
        xDataGridEnableTextBoxColumn.ReadOnly = True
        ts1.GridColumnStyles.Add(xDataGridEnableTextBoxColumn)


        xDataGridEnableTextBoxColumn = New DataGridEnableTextBoxColumn(1)
        xDataGridEnableTextBoxColumn.MappingName = "iCveTipoEvaluacion"
        xDataGridEnableTextBoxColumn.HeaderText = "Cve Tipo Evaluacion"
        xDataGridEnableTextBoxColumn.Width = 0
        xDataGridEnableTextBoxColumn.ReadOnly = True
        ts1.GridColumnStyles.Add(xDataGridEnableTextBoxColumn)

        xDataGridEnableTextBoxColumn = New DataGridEnableTextBoxColumn(1)
        xDataGridEnableTextBoxColumn.MappingName = "dProgramadoDel"
        xDataGridEnableTextBoxColumn.HeaderText = "Programado Del"
        xDataGridEnableTextBoxColumn.Width = 100
        xDataGridEnableTextBoxColumn.ReadOnly = True
        ts1.GridColumnStyles.Add(xDataGridEnableTextBoxColumn)

        xDataGridEnableTextBoxColumn = New DataGridEnableTextBoxColumn(1)
        xDataGridEnableTextBoxColumn.MappingName = "dProgramadoAl"
        xDataGridEnableTextBoxColumn.HeaderText = "Programado Al"
        xDataGridEnableTextBoxColumn.Width = 100
        xDataGridEnableTextBoxColumn.ReadOnly = True
        ts1.GridColumnStyles.Add(xDataGridEnableTextBoxColumn)

        xDataGridEnableTextBoxColumn = New DataGridEnableTextBoxColumn(1)
        xDataGridEnableTextBoxColumn.MappingName = "sDsTipoEvaluacion"
        xDataGridEnableTextBoxColumn.HeaderText = "Tipo Evaluación"
        xDataGridEnableTextBoxColumn.Width = 180
        xDataGridEnableTextBoxColumn.ReadOnly = True
        ts1.GridColumnStyles.Add(xDataGridEnableTextBoxColumn)

        xDataGridEnableTextBoxColumn = New DataGridEnableTextBoxColumn(1)
        xDataGridEnableTextBoxColumn.MappingName = "sCveExamen"
        xDataGridEnableTextBoxColumn.HeaderText = "Cve Examen"
        xDataGridEnableTextBoxColumn.Width = 0
        xDataGridEnableTextBoxColumn.ReadOnly = True
        ts1.GridColumnStyles.Add(xDataGridEnableTextBoxColumn)

        xDataGridEnableTextBoxColumn = New DataGridEnableTextBoxColumn(1)
        xDataGridEnableTextBoxColumn.MappingName = "sConcatenado"
        xDataGridEnableTextBoxColumn.HeaderText = "Examen"
        xDataGridEnableTextBoxColumn.Width = 230
        xDataGridEnableTextBoxColumn.ReadOnly = True
        ts1.GridColumnStyles.Add(xDataGridEnableTextBoxColumn)
    End Sub

    Private Sub frmEvaluacionesEmpalmadas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            CargaGrid()
            ' With no rows, Rows(0) throws and the catch below shows the exception text, so an
            ' empty result reaches the user as an error box.
            EntryGrid1.Rows(0).Selected = False

        Catch ex As Exception
            MsgBox("Error:  " & ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Resetting the fields before closing means that after Button2 they hold no selection, even if
    ''' a row had been clicked first.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        sCURPNino = ""
        iConsecutivo = 0
        iCveTipoEvaluacion = 0
        sCveExamen = ""
        Me.Close()
    End Sub

    ''' <summary>
    ''' In Visual Basic a Nothing string compares equal to "", so the first test below already
    ''' covers both cases.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        'Validaciones previas a aceptar una evaluación
        If sCveExamen = "" Or sCveExamen Is Nothing Then
            MsgBox("Debe seleccionar una evaluación. Gracias!!!")
        Else
            Me.Close()
        End If
    End Sub

    Private Sub EntryGrid1_DoubleClick(sender As Object, e As EventArgs) Handles EntryGrid1.DoubleClick
        If Me.EntryGrid1.Rows.Count > 0 Then
            ' Cells are read by position, so indices 0, 5, 6 and 7 must match the column order of
            ' the bound table; reordering the DTO's properties would shift them.
            sCURPNino = Convert.ToString(Me.EntryGrid1.CurrentRow.Cells(0).Value)
            ' Convert.ToInt16 throws OverflowException for values outside -32768..32767, even
            ' though the target field is an Integer.
            iConsecutivo = Convert.ToInt16(Me.EntryGrid1.CurrentRow.Cells(5).Value)
            iCveTipoEvaluacion = Convert.ToInt16(Me.EntryGrid1.CurrentRow.Cells(6).Value)
            sCveExamen = Convert.ToString(Me.EntryGrid1.CurrentRow.Cells(7).Value)
            btnAceptar.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Does the same copy as the double-click handler, so a single click is enough to select a row
    ''' and enable the accept button.
    ''' </summary>
    Private Sub EntryGrid1_Click(sender As Object, e As EventArgs) Handles EntryGrid1.Click
        If Me.EntryGrid1.Rows.Count > 0 Then
            sCURPNino = Convert.ToString(Me.EntryGrid1.CurrentRow.Cells(0).Value)
            iConsecutivo = Convert.ToInt16(Me.EntryGrid1.CurrentRow.Cells(5).Value)
            iCveTipoEvaluacion = Convert.ToInt16(Me.EntryGrid1.CurrentRow.Cells(6).Value)
            sCveExamen = Convert.ToString(Me.EntryGrid1.CurrentRow.Cells(7).Value)
            btnAceptar.Enabled = True
        End If

    End Sub


End Class
