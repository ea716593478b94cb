Imports BELDETOR.Framework.Util
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dto

Partial Public Class frmReportesPersonal

    ''' <summary>
    ''' The Word version of ReporteIndPersContratado_OO: the same template and tables (Word counts
    ''' tables and cells from 1): the header, one row per entry of listRptIndPersContratado, the
    ''' totals.
    ''' </summary>
    Private Function ReporteIndPersContratado() As Boolean
        ' success is set to True only after the last cell is filled and Word is shown. Any
        ' exception leaves it False, reports the message in a box, and the function returns False.
        Dim success As Boolean = False
        ' These running totals go to table 3 after the loop. iTotalPlantAux adds
        ' iPlazasNoCubiertas with its sign, so entries of +2 and -1 give a total of 1.
        Dim iTotalPlantTeo = 0
        Dim iTotalPlantPC = 0
        Dim iTotalPlantAux = 0
        Dim iTotalAsistencias = 0
        Dim iTotalFaltas = 0

        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' Reports.GetWordApplication is given the template path under gsAppPath. The code then
            ' fills the first document in that application's Documents collection.
            Dim wdApp As Microsoft.Office.Interop.Word.Application = Reports.GetWordApplication(gsAppPath + "rptMensualIndPersonalContratado.doc")
            Dim wdDoc As Microsoft.Office.Interop.Word.Document = wdApp.Documents.Item(1)

            ' In header table 1, column 2 of rows 2, 4 and 6 gets the delegation key and name, the
            ' unit key and name, and the shift text.
            With wdDoc.Tables.Item(1)
                .Cell(2, 2).Range.Text = gsCveDelegacion + " " + Trim(gsDescDelegacion)
                .Cell(4, 2).Range.Text = gsCveNumeroUnidad + " " + Trim(gsDescUnidad)
                .Cell(6, 2).Range.Text = Trim(cbTurno.Text)
            End With

            ' Data starts at row 2 of table 2, and numRows tracks the row being filled. The
            ' template already holds row 2, so a row is added only from the second entry on. With
            ' three entries, rows 2 to 4 are filled and two rows are added.
            Dim numRows As Integer = 2
            For i = 0 To listRptIndPersContratado.Count - 1
                With wdDoc.Tables.Item(2)
                    If i > 0 Then .Rows.Add()
                    ' An entry with an empty room key shows "0" as capacity and only the room
                    ' description. Otherwise column 1 gets the capacity and column 2 gets "key -
                    ' description".
                    If listRptIndPersContratado(i).sCveNumeroSala = "" Then
                        .Cell(numRows, 1).Range.Text = "0"
                        .Cell(numRows, 2).Range.Text = listRptIndPersContratado(i).sDescSala
                    Else
                        .Cell(numRows, 1).Range.Text = CStr(listRptIndPersContratado(i).iCapacidad)
                        .Cell(numRows, 2).Range.Text = listRptIndPersContratado(i).sCveNumeroSala + " - " + listRptIndPersContratado(i).sDescSala
                    End If
                    .Cell(numRows, 3).Range.Text = listRptIndPersContratado(i).sDescCategoria
                    .Cell(numRows, 4).Range.Text = CStr(listRptIndPersContratado(i).iPlantillaTeorica)
                    .Cell(numRows, 5).Range.Text = CStr(listRptIndPersContratado(i).iPlantillaContratada)
                    ' A positive number of unfilled places gets a leading "+", so 3 prints as
                    ' "+3". Zero and negative values print as they are, so -2 stays "-2".
                    .Cell(numRows, 6).Range.Text = CStr(IIf(listRptIndPersContratado(i).iPlazasNoCubiertas > 0, "+" & listRptIndPersContratado(i).iPlazasNoCubiertas.ToString, listRptIndPersContratado(i).iPlazasNoCubiertas))
                    .Cell(numRows, 7).Range.Text = CStr(listRptIndPersContratado(i).iTotalAsistencias)
                    .Cell(numRows, 8).Range.Text = CStr(listRptIndPersContratado(i).iTotalFaltas)
                    .Cell(numRows, 9).Range.Text = listRptIndPersContratado(i).sIndicador
                End With
                ' Every entry adds to the totals, whichever room-key branch it took.
                iTotalPlantTeo = iTotalPlantTeo + listRptIndPersContratado(i).iPlantillaTeorica
                iTotalPlantPC = iTotalPlantPC + listRptIndPersContratado(i).iPlantillaContratada
                iTotalPlantAux = iTotalPlantAux + listRptIndPersContratado(i).iPlazasNoCubiertas
                iTotalAsistencias = iTotalAsistencias + listRptIndPersContratado(i).iTotalAsistencias
                iTotalFaltas = iTotalFaltas + listRptIndPersContratado(i).iTotalFaltas
                numRows += 1
            Next

            ' Table 3 has one totals row. Its columns 2 to 6 match data columns 4 to 8.
            With wdDoc.Tables.Item(3)
                .Cell(1, 2).Range.Text = CStr(iTotalPlantTeo)
                .Cell(1, 3).Range.Text = CStr(iTotalPlantPC)
                .Cell(1, 4).Range.Text = CStr(iTotalPlantAux)
                .Cell(1, 5).Range.Text = CStr(iTotalAsistencias)
                .Cell(1, 6).Range.Text = CStr(iTotalFaltas)
            End With

            ' Word is shown only after every cell is written, so the user never sees a half-filled
            ' document.
            wdApp.Visible = True
            success = True
        Catch excepcion As Exception
            MsgBox("Impresión de curriculum : " + excepcion.Message)
        Finally
            ' The Finally block restores the cursor on both success and error.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try

        Return success
    End Function

    ''' <summary>
    ''' Fills listRptIndPersContratado, the rows of the contracted-staff report, for the shift chosen.
    ''' </summary>
    Private Sub CargaIndPersContratado()
        ' Each call builds a new DTO that carries only the selected shift key as the command's
        ' filter.
        dtoRptIndPersContratado = New ReporteIndicadoresPersonalContratadoDto
        dtoRptIndPersContratado.sCveTurno = CStr(cbTurno.SelectedValue)
        Dim cmd As New BELDETOR.Command.Personal.PersonalGeneraReporteIndPersContratadoCmd(dtoRptIndPersContratado)
        dc = cmd.Execute()
        ' Any message in dc sends the user to the error form (fatal) or the validation form. It
        ' also empties the list, so a report built from it has no data rows and zero totals.
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Reportes de Personal", "- Indicadores de Personal Contratado :", dc)
            Else
                RedirectToValidationForm("Reportes de Personal", "- Indicadores de Personal Contratado :", dc)
            End If
            listRptIndPersContratado = New List(Of ReporteIndicadoresPersonalContratadoDto)
        Else
            listRptIndPersContratado = cmd.GetReporteIndicadoresPersonalContratado()
        End If
    End Sub

End Class
