Imports BELDETOR.Framework.Util

Partial Public Class frmBajasPersonal

    ''' <summary>
    ''' The Word version of ReporteBajaPersonal_OO: the same template, bookmarks and table (Word
    ''' counts tables and cells from 1), one row per departure from row 3.
    ''' </summary>
    Private Function ReporteBajaPersonal() As Boolean

        ' Stays False unless the whole table is filled.
        Dim bExito As Boolean = False

        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            ' This check sits inside Try, so Exit Function still runs Finally and resets the
            ' cursor. The function then returns its default False.
            If listBajasPersonal.Count = 0 Then
                MsgBox("No hay información de Bajas de Personal", MsgBoxStyle.Information, "Bajas de Personal")
                Exit Function
            End If

            Dim wdApp As Microsoft.Office.Interop.Word.Application = Reports.GetWordApplication(gsAppPath & "rptBajasPersonal.doc")
            Dim wdDoc As Microsoft.Office.Interop.Word.Document = wdApp.Documents.Item(1)

            wdDoc.Bookmarks.Item("Delegacion").Range.Text = gsDescDelegacion
            wdDoc.Bookmarks.Item("Localidad").Range.Text = gsDescLocalidad
            ' Scheme and unit number are joined with no separator, followed by a space and the
            ' unit's description.
            wdDoc.Bookmarks.Item("Guarderia").Range.Text = gsCveEsquema + gsCveNumeroUnidad + " " + gsDescUnidad

            Dim tabla As Microsoft.Office.Interop.Word.Table = wdDoc.Tables.Item(2)
            ' The first departure goes into the template's row 3, and each later one adds a row
            ' first. With 2 departures, rows 3 and 4 are filled and one row is added.
            Dim iRowNumber As Integer = 3
            Dim intI As Integer
            For intI = 0 To listBajasPersonal.Count - 1
                If iRowNumber > 3 Then tabla.Rows.Add()
                With listBajasPersonal.Item(intI)
                    tabla.Cell(iRowNumber, 1).Range.Text = CStr(intI + 1)
                    ' Every text field is trimmed before it is written to its cell.
                    tabla.Cell(iRowNumber, 2).Range.Text = .sNombreCompleto.Trim()
                    tabla.Cell(iRowNumber, 3).Range.Text = .sDescCategoria.Trim()
                    tabla.Cell(iRowNumber, 4).Range.Text = .sDescSala.Trim()
                    tabla.Cell(iRowNumber, 5).Range.Text = .sCurp.Trim()
                    tabla.Cell(iRowNumber, 6).Range.Text = .sNss.Trim()
                    tabla.Cell(iRowNumber, 7).Range.Text = .sDomicilio.Trim()
                    ' A date equal to Nothing (DateTime.MinValue) leaves the cell blank. IIf
                    ' evaluates both branches, and ToShortDateString on the default date does not
                    ' fail.
                    tabla.Cell(iRowNumber, 8).Range.Text = IIf(.dFechaAlta <> Nothing, .dFechaAlta.ToShortDateString(), "")
                    tabla.Cell(iRowNumber, 9).Range.Text = IIf(.dFechaBaja <> Nothing, .dFechaBaja.ToShortDateString(), "")
                End With
                iRowNumber += 1
            Next
            wdApp.Visible = True
            bExito = True

        Catch ex As Exception
            ' Any failure is raised again with only the original message inside the Spanish text.
            Throw New Exception("Error al Generar el Reporte de Bajas de Personal en Word. Descripción del Error: " + ex.Message)
        Finally
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End Try
        Return bExito

    End Function

End Class
