Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Command.Bajas
Imports BELDETOR.Dto.Bajas
Imports BELDETOR.Framework.Util

Partial Public Class frmBajaReporte

    ''' <summary>The messages of the last command the form ran (ReporteBajas_OO, ReporteBajas).</summary>
    Private g_ResultValidation As ExceptionList

    ''' <summary>
    ''' The Word version of ReporteBajas_OO: the same query, template, bookmarks and table (Word
    ''' counts tables and cells from 1), one row per withdrawal from row 2.
    ''' </summary>
    Private Function ReporteBajas() As Boolean
        ReporteBajas = False
        Dim sTipoBaja As String = ""
        Dim sTipoBajaText As String = ""
        If rbDefinitivo.Checked = True Then
            sTipoBaja = "01"
            sTipoBajaText = "DEFINITIVAS"
        ElseIf rbTemporal.Checked = True Then
            sTipoBaja = "02"
            sTipoBajaText = "TEMPORALES"
        End If

        Dim oBaja As New BajaExtendedDto
        ' Only the date part of each picker is sent, so the query covers whole days from the first
        ' date to the last.
        oBaja.dFechaInicio = dtFechaInicial.Value.Date
        oBaja.dFechaFin = dtFechaFinal.Value.Date
        oBaja.sCveTipoBaja = sTipoBaja
        ' Delegation and locality come from the global Constants, so the query only covers this
        ' unit's withdrawals.
        oBaja.sCveDelegacion = Constants.gsCveDelegacion
        oBaja.sCveLocalidad = Constants.gsCveLocalidad

        Dim oBajas As New List(Of BajaExtendedDto)
        Dim oBajaAdaptor As New BajasReporteBajasCmd(oBaja)
        ' The messages are kept in g_ResultValidation. Any message, fatal or not, ends the report
        ' before Word is opened. Fatal ones are sorted by severity before the error form shows
        ' them.
        g_ResultValidation = oBajaAdaptor.Execute
        If g_ResultValidation.Count > 0 Then
            If ErrorHandler.HasFatalErrors(g_ResultValidation) Then
                g_ResultValidation.OrderBySeverity()
                Me.RedirectToErrorForm("Reporte de Bajas", "- Reporte Bajas :", g_ResultValidation)
            Else
                Me.RedirectToValidationForm("Reporte de Bajas", "- Reporte Bajas :", g_ResultValidation)
            End If
            Exit Function
        End If

        ' The empty list created above is replaced here by the command's result.
        oBajas = oBajaAdaptor.GetResultBajas
        ' With no withdrawals in the period, the user is told and the function returns False
        ' without starting Word.
        If oBajas.Count = 0 Then
            MsgBox("No existen bajas registradas en el periodo seleccionado.", MsgBoxStyle.Information, "Reporte de Bajas")
            Exit Function
        End If

        Try
            ' The wait cursor is put back in Finally, so it is reset even when filling the
            ' document throws.
            Cursor.Current = Cursors.WaitCursor
            Dim wdApp As Microsoft.Office.Interop.Word.Application = Reports.GetWordApplication(Constants.gsAppPath & "rptBajas.doc")
            ' The report is taken as the first document of the application returned for the
            ' template.
            Dim wdDoc As Microsoft.Office.Interop.Word.Document = wdApp.Documents.Item(1)

            wdDoc.Bookmarks.Item("TipoBaja").Range.Text = sTipoBajaText
            wdDoc.Bookmarks.Item("Delegacion").Range.Text = oBajaAdaptor.GetResultDelegacion
            wdDoc.Bookmarks.Item("Localidad").Range.Text = oBajaAdaptor.GetResultLocalidad
            ' The unit is shown as the scheme and the unit number joined by a hyphen.
            wdDoc.Bookmarks.Item("Guarderia").Range.Text = Constants.gsCveEsquema & "-" & Constants.gsCveNumeroUnidad
            wdDoc.Bookmarks.Item("Periodo").Range.Text = "del " & dtFechaInicial.Value.Date.ToShortDateString & " al " & dtFechaFinal.Value.Date.ToShortDateString

            Dim tabla As Microsoft.Office.Interop.Word.Table = wdDoc.Tables.Item(2)
            ' The first withdrawal goes into the template's row 2, and each later one adds a row
            ' first. With 3 withdrawals, rows 2, 3 and 4 are filled and two rows are added.
            Dim iRenglon As Integer = 2
            For i As Integer = 0 To oBajas.Count - 1
                If iRenglon > 2 Then tabla.Rows.Add()
                With oBajas(i)
                    ' Rows are numbered from 1 (i + 1), independent of the table row index.
                    tabla.Cell(iRenglon, 1).Range.Text = CStr(i + 1)
                    tabla.Cell(iRenglon, 2).Range.Text = .sApellidoPaterno & " " & .sApellidoMaterno & " " & .sNombre
                    tabla.Cell(iRenglon, 3).Range.Text = .sCURPNino
                    ' DateTime.MinValue marks a missing date. A missing enrollment leaves the cell
                    ' blank, while a missing re-entry (cell 7) shows the "  /  /  " placeholder.
                    tabla.Cell(iRenglon, 4).Range.Text = If(.dFechaInscripcion = DateTime.MinValue, "", CStr(.dFechaInscripcion))
                    tabla.Cell(iRenglon, 5).Range.Text = .sDescripcionSala
                    tabla.Cell(iRenglon, 6).Range.Text = CStr(.dFechaBaja)
                    tabla.Cell(iRenglon, 7).Range.Text = If(.dFechaReingreso = DateTime.MinValue, "  /  /  ", CStr(.dFechaReingreso))
                    tabla.Cell(iRenglon, 8).Range.Text = .sDescripcionMotivo
                End With
                iRenglon += 1
            Next
            ' Word is shown only after every row is filled; saving or printing is left to the
            ' user.
            wdApp.Visible = True
            Return True
        Catch ex As Exception
            ' Any failure is raised again as a plain Exception that carries only the original
            ' message inside the Spanish text.
            Throw New Exception("Error al Generar el Reporte de Bajas en Word. Descripción del Error: " & ex.Message)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function

End Class
