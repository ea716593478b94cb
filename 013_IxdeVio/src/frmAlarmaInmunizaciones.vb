' Looks up children with pending vaccinations through a search command, lists them in a grid and a
' count box, and on preview fills a document template through OpenOffice or Word. The Load handler
' fills listAlarmaVacunas, sDescDelegacion and sDescLocalidad, which both report builders then
' read, so a report depends on a successful load. Both builders write the header into the
' template's first table and one numbered row per alarm into its second table. A builder's failure
' is rethrown with a Spanish message and shown by the preview click handler.
Imports BELDETOR.Framework.Util
Imports BELDETOR.Framework.Util.Constants
Imports BELDETOR.Framework.Exceptions

Public Class frmAlarmaInmunizaciones

#Region "Atributos"
    ''' <summary>
    ''' Stays empty until the search in Load succeeds; every report row comes from this list in its
    ''' order.
    ''' </summary>
    Private listAlarmaVacunas As New List(Of BELDETOR.Dto.Expediente.CartillaVacunacionExtendedDto)
    Private sDescDelegacion As String = ""
    Private sDescLocalidad As String = ""
    Private excelPath As String
#End Region
    Private Function ReporteVacunas_OO() As Object

        Dim dvRegistros As New DataView
        Dim sRuta As String
        Dim lCont As Integer
        Dim bRes As Object

        bRes = False

        Try

            Cursor.Current = Cursors.WaitCursor

            ' The file name is concatenated straight onto gsAppPath, so that path has to end with
            ' a separator.
            sRuta = gsAppPath & "rptAlarmaInmunizaciones.doc"

            Dim doc As Object = OOoTools.OpenDocumentOpenOffice(sRuta)

            ' Table index 0 is the header block; the values go into column B beside labels that
            ' are presumably in column A.
            doc.getTextTables.getByIndex(0).getCellByName("B1").String = sDescDelegacion
            doc.getTextTables.getByIndex(0).getCellByName("B2").String = sDescLocalidad
            doc.getTextTables.getByIndex(0).getCellByName("B3").String = gsCveEsquema + "-" + gsCveNumeroUnidad
            ' "MMMM" yields the full month name of today's date in the current culture.
            doc.getTextTables.getByIndex(0).getCellByName("B4").String = Format(Date.Now, "MMMM")

            lCont = 0
            ' Row 1 of the detail table is its heading, so data starts at row 2 and reuses the
            ' template's existing row; each later item first inserts one row at zero-based index
            ' lFila-1. For example, the third item has lFila=4, inserts at index 3 and then writes
            ' cells A4 to E4.
            Dim lFila As Integer = 2
            For Each alarma As BELDETOR.Dto.Expediente.CartillaVacunacionExtendedDto In listAlarmaVacunas

                If lFila > 2 Then
                    doc.getTextTables.getByIndex(1).getRows.insertByIndex(lFila - 1, 1)
                End If

                ' lCont always equals lFila-2, so column A numbers the rows 1, 2, 3 and so on.
                doc.getTextTables.getByIndex(1).getCellByName("A" + lFila.ToString()).String = CStr(lCont + 1)
                doc.getTextTables.getByIndex(1).getCellByName("B" + lFila.ToString()).String = alarma.sCURPNino.Trim()
                doc.getTextTables.getByIndex(1).getCellByName("C" + lFila.ToString()).String = alarma.sNombreCompleto.Trim()
                doc.getTextTables.getByIndex(1).getCellByName("D" + lFila.ToString()).String = alarma.sDescDosis.Trim()

                ' A missing date and a date equal to the default Date value both leave the cell
                ' blank.
                If (Not alarma.dFechaProg.HasValue OrElse alarma.dFechaProg.Value = Nothing) Then
                    doc.getTextTables.getByIndex(1).getCellByName("E" + lFila.ToString()).String = ""
                Else
                    doc.getTextTables.getByIndex(1).getCellByName("E" + lFila.ToString()).String = alarma.dFechaProg.Value.ToShortDateString
                End If

                lCont = lCont + 1

                lFila = lFila + 1

            Next alarma

            ' Only reached when every cell was written; on any error the catch throws, so this
            ' method returns True or throws.
            bRes = True

        Catch ex As Exception

            ' The caller, btnVistaPrevia_Click, shows this message in a box.
            Throw New Exception("Error al Generar el Reporte de Alarma de Vacunas en OpenOffice. " & _
                "Descripción del Error: " & ex.Message)

        Finally

            ' Runs on success and failure alike.
            OOoTools.DisconnectOpenOffice(False)

            Cursor.Current = Cursors.Default

        End Try

        Return bRes

    End Function


    ''' <summary>
    ''' The Word version of ReporteVacunas_OO: the same template, cells and rows.
    ''' </summary>
    Private Function ReporteVacunas() As Object
        Dim bRes As Object = False
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Opens the same template; Documents(1) is taken as the opened document, and Word
            ' tables and cells are indexed from 1.
            Dim oWord As Microsoft.Office.Interop.Word.Application = Reports.GetWordApplication(gsAppPath & "rptAlarmaInmunizaciones.doc")
            Dim oDoc As Microsoft.Office.Interop.Word.Document = oWord.Documents(1)

            oDoc.Tables(1).Cell(1, 2).Range.Text = sDescDelegacion
            oDoc.Tables(1).Cell(2, 2).Range.Text = sDescLocalidad
            oDoc.Tables(1).Cell(3, 2).Range.Text = gsCveEsquema + "-" + gsCveNumeroUnidad
            oDoc.Tables(1).Cell(4, 2).Range.Text = Format(Date.Now, "MMMM")

            Dim lCont As Integer = 0
            Dim lFila As Integer = 2
            For Each alarma As BELDETOR.Dto.Expediente.CartillaVacunacionExtendedDto In listAlarmaVacunas
                ' Rows.Add appends at the end of the table, while the OpenOffice version inserts
                ' after the last filled row; the two match only if the template's detail table
                ' ends at its data row.
                If lFila > 2 Then oDoc.Tables(2).Rows.Add()
                oDoc.Tables(2).Cell(lFila, 1).Range.Text = CStr(lCont + 1)
                oDoc.Tables(2).Cell(lFila, 2).Range.Text = alarma.sCURPNino.Trim()
                oDoc.Tables(2).Cell(lFila, 3).Range.Text = alarma.sNombreCompleto.Trim()
                oDoc.Tables(2).Cell(lFila, 4).Range.Text = alarma.sDescDosis.Trim()
                If (Not alarma.dFechaProg.HasValue OrElse alarma.dFechaProg.Value = Nothing) Then
                    oDoc.Tables(2).Cell(lFila, 5).Range.Text = ""
                Else
                    oDoc.Tables(2).Cell(lFila, 5).Range.Text = alarma.dFechaProg.Value.ToShortDateString
                End If
                lCont = lCont + 1
                lFila = lFila + 1
            Next alarma

            ' Word is shown only after every row is filled and is left open for the user, unlike
            ' the OpenOffice path.
            oWord.Visible = True
            bRes = True
        Catch ex As Exception
            Throw New Exception("Error al Generar el Reporte de Alarma de Vacunas en Word. " & _
                "Descripción del Error: " & ex.Message)
        Finally
            Cursor.Current = Cursors.Default
        End Try

        Return bRes
    End Function

#Region "Metodos"

    Private Sub frmAlarmaInmunizaciones_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim lstrVacunasOmitidas As New BELDETOR.Dto.Expediente.CartillaVacunacionExtendedDto
        ' The search filter combines the global gaVacunasOmitidas with the user's delegation and
        ' locality keys.
        lstrVacunasOmitidas.alVacunasOmitidas = gaVacunasOmitidas

        lstrVacunasOmitidas.sCveDelegacion = gsCveDelegacion
        lstrVacunasOmitidas.sCveLocalidad = gsCveLocalidad

        Dim lstrBuscarVacunas As New BELDETOR.Command.Alarmas.AlertBuscarVacunasCmd(lstrVacunasOmitidas)

        ' dc holds the command's error and validation messages; a non-empty collection means the
        ' search failed and no results are read.
        dc = lstrBuscarVacunas.Execute()

        If (dc.Count > 0) Then
            'Existe error
            If ErrorHandler.HasFatalErrors(dc) Then
                ' Fatal errors are sorted by severity before the error form lists them.
                dc.OrderBySeverity()
                Me.RedirectToErrorForm("Niños con vacunas pendientes de aplicarse ", _
                    "- Buscar Vacunas :", dc)
            Else
                Me.RedirectToValidationForm("Niños con vacunas pendientes de aplicarse ", _
                    "- Buscar Vacunas :", dc)
            End If
        Else
            listAlarmaVacunas = lstrBuscarVacunas.GetResultVacunas()

            sDescDelegacion = lstrBuscarVacunas.GetResultDelegacion
            sDescLocalidad = lstrBuscarVacunas.GetResultLocalidad

            ' An empty result only shows a notice, and the preview button is enabled here only
            ' when there is at least one row.
            If (listAlarmaVacunas.Count = 0) Then
                MsgBox("Todos los niños estan al corriente de la aplicación de vacunas.", _
                    MsgBoxStyle.Information, "Niños con vacunas pendientes de aplicarse")
            Else
                btnVistaPrevia.Enabled = True
            End If

            txtEntradas.Text = listAlarmaVacunas.Count

            dgvAlarma.AutoGenerateColumns = False

            ' The grid columns are mapped to DTO properties by position, so the designer's column
            ' order must match these four indexes.
            Dim dtResult As DataTable = ListToTable(Of BELDETOR.Dto.Expediente.CartillaVacunacionExtendedDto).ListToDatatable(listAlarmaVacunas)

            dgvAlarma.AutoGenerateColumns = False

            dgvAlarma.Columns(0).DataPropertyName = "sCURPNino"
            dgvAlarma.Columns(1).DataPropertyName = "sNombreCompleto"
            dgvAlarma.Columns(2).DataPropertyName = "sDescDosis"
            dgvAlarma.Columns(3).DataPropertyName = "dFechaProg"
            dgvAlarma.DataSource = dtResult

            dgvAlarma.Refresh()

        End If

    End Sub

    Private Sub btnVistaPrevia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVistaPrevia.Click
        Try
            ' OpenOffice takes precedence when it is installed; Word is used only if OpenOffice is
            ' absent and either the Word ProgID or a .docx association is found.
            If (OOoTools.IsAppInstalled("OpenOffice.org.doc")) Then
                ReporteVacunas_OO()
            Else
                If (OOoTools.IsAppInstalled("Word.Application") Or OOoTools.IsAppInstalled(".docx")) Then
                    Me.ReporteVacunas()
                Else
                    MsgBox("No cuenta con Office u OpenOffice Instalado", MsgBoxStyle.Critical, "BELDETOR Reportes")
                End If
            End If
        Catch exMs As Exception
            ' Catches the wrapped exceptions from either report builder.
            MsgBox(exMs.Message, MsgBoxStyle.Critical, "Alarma Vacunas")
        End Try
    End Sub
#End Region
End Class
