' Builds an evaluation-alarm report from records fetched when the form loads. On load, a search
' command either reports errors through the error or validation forms, or fills the shared list
' and the grid. The preview button then fills the "rptAlerta.xls" template through OpenOffice if
' it is installed, or else through Excel. Both report builders read the same list and write one
' record per row from row 11, in columns B to F. Load must therefore run before a report, and the
' button is enabled only when the list has rows.
Imports BELDETOR.Dto
Imports BELDETOR.Framework.Util.Helpers
Imports BELDETOR.Command
Imports System.Threading
Imports System.Globalization

Imports BELDETOR.Framework.Util
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dto.Alarmas
Public Class frmAlarmaEvaluacion

    ''' <summary>
    ''' Shared by Load and both report builders. It starts empty, so if Load ends in an error the
    ''' builders would write no rows.
    ''' </summary>
    Private listAlarmaEvaluacion As New List(Of EvDProgramacionNinoExamenExtendedDto)
    Private sDescDelegacion As String = ""
    Private sDescLocalidad As String = ""

#Region "Reporte EVALUACIÓN DEL DESARROLLO"
    ''' <summary>
    ''' Genera Reporte de Alarma por Evaluación
    ''' </summary>
    Private Function ReporteEvaluacion()

        ' The thread culture is saved here and restored in the Finally block, so the en-US switch
        ' below lasts only for this report.
        Dim currentThread As Thread = Thread.CurrentThread
        Dim myCultureInfo As CultureInfo = currentThread.CurrentCulture
        Dim bReturnStatus As Object = False
        Dim oExcel As Excel.Application
        Dim oBooks As Excel.Workbook
        Dim oSheet As Excel.Worksheet
        Dim oRange As Excel.Range
        Try

            Dim strFile As String = Constants.gsAppPath + "rptAlerta.xls"


            If Thread.CurrentThread.CurrentCulture.LCID = New System.Globalization.CultureInfo("en-US").LCID Then
                Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture("en-US")
            End If
            ' Forces en-US for the whole fill, whatever the branch above did, so ToShortDateString
            ' gives the month-first form.
            Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
            oExcel = Reports.GetExcelApplication(strFile)
            ' Without a first workbook the template did not open. A message is shown, Excel is
            ' closed and the function exits with no rows written, while the outer Finally still
            ' restores the culture.
            Try
                oBooks = oExcel.Workbooks.Item(1)
            Catch ex As Exception
                MsgBox("Si no puede ver el nuevo reporte de asistencias es porque la versión de Office instalada en su equipo es anterior a Office 2003. Por favor actualice su versión ya que el BELDETOR esta diseñado para trabajar con Office 2003 y en un futuro puede tener problemas con la generación de los demás reportes.")
                If oExcel IsNot Nothing Then oExcel.Quit()
                Exit Function
            End Try


            oSheet = oBooks.Worksheets.Item(1)
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Dim sValor As String = ""
            Dim Cont As Integer = 0
            ' Record Cont goes to row 11 + Cont. For example, the third record (Cont = 2) fills
            ' B13:F13, with columns 2 to 6 being B to F.
            For Cont = 0 To listAlarmaEvaluacion.Count - 1
                oRange = oSheet.Range("B" + (11 + Cont).ToString)
                sValor = CType(oRange.Value, String)
                sValor = listAlarmaEvaluacion(Cont).sNombreCompleto.Trim
                oSheet.Cells(11 + Cont, 2) = sValor
                oRange = oSheet.Range("C" + (11 + Cont).ToString)
                sValor = CType(oRange.Value, String)
                sValor = listAlarmaEvaluacion(Cont).sDsTipoEvaluacion.Trim
                oSheet.Cells(11 + Cont, 3) = sValor
                oRange = oSheet.Range("D" + (11 + Cont).ToString)
                sValor = CType(oRange.Value, String)
                sValor = listAlarmaEvaluacion(Cont).sExamenCompleto.Trim
                oSheet.Cells(11 + Cont, 4) = sValor
                oRange = oSheet.Range("E" + (11 + Cont).ToString)
                sValor = CType(oRange.Value, String)
                ' GetValueOrDefault turns a missing date into the default DateTime, which equals
                ' Nothing. So a null date, or the default date itself, leaves the cell blank.
                If listAlarmaEvaluacion(Cont).dProgarmadoDel.GetValueOrDefault() = Nothing Then
                    sValor = ""
                Else
                    ' Dates are written month-first, as the en-US thread culture gives them, so Excel
                    ' reads the day and month the right way round.
                    sValor = listAlarmaEvaluacion(Cont).dProgarmadoDel.Value.ToShortDateString
                End If
                oSheet.Cells(11 + Cont, 5) = sValor

                oRange = oSheet.Range("F" + (11 + Cont).ToString)
                sValor = CType(oRange.Value, String)
                If listAlarmaEvaluacion(Cont).dProgramadoAl.GetValueOrDefault() = Nothing Then
                    sValor = ""
                Else
                    sValor = listAlarmaEvaluacion(Cont).dProgramadoAl.Value.ToShortDateString
                End If
                oSheet.Cells(11 + Cont, 6) = sValor

                ' The range always starts at B11 and grows by one row each pass. With 3 records,
                ' the last pass draws left, right and bottom borders over B11:F13.
                oSheet.Range("B11", "F" + (11 + Cont).ToString).Borders(1).LineStyle = 1 'Borde izquierda
                oSheet.Range("B11", "F" + (11 + Cont).ToString).Borders(2).LineStyle = 1 'Borde derecha
                oSheet.Range("B11", "F" + (11 + Cont).ToString).Borders(4).LineStyle = 1 'Borde abajo


            Next
            ' Excel is shown to the user with the filled workbook left open. Only the local
            ' references are dropped, so the report stays open for viewing.
            oSheet.Application.Visible = True
            oSheet = Nothing
            oBooks = Nothing
            oExcel = Nothing
            System.Windows.Forms.Cursor.Current = Cursors.Default
        Catch oException As Exception
            If oExcel IsNot Nothing Then
                oExcel.DisplayAlerts = False
                oExcel.Quit()
            End If
            Throw New Exception("Alarma Evaluación del Desarrollo: " + oException.ToString())
        Finally
            Thread.CurrentThread.CurrentCulture = myCultureInfo
        End Try
    End Function

    ''' <summary>
    ''' Genera Reporte de Alarma por Evaluación, utilizando Open-Office
    ''' </summary>
    Private Function ReporteEvaluacion_OO() As Object
        ' Becomes True only after every row is written. Errors on this path are shown in a message
        ' box, not thrown.
        Dim bReturn As Object = False
        Dim sArchivo As String
        Dim currentCrusor As System.Windows.Forms.Cursor
        Try

            sArchivo = Constants.gsAppPath & "rptAlerta.xls"
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            Dim oDoc As Object = OOoTools.OpenDocumentOpenOffice(sArchivo)
            Dim oSheet As Object = oDoc.Sheets.getByIndex(0)
            Dim i As Integer

            ' Zero-based position (1, 6) is cell B7, which gets the unit header built from the
            ' Constants values.
            oSheet.getCellByPosition(1, 6).String = "Guardería: " & Constants.gsCveEsquema & "-" _
                & Trim(Constants.gsCveNumeroUnidad) & " " & Trim(Constants.gsDescUnidad)

            ' Zero-based column 1..5 and row 10 + i address B..F of sheet row 11 + i, the same
            ' layout as the Excel path.
            For i = 0 To listAlarmaEvaluacion.Count - 1

                oSheet.getCellByPosition(1, 10 + i).String = listAlarmaEvaluacion(i).sNombreCompleto
                oSheet.getCellByPosition(2, 10 + i).String = listAlarmaEvaluacion(i).sDsTipoEvaluacion
                oSheet.getCellByPosition(3, 10 + i).String = listAlarmaEvaluacion(i).sExamenCompleto

                If listAlarmaEvaluacion(i).dProgarmadoDel.GetValueOrDefault() = Nothing Then
                    oSheet.getCellByPosition(4, 10 + i).String = ""
                Else
                    ' Dates are formatted day-first. The thread culture is not changed here, so
                    ' the "/" in the format takes the current culture's date separator.
                    oSheet.getCellByPosition(4, 10 + i).String = listAlarmaEvaluacion(i).dProgarmadoDel.Value.ToString("dd/MM/yyyy")
                End If

                If listAlarmaEvaluacion(i).dProgramadoAl.GetValueOrDefault() = Nothing Then
                    oSheet.getCellByPosition(5, 10 + i).String = ""
                Else
                    oSheet.getCellByPosition(5, 10 + i).String = listAlarmaEvaluacion(i).dProgramadoAl.Value.ToString("dd/MM/yyyy")
                End If

                ' Each row is bordered through the dispatcher. GoToCell first selects B:F of that
                ' row, then SetBorderStyle applies the border arguments from OOoTools.SetBorder.
                ' For i = 0 the target is $B$11:$F$11.
                Dim args(), arg2() As Object
                ReDim args(0)
                ReDim arg2(12)
                arg2 = OOoTools.SetBorder
                args(0) = OOoTools.MakePropertyValue("ToPoint", "$B$" + (11 + i).ToString + ":$F$" + (11 + i).ToString)

                OOoTools.execDispatch(".uno:GoToCell", args)
                OOoTools.execDispatch(".uno:SetBorderStyle", arg2)

            Next
            bReturn = True

        Catch oExcep As Exception
            MsgBox("Alarma Evaluación del Desarrollo: " + oExcep.Message, MsgBoxStyle.Critical, "BELDETOR Reportes")
        Finally
            ' Runs on success and on failure, so the OpenOffice connection is always released and
            ' the cursor reset.
            OOoTools.DisconnectOpenOffice(False)
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End Try
        Return bReturn
    End Function
