' Loads the pending dropout surveys for the current delegation and locality, shows them in a grid,
' and lets the user open each one for capture or print them as a report. The Load handler runs the
' search command and stores the result list and header descriptions in fields. The grid builder
' and both report builders read those fields. The preview button picks the OpenOffice or Word
' builder at runtime. Option Compare Text makes string equality case-insensitive, which covers the
' "04" motive check and the "Hoy" match below.
Option Compare Text

Imports BELDETOR.Framework.DataAccess
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Command.Alarmas
Imports BELDETOR.Dto.Alarmas
Imports BELDETOR.Dto.EncBajas
Imports BELDETOR.Command
Imports BELDETOR.Framework.Util
Imports BELDETOR.Dto.Inscripcion
Imports BELDETOR.Dto
Imports BELDETOR.Framework.DataCollections

Public Class frmAlarmaEncuestaBajas

    ''' <summary>
    ''' Filled once in Load and then reused by the grid and by both report builders, so the printed
    ''' report matches the rows on screen.
    ''' </summary>
    Private listEncuestaBajas As New List(Of EncBajaProgramacionDto)
    ''' <summary>
    ''' Header descriptions returned by the search command, written into the first table of the
    ''' report.
    ''' </summary>
    Private sDescDelegacion As String = ""
    Private sDescLocalidad As String = ""
    Private excelPath As String
    ''' <summary>
    ''' Holds the errors from the last search; a non-empty list stops the grid from being filled.
    ''' </summary>
    Private listException As New ExceptionList

    Public Sub frmAlarmaEncuestaBajas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' An empty programming DTO plus a solicitud carrying only the delegation and locality keys
        ' act as the search filter.
        Dim encBajaProgramacion As New EncBajaProgramacionDto
        Dim solicitud As New SolicitudExtendedDto
        solicitud.sCveDelegacion = Constants.gsCveDelegacion
        solicitud.sCveLocalidad = Constants.gsCveLocalidad

        Dim buscarBajaCmd As New AlertBuscarEncuestaBajasCmd(encBajaProgramacion, solicitud)
        listException = buscarBajaCmd.Execute()

        ' Any errors send the user to the error form when at least one is fatal, sorted by
        ' severity first, and to the validation form otherwise; the result getters are only read
        ' when there are no errors.
        If listException.Count > 0 Then
            If ErrorHandler.HasFatalErrors(listException) Then
                listException.OrderBySeverity()
                AbstractForm.RedirectToErrorForm("Niños con Encuesta de Bajas Pendiente ", "- Buscar Encuesta Bajas:", listException)
            Else
                ' Redirecciona a la página de Validaciones
                AbstractForm.RedirectToValidationForm("Niños con Encuesta de Bajas Pendiente ", _
                              "- Buscar Encuesta Bajas :", listException)
            End If
        Else
            listEncuestaBajas = CType(buscarBajaCmd.GetResultEncuestaBaja, List(Of EncBajaProgramacionDto))
            sDescDelegacion = CType(buscarBajaCmd.GetResultDelegacion, String)
            sDescLocalidad = CType(buscarBajaCmd.GetResultLocalidad, String)

            ' With an empty result the message is shown, but the grid is still bound and the
            ' counter set to 0, so the form opens empty rather than closing.
            If listEncuestaBajas.Count = 0 Then
                MsgBox("Todos los niños estan al corriente con las Encuestas de Bajas.", MsgBoxStyle.Information, "Niños con Encuesta de Baja por Capturar")
            Else
            End If

            txtEntradas.Text = CStr(listEncuestaBajas.Count)
            LlenarGridEncuestaBajas(listEncuestaBajas)
            dgvAlarma.Enabled = True

        End If


    End Sub

    ''' <summary>
    ''' Llena el grid con las encuestas de bajas 
    ''' </summary>
    ''' <param name="ListEncBajaProg"></param>
    ''' <remarks></remarks>
    Public Sub LlenarGridEncuestaBajas(ByVal ListEncBajaProg As List(Of EncBajaProgramacionDto))
        ' Builds an untyped DataTable whose column names must match the DataPropertyName of the
        ' grid's columns, because AutoGenerateColumns is turned off below and binding happens only
        ' by name.
        Dim dt As New DataTable
        Dim col As DataColumn

        col = New DataColumn("iId")
        col.DataType = System.Type.GetType("System.Int32")
        dt.Columns.Add(col)

        col = New DataColumn("sCURPNino")
        col.DataType = System.Type.GetType("System.String")
        dt.Columns.Add(col)

        col = New DataColumn("sNombreCompleto")
        col.DataType = System.Type.GetType("System.String")
        dt.Columns.Add(col)

        col = New DataColumn("sMotivoBaja")
        col.DataType = System.Type.GetType("System.String")
        dt.Columns.Add(col)

        col = New DataColumn("dFechaBaja")
        col.DataType = System.Type.GetType("System.DateTime")
        dt.Columns.Add(col)

        col = New DataColumn("sVencimiento")
        col.DataType = System.Type.GetType("System.String")
        dt.Columns.Add(col)

        col = New DataColumn("Encuesta")
        col.DataType = System.Type.GetType("System.String")
        dt.Columns.Add(col)

        For Each EncBajaP As EncBajaProgramacionDto In ListEncBajaProg

            Dim row As DataRow = dt.NewRow()

            row.Item("iId") = EncBajaP.Id
            row.Item("sCURPNino") = EncBajaP.Solicitud.sCURPNino
            row.Item("sNombreCompleto") = EncBajaP.Solicitud.sNombre
            ' Motive code "04" is shown as voluntary; every other code, including an empty one, is
            ' labelled as consecutive absences.
            If EncBajaP.CveMotivoBaja = "04" Then
                row.Item("sMotivoBaja") = "VOLUNTARIO"
            Else
                row.Item("sMotivoBaja") = "POR FALTAS CONSECUTIVAS"
            End If
            row.Item("dFechaBaja") = EncBajaP.Baja
            row.Item("sVencimiento") = EncBajaP.Vencimiento
            ' Every row gets the literal link text "Capturar", which the user clicks to open the
            ' capture dialog.
            row.Item("Encuesta") = "Capturar"
            dt.Rows.Add(row)

        Next

        dgvAlarma.AutoGenerateColumns = False
        dgvAlarma.DataSource = dt
        ' Clears the automatic selection of the first row after binding so no child looks selected
        ' on load; the guard avoids indexing an empty grid.
        If dt.Rows.Count > 0 Then
            dgvAlarma.Rows(0).Selected = False
        End If

    End Sub

    Private Sub dgvAlarma_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvAlarma.CellContentClick

        ' The dialog is created on every click, including clicks on other columns, and is disposed
        ' after the If so it never lingers.
        Dim frmEncBajas As New frmBajasEncuesta

        ' Only column index 6 of a data row reacts; RowIndex of -1 is the header row.
        If e.ColumnIndex = 6 AndAlso e.RowIndex >= 0 Then

            frmEncBajas.Owner = Me
            frmEncBajas.lblNombreNino.Text = CStr(dgvAlarma.Item("sNombreCompleto", e.RowIndex).Value)
            frmEncBajas.lblCurpNino.Text = CStr(dgvAlarma.Item("sCURPNino", e.RowIndex).Value)
            frmEncBajas.lblFechaBaja.Text = CStr(dgvAlarma.Item("dFechaBaja", e.RowIndex).Value)
            frmEncBajas.lblMotivoBaja.Text = CStr(dgvAlarma.Item("sMotivoBaja", e.RowIndex).Value)
            ' The row's iId is passed so the dialog knows which programming record to capture; the
            ' labels are display copies of the grid cells.
            frmEncBajas.idEncBajaProgramacion = CInt(dgvAlarma.Item("iId", e.RowIndex).Value)
            frmEncBajas.ShowDialog()

        End If
        frmEncBajas.Dispose()

    End Sub

    ''' <summary>
    ''' Imprimir Reporte 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnVistaPrevia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVistaPrevia.Click

        Try

            ' OpenOffice is tried first, so a machine with both suites gets the Writer report.
            ' Word is detected either by its automation ProgID or by a .docx association.
            If OOoTools.IsAppInstalled("OpenOffice.org.doc") Then

                ReporteEncuestaBajas_OO()

            ElseIf OOoTools.IsAppInstalled("Word.Application") Or OOoTools.IsAppInstalled(".docx") Then

                ReporteEncuestaBajas()

            Else
                MsgBox("No cuenta con Office u OpenOffice Instalado", _
                      MsgBoxStyle.Critical, "BELDETOR Reportes")
            End If
        Catch ex As Exception
            ' Both report builders rethrow failures wrapped with a descriptive prefix, and they
            ' end up here as a message box.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Alarma Encuesta Bajas")
        End Try
    End Sub

    ''' <summary>
    ''' Genera el reporte en formato OpenOffice Writer
    ''' </summary>
    ''' <remarks></remarks>
    Private Function ReporteEncuestaBajas_OO()

        Dim bReporte As Object = False
        Dim listaAlerta As New DataView
        Dim sTemplateName As String
        Dim iCont As Integer
        Dim iDates As Integer
        Dim cursorAnterior As Cursor
        Dim oDesktop As Object
        bReporte = False

        Try
            Cursor.Current = Cursors.WaitCursor
            ' Both builders open the same .doc template from the application folder.
            sTemplateName = Constants.gsAppPath & "rptAlarmaEncuestaBajas.doc"
            oDesktop = OOoTools.OpenDocumentOpenOffice(sTemplateName)

            ' Table 0 is the header block: cells B1 to B3 receive the delegation, locality and
            ' scheme-unit label.
            oDesktop.getTextTables.getByIndex(0).getCellByName("B1").String = sDescDelegacion
            oDesktop.getTextTables.getByIndex(0).getCellByName("B2").String = sDescLocalidad
            oDesktop.getTextTables.getByIndex(0).getCellByName("B3").String = Constants.gsCveEsquema + "-" + _
                                                                              Constants.gsCveNumeroUnidad

            iCont = 0
            ' Data rows start at table row 2, so row 1 of the detail table is left as it is.
            ' iDates is the 1-based row number used in cell names such as "C2", and iCont is the
            ' 0-based entry count.
            iDates = 2
            For Each encBaja As EncBajaProgramacionDto In listEncuestaBajas

                ' The template supplies row 2 for the first entry, and each later entry inserts
                ' one row at zero-based index iDates-1. For example, the third entry has iDates=4,
                ' inserts at index 3, and then fills A4 to F4 with A4="3".
                If iDates > 2 Then
                    oDesktop.getTextTables.getByIndex(1).getRows.insertByIndex(iDates - 1, 1)
                End If

                oDesktop.getTextTables.getByIndex(1).getCellByName("A" & iDates.ToString).String = CStr(iCont + 1)
                oDesktop.getTextTables.getByIndex(1).getCellByName("B" & iDates.ToString).String = encBaja.Solicitud.sNombre.Trim()
                oDesktop.getTextTables.getByIndex(1).getCellByName("C" & iDates.ToString).String = encBaja.Solicitud.sCURPNino.Trim()
                If encBaja.CveMotivoBaja = "04" Then
                    oDesktop.getTextTables.getByIndex(1).getCellByName("D" & iDates.ToString).String = "VOLUNTARIO"
                Else
                    oDesktop.getTextTables.getByIndex(1).getCellByName("D" & iDates.ToString).String = "POR FALTAS CONSECUTIVAS"
                End If

                ' An unset dismissal date, Date.MinValue, is printed as an empty cell instead of
                ' the minimum date.
                If encBaja.Baja = Date.MinValue Then
                    oDesktop.getTextTables.getByIndex(1).getCellByName("E" & iDates.ToString).String = ""
                Else
                    oDesktop.getTextTables.getByIndex(1).getCellByName("E" & iDates.ToString).String = encBaja.Baja.ToShortDateString()
                End If

                oDesktop.getTextTables.getByIndex(1).getCellByName("F" & iDates.ToString).String = encBaja.Vencimiento.Trim()

                iCont = iCont + 1
                iDates = iDates + 1

            Next

            bReporte = True
        Catch ex As Exception
            Throw New Exception("Error al Generar el Reporte de Alarma de Encuesta Bajas en OpenOffice. " & _
                                "Descripción del Error: " + ex.Message)
        Finally
            ' Runs on success and failure alike, so the OpenOffice connection is released and the
            ' wait cursor is reset even when filling a cell throws.
            OOoTools.DisconnectOpenOffice(False)
            Cursor.Current = Cursors.Default
        End Try

        Return bReporte

    End Function

    ''' <summary>
    ''' The Word version of ReporteEncuestaBajas_OO: the same template, cells and rows.
    ''' </summary>
    Private Function ReporteEncuestaBajas() As Object
        Dim bReporte As Object = False
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim oWord As Microsoft.Office.Interop.Word.Application = Reports.GetWordApplication(Constants.gsAppPath & "rptAlarmaEncuestaBajas.doc")
            ' The template opened by the helper is taken as the first document of the Word
            ' instance.
            Dim oDoc As Microsoft.Office.Interop.Word.Document = oWord.Documents(1)

            ' Word tables and cells are 1-based (row, column), so Tables(1).Cell(1,2) corresponds
            ' to cell B1 of table 0 in the OpenOffice version.
            oDoc.Tables(1).Cell(1, 2).Range.Text = sDescDelegacion
            oDoc.Tables(1).Cell(2, 2).Range.Text = sDescLocalidad
            oDoc.Tables(1).Cell(3, 2).Range.Text = Constants.gsCveEsquema + "-" + Constants.gsCveNumeroUnidad

            Dim iCont As Integer = 0
            Dim iDates As Integer = 2
            For Each encBaja As EncBajaProgramacionDto In listEncuestaBajas
                ' Rows.Add appends at the end of table 2, so each entry after the first gets a new
                ' last row before its cells (iDates, 1..6) are written.
                If iDates > 2 Then oDoc.Tables(2).Rows.Add()
                oDoc.Tables(2).Cell(iDates, 1).Range.Text = CStr(iCont + 1)
                oDoc.Tables(2).Cell(iDates, 2).Range.Text = encBaja.Solicitud.sNombre.Trim()
                oDoc.Tables(2).Cell(iDates, 3).Range.Text = encBaja.Solicitud.sCURPNino.Trim()
                If encBaja.CveMotivoBaja = "04" Then
                    oDoc.Tables(2).Cell(iDates, 4).Range.Text = "VOLUNTARIO"
                Else
                    oDoc.Tables(2).Cell(iDates, 4).Range.Text = "POR FALTAS CONSECUTIVAS"
                End If
                If encBaja.Baja = Date.MinValue Then
                    oDoc.Tables(2).Cell(iDates, 5).Range.Text = ""
                Else
                    oDoc.Tables(2).Cell(iDates, 5).Range.Text = encBaja.Baja.ToShortDateString()
                End If
                oDoc.Tables(2).Cell(iDates, 6).Range.Text = encBaja.Vencimiento.Trim()
                iCont = iCont + 1
                iDates = iDates + 1
            Next

            ' The document is made visible only after every row is filled, so the user sees the
            ' finished report.
            oWord.Visible = True
            bReporte = True
        Catch ex As Exception
            Throw New Exception("Error al Generar el Reporte de Alarma de Encuesta Bajas en Word. " & _
                                "Descripción del Error: " + ex.Message)
        Finally
            Cursor.Current = Cursors.Default
        End Try

        Return bReporte
    End Function

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs)
        'Colorear Renglón de Rojo
        Dim row As DataGridViewRow
        For Each row In dgvAlarma.Rows
            Dim cell As DataGridViewTextBoxCell = TryCast(row.Cells(2), DataGridViewTextBoxCell)
            cell.Style.BackColor = Color.MistyRose 'Puede cambiar por cualquier otro color
        Next
    End Sub

    ''' <summary>
    ''' Colorear números de vencimiento si es igual a Hoy
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmAlarmaEncuestaBajas_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown

        ' Runs on Shown, after Load has bound the grid, so the rows exist. Rows whose Vencimiento
        ' reads "Hoy" in any letter case get red text across the whole row.
        For Each row As DataGridViewRow In dgvAlarma.Rows

            If row.Cells("sVencimiento").Value = "Hoy" Then
                row.DefaultCellStyle.ForeColor = Color.Red
            End If
        Next

    End Sub


End Class
