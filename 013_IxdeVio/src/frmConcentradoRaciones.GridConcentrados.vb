' Turns a list of concentrated-ration records into a DataTable and shows it in the dates grid, one
' row per record. It converts flags and a -1 key into display text, and takes the first and last
' minuta application dates from each record's list. It then sets each grid column's header, width,
' alignment and sorting by position. The column setup only works after the DataTable is bound,
' because it indexes the generated columns 0 to 7.
Imports BELDETOR.Dto
Imports BELDETOR.Framework.Manager.Presentacion
Imports BELDETOR.Dto.DtoParameter
Imports BELDETOR.Framework.Common.Exceptions
Imports BELDETOR.Framework.Manager.Persistencia
Imports BELDETOR.Framework.Common

Partial Public Class frmConcentradoRaciones
    Inherits IxdeVio.AbstractForm

    ''' <summary>
    ''' Grid that shows the concentrados; each call to LlenarGridViewConcentradosRaciones replaces
    ''' its DataSource with a new table.
    ''' </summary>
    Friend WithEvents dgFechasConcentrado As DataGridView

    ''' <summary>
    ''' Builds a new eight-column table on every call, so earlier rows are never kept. An empty list
    ''' gives an empty grid that still has its headers. The column order defined here is the order
    ''' the index-based formatting at the end expects.
    ''' </summary>
    Public Sub LlenarGridViewConcentradosRaciones(concentradosRaciones As List(Of Pca_ConcentradoRacionesDto))
        Dim dt As New DataTable

        ' Typed as String rather than a number so that a record keyed -1 can show an empty cell.
        Dim dcNumeroConcentrado As New DataColumn("iCveConcentradoRaciones")
        dcNumeroConcentrado.DataType = System.Type.GetType("System.String")
        dt.Columns.Add(dcNumeroConcentrado)

        Dim dcFechaCreacion As New DataColumn("dFechaCreacion")
        dcFechaCreacion.DataType = System.Type.GetType("System.DateTime")
        dt.Columns.Add(dcFechaCreacion)

        Dim dcFechaInicio As New DataColumn("dFechaInicio")
        dcFechaInicio.DataType = System.Type.GetType("System.DateTime")
        dcFechaInicio.AllowDBNull = True
        dt.Columns.Add(dcFechaInicio)

        Dim dcFechaFin As New DataColumn("dFechaFin")
        dcFechaFin.DataType = System.Type.GetType("System.DateTime")
        dcFechaFin.AllowDBNull = True
        dt.Columns.Add(dcFechaFin)

        ' The two minuta date columns stay DBNull for a record whose minuta list is empty, because
        ' they are only filled when the list has items.
        Dim dcFechaPrimerMinuta As New DataColumn("dFechaPrimeraMinuta")
        dcFechaPrimerMinuta.DataType = System.Type.GetType("System.DateTime")
        dt.Columns.Add(dcFechaPrimerMinuta)

        Dim dcFechaUltimaMinuta As New DataColumn("dFechaUltimaMinuta")
        dcFechaUltimaMinuta.DataType = System.Type.GetType("System.DateTime")
        dt.Columns.Add(dcFechaUltimaMinuta)

        Dim dcPlaneado As New DataColumn("cPlaneado")
        dcPlaneado.DataType = System.Type.GetType("System.String")
        dt.Columns.Add(dcPlaneado)

        ' Holds "Automatico" or "Manual", but is left DBNull for records keyed -1.
        Dim dcAutomatico As New DataColumn("cAutomatico")
        dcAutomatico.DataType = System.Type.GetType("System.String")
        dt.Columns.Add(dcAutomatico)

        ' Rows are inserted at position 0, so the grid shows the input in reverse order. For
        ' example, input A, B, C is displayed as C, B, A.
        For Each par In concentradosRaciones
            Dim drRow As DataRow
            drRow = dt.NewRow()

            ' IIf returns an Object that the String column converts. For example, key 12 becomes
            ' "12" and key -1 becomes "".
            drRow.Item("iCveConcentradoRaciones") = IIf(par.iCveConcentradoRaciones = -1, "", par.iCveConcentradoRaciones)
            drRow.Item("dFechaCreacion") = par.dFechaCreacion
            drRow.Item("dFechaInicio") = par.dFechaInicio
            drRow.Item("dFechaFin") = par.dFechaFin

            ' First and Last are chosen by position in the list and no dates are compared, so the
            ' list order decides which dates are shown.
            If par.Lista_Pca_MinutaDesarrolladaDto.Count > 0 Then
                drRow.Item("dFechaPrimeraMinuta") = par.Lista_Pca_MinutaDesarrolladaDto.First.dFechaAplicacion
                drRow.Item("dFechaUltimaMinuta") = par.Lista_Pca_MinutaDesarrolladaDto.Last.dFechaAplicacion
            End If

            If par.bPlaneado Then
                drRow.Item("cPlaneado") = "Planeado"
            Else
                drRow.Item("cPlaneado") = "No Planeado"
            End If

            ' Rows keyed -1 get no Automatico/Manual text, so that cell stays empty like their
            ' number.
            If Not par.iCveConcentradoRaciones = -1 Then
                If par.bAutomatico Then
                    drRow.Item("cAutomatico") = "Automatico"
                Else
                    drRow.Item("cAutomatico") = "Manual"
                End If
            End If
            dt.Rows.InsertAt(drRow, 0)
        Next
        ' Binding generates the grid columns from the table, and only after that can the
        ' Columns(0) to Columns(7) lookups below succeed.
        Me.dgFechasConcentrado.DataSource = dt


        ' Every column is made NotSortable so that the user cannot reorder the rows away from the
        ' reversed insertion order.
        Me.dgFechasConcentrado.Columns(0).HeaderText = "N°"
        Me.dgFechasConcentrado.Columns(0).Width = 40
        Me.dgFechasConcentrado.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
        Me.dgFechasConcentrado.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        Me.dgFechasConcentrado.Columns(1).HeaderText = "Fecha de Creación"
        Me.dgFechasConcentrado.Columns(1).Width = 85
        Me.dgFechasConcentrado.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
        Me.dgFechasConcentrado.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        Me.dgFechasConcentrado.Columns(2).HeaderText = "Fecha Inicio de Conteos"
        Me.dgFechasConcentrado.Columns(2).Width = 85
        Me.dgFechasConcentrado.Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable
        Me.dgFechasConcentrado.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        Me.dgFechasConcentrado.Columns(3).HeaderText = "Fecha Fin de Conteos"
        Me.dgFechasConcentrado.Columns(3).Width = 85
        Me.dgFechasConcentrado.Columns(3).SortMode = DataGridViewColumnSortMode.NotSortable
        Me.dgFechasConcentrado.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        Me.dgFechasConcentrado.Columns(4).HeaderText = "Fecha Primera Minuta"
        Me.dgFechasConcentrado.Columns(4).Width = 85
        Me.dgFechasConcentrado.Columns(4).SortMode = DataGridViewColumnSortMode.NotSortable
        Me.dgFechasConcentrado.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        Me.dgFechasConcentrado.Columns(5).HeaderText = "Fecha Última Minuta"
        Me.dgFechasConcentrado.Columns(5).Width = 85
        Me.dgFechasConcentrado.Columns(5).SortMode = DataGridViewColumnSortMode.NotSortable
        Me.dgFechasConcentrado.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        Me.dgFechasConcentrado.Columns(6).HeaderText = "Planeado / No Planeado"
        Me.dgFechasConcentrado.Columns(6).Width = 90
        Me.dgFechasConcentrado.Columns(6).SortMode = DataGridViewColumnSortMode.NotSortable
        Me.dgFechasConcentrado.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        ' Index 7 is the cAutomatico column, the last one added to the table. Adding or reordering
        ' table columns would shift these indexes.
        Me.dgFechasConcentrado.Columns(7).HeaderText = "Automatico / Manual"
        Me.dgFechasConcentrado.Columns(7).Width = 90
        Me.dgFechasConcentrado.Columns(7).SortMode = DataGridViewColumnSortMode.NotSortable
        Me.dgFechasConcentrado.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
    End Sub

End Class