#End Region

    Private Sub frmAlarmaEvaluacion_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        ' An empty DTO is passed as the search input to the command.
        Dim objGuarderia As New EvDProgramacionNinoExamenDto
        Dim objCmd As New BELDETOR.Command.Alarmas.AlertBuscarEvaluacionCmd(objGuarderia)
        ' The returned collection holds error or validation messages. Any entry means the search
        ' is treated as failed, and the result list is not read.
        dc = objCmd.Execute()

        If dc.Count > 0 Then
            ' Validar errores
            If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Evaluación del Desarrollo ", "- Buscar Evaluación :", dc)
            Else
                RedirectToValidationForm("Evaluación del Desarrollo ", "- Buscar Evaluación :", dc)
            End If
        Else
            listAlarmaEvaluacion = objCmd.GetResultEvaluacion
            If listAlarmaEvaluacion.Count = 0 Then
                MsgBox("No hay información para realizar el reporte.", MsgBoxStyle.Information, "Evaluación del Desarrollo")
            Else
                ' Preview is enabled only when rows exist, so a report is never built from an
                ' empty list on this path.
                btnVistaPrevia.Enabled = True

            End If
            txtTotal.Text = listAlarmaEvaluacion.Count

            ' The grid binds to a DataTable made from the list. Columns are mapped by index, so
            ' designer columns 0 to 4 must stay in this order.
            Dim dt As DataTable = ListToTable(Of EvDProgramacionNinoExamenExtendedDto).ListToDatatable(listAlarmaEvaluacion)

            dgvAlarma.Columns(0).DataPropertyName = "sNombreCompleto"
            dgvAlarma.Columns(1).DataPropertyName = "sDsTipoEvaluacion"
            dgvAlarma.Columns(2).DataPropertyName = "sExamenCompleto"
            dgvAlarma.Columns(3).DataPropertyName = "dProgarmadoDel"
            dgvAlarma.Columns(4).DataPropertyName = "dProgramadoAl"
            dgvAlarma.DataSource = dt

            dgvAlarma.Refresh()
        End If

    End Sub

    Private Sub btnVistaPrevia_Click(sender As System.Object, e As System.EventArgs) Handles btnVistaPrevia.Click

        ' OpenOffice takes priority. Excel is used only when OpenOffice is not found but the Excel
        ' ProgID or the .xlsx association is registered. The OpenOffice result value is not
        ' checked.
        If OOoTools.IsAppInstalled("OpenOffice.org.xls") Then
            'Lo genera con Open Office
            ReporteEvaluacion_OO()

        ElseIf OOoTools.IsAppInstalled("Excel.Application") Or OOoTools.IsAppInstalled(".xlsx") Then
            ReporteEvaluacion()
        Else
            MsgBox("No cuenta con Office u OpenOffice Instalado", MsgBoxStyle.Critical, "BELDETOR Reportes")
        End If
    End Sub
End Class
