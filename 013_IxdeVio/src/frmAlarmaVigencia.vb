' Loads the records whose verification is pending for the configured delegation and locality,
' shows them in a grid and fills a document template with them on request. The load handler runs
' the search command. If the command reports messages, it hands them to the error or validation
' form; otherwise it stores the results in the three fields and binds the grid. The preview button
' chooses OpenOffice when it is registered, otherwise Word. Both report methods read the fields
' set at load and fill the same template: a header table, then one row per record in the second
' table.
Imports BELDETOR.Dto
Imports BELDETOR.Dto.ControlPoblacion
Imports BELDETOR.Command
Imports BELDETOR.Command.Alarmas
Imports BELDETOR.Framework
Imports BELDETOR.Framework.Util
Imports BELDETOR.Framework.Exceptions

Partial Public Class frmAlarmaVigencia


    ''' <summary>
    ''' Starts as an empty list, so the count and the report loops still work when the load handler
    ''' never replaces it.
    ''' </summary>
    Private listAlarmaVigencias As New List(Of AseguradoDto)
    Private sDescDelegacion As String = ""
    Private sDescLocalidad As String = ""

    ''' <summary>
    ''' Fills the template through OpenOffice and returns True when done. Any failure comes out as
    ''' an exception whose message starts with a report-specific prefix.
    ''' </summary>
    Private Function ReporteVigencias_OO() As Object
        Dim rptView As New DataView
        ReporteVigencias_OO = False
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim sFile As String = Constants.gsAppPath & "rptAlarmaVigencia.doc"
            Dim mdocOO As Object = OOoTools.OpenDocumentOpenOffice(sFile)
            Dim sSemana As String
            Dim iFila As Integer

            ' Splits the month into halves: days 1–15 give "Primer periodo", and days 16 to the
            ' end give "Segundo periodo". The month name is formatted with "MMMM" in the current
            ' culture.
            If DateTime.Now.Day > 15 Then
                sSemana = "Segundo periodo de " & Format(DateTime.Now, "MMMM")
            Else
                sSemana = "Primer periodo de " & Format(DateTime.Now, "MMMM")
            End If

            mdocOO.getTextTables().getByIndex(0).getCellByName("B1").String = sDescDelegacion
            mdocOO.getTextTables().getByIndex(0).getCellByName("B2").String = sDescLocalidad
            mdocOO.getTextTables().getByIndex(0).getCellByName("B3").String = Constants.gsCveEsquema & "-" & Constants.gsCveNumeroUnidad
            mdocOO.getTextTables().getByIndex(0).getCellByName("B4").String = sSemana

            'Insertar filas
            iFila = 0
            Dim j As Integer
            ' Row 1 of the second table is the header, so data starts at row 2. The template
            ' already has one empty data row, so a row is inserted only from the second record on.
            ' For example, record index 1 gives j = 3 and inserts at zero-based index 2, which
            ' becomes row 3, and then cells A3 to E3 are filled.
            j = 2
            Do While (iFila < listAlarmaVigencias.Count)
                If j > 2 Then
                    mdocOO.getTextTables.getByIndex(1).getRows.insertByIndex(j - 1, 1)
                End If
                mdocOO.getTextTables().getByIndex(1).getCellByName("A" & j.ToString).String = CStr(iFila + 1)
                mdocOO.getTextTables().getByIndex(1).getCellByName("B" & j.ToString).String = listAlarmaVigencias(iFila).sNSS
                mdocOO.getTextTables().getByIndex(1).getCellByName("C" & j.ToString).String = listAlarmaVigencias(iFila).sCURP
                mdocOO.getTextTables().getByIndex(1).getCellByName("D" & j.ToString).String = listAlarmaVigencias(iFila).sNombre
                ' GetValueOrDefault on an empty date gives DateTime.MinValue, so an empty date and
                ' an explicit MinValue both leave the cell blank.
                If listAlarmaVigencias(iFila).dFechaUltimaVerificacion.GetValueOrDefault() = Nothing Then
                    mdocOO.getTextTables().getByIndex(1).getCellByName("E" & j.ToString).String = ""
                Else
                    mdocOO.getTextTables().getByIndex(1).getCellByName("E" & j.ToString).String = listAlarmaVigencias(iFila).dFechaUltimaVerificacion.Value.ToShortDateString
                End If
                iFila += 1
                j += 1
            Loop

            ReporteVigencias_OO = True
        Catch ex As Exception
            Throw New Exception("Error al Generar el Reporte de Alarma de Vigencias en OpenOffice. Descripción del Error: " & ex.Message())
        Finally
            ' Runs on success and on failure, so the OpenOffice connection is released and the
            ' cursor restored even when a cell write throws.
            OOoTools.DisconnectOpenOffice(False)
            Cursor.Current = Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' The Word version of ReporteVigencias_OO: the same template, cells and rows.
    ''' </summary>
    Private Function ReporteVigencias() As Object
        ' Word tables use 1-based (row, column) indexes, so Cell(1, 2) here is the same cell as
        ' "B1" in the OpenOffice version.
        ReporteVigencias = False
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim oWord As Microsoft.Office.Interop.Word.Application = Reports.GetWordApplication(Constants.gsAppPath & "rptAlarmaVigencia.doc")
            Dim oDoc As Microsoft.Office.Interop.Word.Document = oWord.Documents(1)
            Dim sSemana As String

            If DateTime.Now.Day > 15 Then
                sSemana = "Segundo periodo de " & Format(DateTime.Now, "MMMM")
            Else
                sSemana = "Primer periodo de " & Format(DateTime.Now, "MMMM")
            End If

            oDoc.Tables(1).Cell(1, 2).Range.Text = sDescDelegacion
            oDoc.Tables(1).Cell(2, 2).Range.Text = sDescLocalidad
            oDoc.Tables(1).Cell(3, 2).Range.Text = Constants.gsCveEsquema & "-" & Constants.gsCveNumeroUnidad
            oDoc.Tables(1).Cell(4, 2).Range.Text = sSemana

            Dim j As Integer = 2
            For iFila As Integer = 0 To listAlarmaVigencias.Count - 1
                ' Rows.Add without an argument appends at the end, which matches the OpenOffice
                ' insert at j - 1 because each new row goes after the last filled one.
                If j > 2 Then oDoc.Tables(2).Rows.Add()
                oDoc.Tables(2).Cell(j, 1).Range.Text = CStr(iFila + 1)
                oDoc.Tables(2).Cell(j, 2).Range.Text = listAlarmaVigencias(iFila).sNSS
                oDoc.Tables(2).Cell(j, 3).Range.Text = listAlarmaVigencias(iFila).sCURP
                oDoc.Tables(2).Cell(j, 4).Range.Text = listAlarmaVigencias(iFila).sNombre
                If listAlarmaVigencias(iFila).dFechaUltimaVerificacion.GetValueOrDefault() = Nothing Then
                    oDoc.Tables(2).Cell(j, 5).Range.Text = ""
                Else
                    oDoc.Tables(2).Cell(j, 5).Range.Text = listAlarmaVigencias(iFila).dFechaUltimaVerificacion.Value.ToShortDateString
                End If
                j += 1
            Next

            ' Word is made visible only after every cell is written, so the user sees the finished
            ' document.
            oWord.Visible = True
            ReporteVigencias = True
        Catch ex As Exception
            Throw New Exception("Error al Generar el Reporte de Alarma de Vigencias en Word. Descripción del Error: " & ex.Message())
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function

    Private Sub frmAlarmaVigencia_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim aseguradoExDto As New AseguradoExtendedDto

        aseguradoExDto.sCveDelegacion = Constants.gsCveDelegacion
        aseguradoExDto.sCveLocalidad = Constants.gsCveLocalidad

        Dim alertBuscarVigenciasCmd As New AlertBuscarVigenciasCmd(aseguradoExDto)

        ' A non-empty message collection means the search did not complete normally. Fatal
        ' messages are sorted by severity before going to the error form, and non-fatal ones go to
        ' the validation form. In both cases the fields stay unset and this handler does not
        ' enable the preview button.
        dc = alertBuscarVigenciasCmd.Execute()
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Tutores que faltan de verificar sus derechos ", "- Buscar Vigencias :", dc)
            Else
                RedirectToValidationForm("Tutores que faltan de verificar sus derechos ", "- Buscar Vigencias :", dc)
            End If
        Else
            listAlarmaVigencias = alertBuscarVigenciasCmd.GetResultVigencias
            sDescDelegacion = alertBuscarVigenciasCmd.GetResultDelegacion
            sDescLocalidad = alertBuscarVigenciasCmd.GetResultLocalidad

            ' An empty result only shows an information message. The preview button is enabled
            ' only when there is at least one record to print.
            If listAlarmaVigencias.Count = 0 Then
                MsgBox("Todos los tutores han verificado su vigencia en tiempo.", MsgBoxStyle.Information, "Tutores que faltan de verificar sus derechos")
            Else
                btnVistaPrevia.Enabled = True
            End If

            txtEntradas.Text = CStr(listAlarmaVigencias.Count)
            Dim dt As DataTable = ListToTable(Of AseguradoDto).ListToDatatable(listAlarmaVigencias)

            ' Grid columns are bound by position to the record's property names, so reordering the
            ' designer's columns changes which value each column shows.
            dgvAlarma.Columns(0).DataPropertyName = "sNSS"
            dgvAlarma.Columns(1).DataPropertyName = "sCURP"
            dgvAlarma.Columns(2).DataPropertyName = "sNombre"
            dgvAlarma.Columns(3).DataPropertyName = "dFechaUltimaVerificacion"
            dgvAlarma.DataSource = dt
            dgvAlarma.Refresh()
        End If

    End Sub

    Private Sub btnVistaPrevia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVistaPrevia.Click
        Try
            ' OpenOffice wins when both suites are present. Word is detected by its ProgID or by
            ' the .docx association, and because Or does not short-circuit, both checks always
            ' run.
            If OOoTools.IsAppInstalled("OpenOffice.org.doc") Then
                ReporteVigencias_OO()
            ElseIf OOoTools.IsAppInstalled("Word.Application") Or OOoTools.IsAppInstalled(".docx") Then
                ReporteVigencias()
            Else
                MsgBox("No cuenta con Office u OpenOffice Instalado", MsgBoxStyle.Critical, "BELDETOR Reportes")
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Alarma Vigencias")
        End Try
    End Sub

End Class
