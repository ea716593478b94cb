Imports BELDETOR.Dto
Imports BELDETOR.Framework.Util

Partial Public Class frmListaAsegurado

    ''' <summary>
    ''' The Word version of ReporteAsegurados_OO: the same template, bookmarks and second table
    ''' (Word counts tables and cells from 1), one row per tutor from row 2.
    ''' </summary>
    Private Function ReporteAsegurados() As Boolean
        ' The function's name is its return value; setting it to False first makes the empty-list
        ' exit below, and any path that never reaches the end, return False without Word being
        ' opened.
        ReporteAsegurados = False
        Try
            ' The wait cursor is put back in Finally, so it is restored after the empty-list exit
            ' and after a failure as well as after success.
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            If listAsegurados.Count = 0 Then
                MsgBox("No hay información de Tutores", MsgBoxStyle.Information, "Lista de Tutores")
                Exit Function
            End If

            ' The template is taken from the application folder, and the code then treats the
            ' first document open in that Word instance as the report to fill.
            Dim wdApp As Microsoft.Office.Interop.Word.Application = Reports.GetWordApplication(gsAppPath & "rptListadoAsegurados.doc")
            Dim wdDoc As Microsoft.Office.Interop.Word.Document = wdApp.Documents.Item(1)

            wdDoc.Bookmarks.Item("Delegacion").Range.Text = gsDescDelegacion
            wdDoc.Bookmarks.Item("Localidad").Range.Text = gsDescLocalidad
            wdDoc.Bookmarks.Item("Guarderia").Range.Text = gsCveEsquema & gsCveNumeroUnidad & " " & gsDescUnidad

            Dim tabla As Microsoft.Office.Interop.Word.Table = wdDoc.Tables.Item(2)
            ' Row 1 of the table is left alone and row 2 is filled first; a row is appended only
            ' from the second tutor on, so 3 tutors fill rows 2, 3 and 4 and add two rows.
            Dim nRow As Integer = 2
            For s As Integer = 0 To listAsegurados.Count - 1
                If nRow > 2 Then tabla.Rows.Add()
                With listAsegurados(s)
                    ' The first column numbers tutors from 1, taken from the zero-based list
                    ' index.
                    tabla.Cell(nRow, 1).Range.Text = CStr(s + 1)
                    tabla.Cell(nRow, 2).Range.Text = .sNSS
                    tabla.Cell(nRow, 3).Range.Text = .sCURP
                    tabla.Cell(nRow, 4).Range.Text = .sApellidoPaterno.Trim + " " + .sApellidoMaterno.Trim + " " + .sNombre.Trim
                    tabla.Cell(nRow, 5).Range.Text = .sDomicilio.Trim
                    tabla.Cell(nRow, 6).Range.Text = .sCodigoPostal.Trim
                    tabla.Cell(nRow, 7).Range.Text = .sTelefono.Trim
                    tabla.Cell(nRow, 8).Range.Text = .sDescEntidadFederativa.Trim
                    tabla.Cell(nRow, 9).Range.Text = .sDescMunicipio.Trim
                    tabla.Cell(nRow, 10).Range.Text = .sNinosDependientes.Trim
                End With
                nRow += 1
            Next
            ' Word is made visible only after every row is written.
            wdApp.Visible = True

            ReporteAsegurados = True
        Catch exc As Exception
            ' The failure is rethrown as a new exception that carries only the message text, so
            ' callers see neither the original exception type nor its stack trace.
            Throw New Exception("Error al Generar el Reporte de Listado de Tutores en Word. Descripción del Error: " & exc.Message)
        Finally
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End Try
    End Function

End Class
