' Lists the insured people whose SINDO loss of coverage raises an alarm for the current delegation
' and locality, shows them in a grid and prints them through a document template. On load, a
' search command is run with the global delegation and locality keys. Any message from it sends
' the user to an error or validation form; otherwise its list and the two descriptions are stored
' in fields. The preview button later passes those fields to either the OpenOffice or the Word
' report builder, and both builders fill the same two-table template.
Imports BELDETOR.Command
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dto
Imports BELDETOR.Dto.ControlPoblacion
Imports BELDETOR.Command.Alarmas
Imports BELDETOR.Framework.Util

Public Class frmAlarmaBajasSINDO

#Region "Atributos"
    ''' <summary>
    ''' Filled only by the load handler and read by both report builders; it starts empty, so a
    ''' report built before a successful load fills only the header table.
    ''' </summary>
    Private listAlarmaBajaSINDO As List(Of AseguradoExtendedDto) = New List(Of AseguradoExtendedDto)
    ''' <summary>
    ''' Written to header cell B1 (row 1, column 2 in Word), as the locality description below is to
    ''' B2; both keep the empty default if the search returned messages.
    ''' </summary>
    Private sDescDelegacion As String = ""
    Private sDescLocalidad As String = ""
#End Region

#Region "Reportes"

    ''' <summary>
    ''' Fills the template through OpenOffice. The flag is set in Finally, so a normal return is
    ''' always True, while a failure surfaces as the rewrapped exception instead of a return value.
    ''' </summary>
    Private Function ReporteBajaSINDO_OO() As Object
        Dim ReporteBajaSINDO_OOIrr = False
        Dim oDocumentoOO As Object
        Dim sRuta As String
        Dim j, i As Integer

        Try
            sRuta = gsAppPath & "rptAlarmaBajaSINDO.doc"

            oDocumentoOO = OOoTools.OpenDocumentOpenOffice(sRuta)

            ' Table 0 is the header: column B rows 1 to 4 get delegation, locality, scheme-unit
            ' key and the current month name, which "MMMM" spells in the current culture.
            oDocumentoOO.getTextTables().getByIndex(0).getCellByName("B1").String = sDescDelegacion
            oDocumentoOO.getTextTables().getByIndex(0).getCellByName("B2").String = sDescLocalidad
            oDocumentoOO.getTextTables().getByIndex(0).getCellByName("B3").String = gsCveEsquema & "-" & gsCveNumeroUnidad
            oDocumentoOO.getTextTables().getByIndex(0).getCellByName("B4").String = Format(DateTime.Now, "MMMM")

            j = 0
            ' i is the document row, starting at 2 below the column titles; j counts list items in
            ' step with the For Each, so listAlarmaBajaSINDO(j) is the same item as aseguradoDto.
            i = 2
            For Each aseguradoDto As AseguradoExtendedDto In listAlarmaBajaSINDO

                ' The template has one blank data row, used by the first item; each later item
                ' first inserts a row at zero-based index i-1, so the third item (i=4) creates the
                ' row addressed as A4.
                If i > 2 Then
                    oDocumentoOO.getTextTables().getByIndex(1).getRows().insertByIndex(i - 1, 1)
                End If
                oDocumentoOO.getTextTables().getByIndex(1).getCellByName("A" + i.ToString).String = listAlarmaBajaSINDO(j).sNSS
                oDocumentoOO.getTextTables().getByIndex(1).getCellByName("B" + i.ToString).String = listAlarmaBajaSINDO(j).sCURP
                oDocumentoOO.getTextTables().getByIndex(1).getCellByName("C" + i.ToString).String = listAlarmaBajaSINDO(j).sNombre

                If aseguradoDto.dFechaBajaSINDO = Nothing Then
                    oDocumentoOO.getTextTables().getByIndex(1).getCellByName("D" + i.ToString).String = ""
                Else
                    oDocumentoOO.getTextTables().getByIndex(1).getCellByName("D" + i.ToString).String = listAlarmaBajaSINDO(j).dFechaBajaSINDO.Value.ToShortDateString
                End If

                ' CDate converts the stored text, and comparing with Nothing tests for the default
                ' date 01/01/0001; a non-date string raises an error that the Catch rewraps, and
                ' otherwise the original text is written unchanged.
                If CDate(aseguradoDto.sUltimoDiaServicio) = Nothing Then
                    oDocumentoOO.getTextTables().getByIndex(1).getCellByName("E" + i.ToString).String = ""
                Else
                    oDocumentoOO.getTextTables().getByIndex(1).getCellByName("E" + i.ToString).String = listAlarmaBajaSINDO(j).sUltimoDiaServicio
                End If

                ' A count equal to its type's default value is printed as a blank cell.
                If aseguradoDto.iDiasRestantes = Nothing Then
                    oDocumentoOO.getTextTables().getByIndex(1).getCellByName("F" + i.ToString).String = ""
                Else
                    oDocumentoOO.getTextTables().getByIndex(1).getCellByName("F" + i.ToString).String = listAlarmaBajaSINDO(j).iDiasRestantes.ToString
                End If
                i = i + 1
                j = j + 1
            Next
        Catch ex As Exception
            ' Only the original message text is carried into the new exception.
            Throw New Exception("Error al Generar el Reporte de alarma baja SINDO en OpenOffice. Descripción del Error: " & ex.Message)
        Finally
            ReporteBajaSINDO_OOIrr = True

            oDocumentoOO = Nothing
            ' Runs in Finally, so the OpenOffice connection is released and the cursor restored
            ' whether or not filling succeeded.
            OOoTools.DisconnectOpenOffice(False)
            Cursor.Current = Cursors.Default
        End Try

        Return ReporteBajaSINDO_OOIrr

    End Function


    ''' <summary>
    ''' The Word version of ReporteBajaSINDO_OO: the same template, cells and rows.
    ''' </summary>
    Private Function ReporteBajaSINDO() As Object
        Dim bReporte As Object = False
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim oWord As Microsoft.Office.Interop.Word.Application = Reports.GetWordApplication(gsAppPath & "rptAlarmaBajaSINDO.doc")
            Dim oDoc As Microsoft.Office.Interop.Word.Document = oWord.Documents(1)

            ' Word cells are addressed as (row, column) from 1, so Cell(1, 2) is the same cell as
            ' B1 in the OpenOffice version.
            oDoc.Tables(1).Cell(1, 2).Range.Text = sDescDelegacion
            oDoc.Tables(1).Cell(2, 2).Range.Text = sDescLocalidad
            oDoc.Tables(1).Cell(3, 2).Range.Text = gsCveEsquema & "-" & gsCveNumeroUnidad
            oDoc.Tables(1).Cell(4, 2).Range.Text = Format(DateTime.Now, "MMMM")

            Dim i As Integer = 2
            For Each aseguradoDto As AseguradoExtendedDto In listAlarmaBajaSINDO
                ' Rows.Add appends at the end of the table, which equals the OpenOffice insert at
                ' i-1 because rows are filled strictly in order.
                If i > 2 Then oDoc.Tables(2).Rows.Add()
                oDoc.Tables(2).Cell(i, 1).Range.Text = aseguradoDto.sNSS
                oDoc.Tables(2).Cell(i, 2).Range.Text = aseguradoDto.sCURP
                oDoc.Tables(2).Cell(i, 3).Range.Text = aseguradoDto.sNombre

                If aseguradoDto.dFechaBajaSINDO = Nothing Then
                    oDoc.Tables(2).Cell(i, 4).Range.Text = ""
                Else
                    oDoc.Tables(2).Cell(i, 4).Range.Text = aseguradoDto.dFechaBajaSINDO.Value.ToShortDateString
                End If

                If CDate(aseguradoDto.sUltimoDiaServicio) = Nothing Then
                    oDoc.Tables(2).Cell(i, 5).Range.Text = ""
                Else
                    oDoc.Tables(2).Cell(i, 5).Range.Text = aseguradoDto.sUltimoDiaServicio
                End If

                If aseguradoDto.iDiasRestantes = Nothing Then
                    oDoc.Tables(2).Cell(i, 6).Range.Text = ""
                Else
                    oDoc.Tables(2).Cell(i, 6).Range.Text = aseguradoDto.iDiasRestantes.ToString
                End If
                i = i + 1
            Next

            ' The window is shown only after every cell is written, and Word is left open for the
            ' user rather than disconnected.
            oWord.Visible = True
            bReporte = True
        Catch ex As Exception
            Throw New Exception("Error al Generar el Reporte de alarma baja SINDO en Word. Descripción del Error: " & ex.Message)
        Finally
            Cursor.Current = Cursors.Default
        End Try

        Return bReporte
    End Function

#End Region

#Region "Load & Actions"

    ''' <summary>
    ''' The returned value's Count decides the path: any entry means problems, sorted by severity
    ''' and sent to the error form when fatal, else to the validation form; results are read only
    ''' when it is empty.
    ''' </summary>
    Private Sub frmAlarmaBajasSINDO_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim aseguradoDto As AseguradoExtendedDto
        Dim listDataGrid As DataTable
        Dim alertBuscarBajaSINDO As AlertBuscarBajaSINDOCmd

        aseguradoDto = New AseguradoExtendedDto
        aseguradoDto.sCveDelegacion = gsCveDelegacion
        aseguradoDto.sCveLocalidad = gsCveLocalidad

        alertBuscarBajaSINDO = New AlertBuscarBajaSINDOCmd(aseguradoDto)
        dc = alertBuscarBajaSINDO.Execute

        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) = True Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Tutores en período de conservación de derechos ", "- Buscar Bajas SINDO :", dc)
            Else
                RedirectToValidationForm("Tutores en período de conservación de derechos ", "- Buscar Bajas SINDO :", dc)
            End If
        Else
            listAlarmaBajaSINDO = alertBuscarBajaSINDO.GetResultBajaSINDO
            sDescDelegacion = alertBuscarBajaSINDO.GetResultDelegacion
            sDescLocalidad = alertBuscarBajaSINDO.GetResultLocalidad

            If listAlarmaBajaSINDO.Count = 0 Then
                MsgBox("No hay tutores en período de conservación de derechos.", MsgBoxStyle.Information, "Tutores en período de conservación de derechos")
            Else
                ' Preview is enabled only when at least one row exists.
                btnVistaPrevia.Enabled = True
            End If

            txtEntradas.Text = listAlarmaBajaSINDO.Count
            ' Grid columns bind by property name, so renaming these DTO properties breaks the
            ' grid; the CURP is printed in the report but not shown here.
            listDataGrid = ListToTable(Of AseguradoExtendedDto).ListToDatatable(listAlarmaBajaSINDO)
            dgvAlarma.Columns(0).DataPropertyName = "sNSS"
            dgvAlarma.Columns(1).DataPropertyName = "sNombre"
            dgvAlarma.Columns(2).DataPropertyName = "dFechaBajaSINDO"
            dgvAlarma.Columns(3).DataPropertyName = "sUltimoDiaServicio"
            dgvAlarma.Columns(4).DataPropertyName = "iDiasRestantes"
            dgvAlarma.DataSource = listDataGrid

            dgvAlarma.Refresh()
            dgvAlarma.AutoGenerateColumns = False

        End If

    End Sub

    Private Sub btnVistaPrevia_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnVistaPrevia.Click

        ' OpenOffice is checked first, so it is used when both suites are installed; Word is used
        ' when either its automation class or the .docx type is registered.
        If OOoTools.IsAppInstalled("OpenOffice.org.doc") Then
            ReporteBajaSINDO_OO()
        ElseIf OOoTools.IsAppInstalled("Word.Application") Or OOoTools.IsAppInstalled(".docx") Then
            ReporteBajaSINDO()
        Else
            MsgBox("No cuenta con Office u OpenOffice Instalado", MsgBoxStyle.Critical, "BELDETOR Reportes")
        End If

    End Sub

    Private Sub dgvAlarma_CellContentClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvAlarma.CellContentClick

    End Sub

#End Region


End Class
