' Shows the children returned by AlertBuscarProximosACumplirCuatroCmd in a grid and exports them
' to an Excel template. The Load handler runs the command and sends any messages in dc to the
' error or validation form. Otherwise it stores the filtered list in the shared field, binds it to
' the grid and enables the preview button. The preview button checks for Excel and calls
' GeneraReporteStock, which reads that same field. Both the grid and the sheet paint red every
' entry whose iDiasHabilesParaCumplir4Anios is 10 or less.
Option Compare Text

Imports BELDETOR.Framework.Util
Imports BELDETOR.Framework
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Command.Alarmas
Imports BELDETOR.Dto.Inscripcion

Public Class frmAlarmaProximosACumplirCuatro

    ''' <summary>
    ''' Set by the Load handler to the command result, filtered and sorted by CURP, and read by
    ''' GeneraReporteStock. The report therefore depends on Load having reached its no-message
    ''' branch.
    ''' </summary>
    Dim listaNinosCandidatosAContinuidad As List(Of SolicitudExtendedDto)

    ''' <summary>
    ''' Fills the worksheet of the template under gsAppPath with header data and one row per list
    ''' entry, then shows Excel to the user. The thread runs en-US during the Excel calls, and the
    ''' Finally block puts the entry culture back whether filling succeeds or fails.
    ''' </summary>
    Private Sub GeneraReporteStock()
        ' Holds the thread culture on entry so the Finally block can restore it.
        Dim lEnglishCulture As System.Globalization.CultureInfo = _
               System.Threading.Thread.CurrentThread.CurrentCulture

        If System.Threading.Thread.CurrentThread.CurrentCulture.LCID = _
            New System.Globalization.CultureInfo("en-US").LCID Then
            System.Threading.Thread.CurrentThread.CurrentCulture = _
                System.Globalization.CultureInfo.CreateSpecificCulture("en-US")
        End If
        ' Whatever the branch above did, every Excel call from here on runs under en-US.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")

        Dim MyApl As Microsoft.Office.Interop.Excel.Application
        Dim wbook As Microsoft.Office.Interop.Excel.Workbook
        Dim oSheet As Microsoft.Office.Interop.Excel.Worksheet
        Dim plantilla As String = gsAppPath & "rptAlertaProximosACumplirCuatro.xls"
        Try
            MyApl = Reports.GetExcelApplication(plantilla)
            wbook = MyApl.Workbooks(1)

        Catch ex As Exception
            MsgBox("Tiene una versión de Office instalada en su equipo anterior a Office 2003. Por favor actualice su versión ya que el BELDETOR esta diseñado para trabajar con Office 2003 y en un futuro puede tener problemas con la generación de otros reportes.")
            ' Closes any Excel instance already started before leaving, so no hidden process stays
            ' open when the template fails to load.
            If MyApl IsNot Nothing Then MyApl.Quit()
            Exit Sub
        End Try

        Try
            oSheet = wbook.Worksheets("Proximos a cumplir 4")

            Dim count As Integer = 0
            Dim row As Integer = 0
            ' Data rows start at sheet row 12, and row counts the entries written, so entry n
            ' lands on row 12 + n.
            Dim rowStart As Integer = 12


            ' With an empty list nothing is written and the bare template is shown.
            If listaNinosCandidatosAContinuidad.Any() Then

                oSheet.Cells(6, "H") = gsDescDelegacion
                oSheet.Cells(7, "H") = gsDescLocalidad
                oSheet.Cells(8, "H") = gsCveEsquema & "-" & gsCveNumeroUnidad

                Dim dtfi As System.Globalization.DateTimeFormatInfo = New System.Globalization.CultureInfo("es-ES", False).DateTimeFormat
                ' The month name comes from es-ES regardless of the en-US thread culture; for
                ' example, month 3 gives MARZO.
                oSheet.Cells(9, "H") = dtfi.GetMonthName(System.DateTime.Now.Month).ToUpper()

                Do Until count >= listaNinosCandidatosAContinuidad.Count
                    oSheet.Cells(rowStart + row, "B") = count + 1
                    oSheet.Cells(rowStart + row, "C") = listaNinosCandidatosAContinuidad(count).sCURPNino
                    oSheet.Cells(rowStart + row, "D") = listaNinosCandidatosAContinuidad(count).sNombre
                    oSheet.Cells(rowStart + row, "E") = listaNinosCandidatosAContinuidad(count).sDescripcionSala
                    oSheet.Cells(rowStart + row, "F") = listaNinosCandidatosAContinuidad(count).sTipoTutor
                    oSheet.Cells(rowStart + row, "G") = listaNinosCandidatosAContinuidad(count).dFechaNacimiento.ToShortDateString
                    oSheet.Cells(rowStart + row, "H") = listaNinosCandidatosAContinuidad(count).sEdad

                    ' Uses the same threshold as the grid's RowPostPaint: 10 paints the row red
                    ' and 11 does not.
                    If (listaNinosCandidatosAContinuidad(count).iDiasHabilesParaCumplir4Anios <= 10) Then
                        oSheet.Cells(rowStart + row, "B").Font.Color = Color.Red
                        oSheet.Cells(rowStart + row, "C").Font.Color = Color.Red
                        oSheet.Cells(rowStart + row, "D").Font.Color = Color.Red
                        oSheet.Cells(rowStart + row, "E").Font.Color = Color.Red
                        oSheet.Cells(rowStart + row, "F").Font.Color = Color.Red
                        oSheet.Cells(rowStart + row, "G").Font.Color = Color.Red
                        oSheet.Cells(rowStart + row, "H").Font.Color = Color.Red
                    End If
                    count += 1
                    row += 1
                Loop
                ' Deletes the template's unused rows below the last entry, up to row 111. With 3
                ' entries, rows 12 to 14 are filled and the range 15:111 is deleted.
                oSheet.Rows((rowStart + row).ToString + ":111").Delete()
            End If

            ' Excel is made visible only after all cells are written.
            oSheet.Application.Visible = True

        Catch ex As Exception
            ' With alerts off, Quit closes the half-filled workbook without a save prompt.
            MyApl.DisplayAlerts = False
            MyApl.Quit()
            MsgBox("Ocurrio un error al generar el reporte", MsgBoxStyle.Critical, "Alerta niños próximos a cumplir cuatro años")
        Finally
            System.Threading.Thread.CurrentThread.CurrentCulture = lEnglishCulture
        End Try

        ' After the restore, an en-US culture is replaced by a new specific culture built from the
        ' current culture's name.
        If (System.Threading.Thread.CurrentThread.CurrentCulture.LCID = New System.Globalization.CultureInfo("en-US").LCID) Then
            Dim currentCulture As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CurrentCulture
            System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture(currentCulture.Name)
        End If
    End Sub

    ''' <summary>
    ''' Builds the grid from the command result, or leaves it empty when the command reports
    ''' messages.
    ''' </summary>
    Private Sub frmAlarmaProximosACumplirCuatro_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim cmd As AlertBuscarProximosACumplirCuatroCmd = New AlertBuscarProximosACumplirCuatroCmd()

        dc = cmd.Execute()

        ' Any message from the command, fatal or not, stops loading here: no columns are added and
        ' the list field stays unset.
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                ' Sorts the messages by severity before they go to the error form; the validation
                ' path passes them unsorted.
                dc.OrderBySeverity()
                RedirectToErrorForm("S I A G ", "- Verifica menores próximos a cumplir cuatro años de edad :", dc)

            Else
                RedirectToValidationForm("S I A G ", "- Verifica menores próximos a cumplir cuatro años de edad :", dc)
            End If
        Else

            listaNinosCandidatosAContinuidad = cmd.GetResult()
            ' Keeps only entries whose bContinuidad has no value, ordered by CURP. This same list
            ' feeds the grid, the total and the Excel report.
            Me.listaNinosCandidatosAContinuidad = listaNinosCandidatosAContinuidad.Where(Function(x) Not x.bContinuidad.HasValue).OrderBy(Function(x) x.sCURPNino).ToList()

            If listaNinosCandidatosAContinuidad.Count() = 0 Then
                MsgBox("No hay niños próximos a cumplir cuatro años de edad", MsgBoxStyle.Information, "Niños próximos a cumplir cuatro años de edad")
            Else
                ' The preview is enabled only when at least one entry remains after filtering.
                Me.btnVistaPrevia.Enabled = True
            End If

            Me.txtTotalNinos.Text = listaNinosCandidatosAContinuidad.Count

            Dim colCURP As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn()
            Dim colNombre As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn()
            Dim colSala As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn()
            Dim colTipoTutor As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn()
            Dim colFechaNacimiento As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn()
            Dim colEdad As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn()
            Dim colDiasHabilesParaCumplir4Anios As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn()

            colCURP.Name = "colCURP"
            colCURP.HeaderText = "CURP"
            colCURP.Width = 150

            colNombre.Name = "colNombre"
            colNombre.HeaderText = "Nombre"
            colNombre.Width = 300

            colSala.Name = "colSala"
            colSala.HeaderText = "Sala"
            colSala.Width = 100

            colTipoTutor.Name = "colTipoTutor"
            colTipoTutor.HeaderText = "Tipo de Tutor"
            colTipoTutor.Width = 100

            colFechaNacimiento.Name = "colFechaNacimiento"
            colFechaNacimiento.HeaderText = "Fecha de Nacimiento"
            colFechaNacimiento.Width = 100

            colEdad.Name = "colEdad"
            colEdad.HeaderText = "Edad"
            colEdad.Width = 150

            colDiasHabilesParaCumplir4Anios.Name = "colDiasHabilesParaCumplir4Anios"
            colDiasHabilesParaCumplir4Anios.HeaderText = "DiasHabilesParaCumplir4Anios"
            colDiasHabilesParaCumplir4Anios.Width = 50
            ' The column stays hidden but is still bound, so RowPostPaint can read each row's
            ' value from it.
            colDiasHabilesParaCumplir4Anios.Visible = False

            dgvAlarmaProximosACumplirCuatro.Columns.AddRange(New DataGridViewColumn() {colCURP,
                                                                                         colNombre,
                                                                                         colSala,
                                                                                         colTipoTutor,
                                                                                         colFechaNacimiento,
                                                                                         colEdad,
                                                                                         colDiasHabilesParaCumplir4Anios})

            dgvAlarmaProximosACumplirCuatro.Rows.Clear()
            ' Columns were added by hand, and turning auto-generation off keeps the DataTable
            ' binding from adding a second set of columns.
            dgvAlarmaProximosACumplirCuatro.AutoGenerateColumns = False

            Dim dt As DataTable = ListToTable(Of SolicitudExtendedDto).ListToDatatable(listaNinosCandidatosAContinuidad)

            ' Indexes 0 to 6 follow the AddRange order above, so reordering that array means
            ' changing these indexes too.
            dgvAlarmaProximosACumplirCuatro.Columns(0).DataPropertyName = "sCURPNino"
            dgvAlarmaProximosACumplirCuatro.Columns(1).DataPropertyName = "sNombre"
            dgvAlarmaProximosACumplirCuatro.Columns(2).DataPropertyName = "sDescripcionSala"
            dgvAlarmaProximosACumplirCuatro.Columns(3).DataPropertyName = "sTipoTutor"
            dgvAlarmaProximosACumplirCuatro.Columns(4).DataPropertyName = "dFechaNacimiento"
            dgvAlarmaProximosACumplirCuatro.Columns(5).DataPropertyName = "sEdad"
            dgvAlarmaProximosACumplirCuatro.Columns(6).DataPropertyName = "iDiasHabilesParaCumplir4Anios"
            dgvAlarmaProximosACumplirCuatro.DataSource = dt
            dgvAlarmaProximosACumplirCuatro.Refresh()
        End If
    End Sub

    Private Sub dgvAlarmaProximosACumplirCuatro_RowPostPaint(sender As Object, e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles dgvAlarmaProximosACumplirCuatro.RowPostPaint

        ' Skips paint events for indexes outside the current row count.
        If (e.RowIndex < dgvAlarmaProximosACumplirCuatro.RowCount) Then
            Dim myrow As DataGridViewRow = dgvAlarmaProximosACumplirCuatro.Rows(e.RowIndex)
            ' The Object cell value is compared late-bound with 10, so only rows at or below the
            ' threshold change color.
            If myrow.Cells("colDiasHabilesParaCumplir4Anios").Value <= 10 Then
                myrow.DefaultCellStyle.ForeColor = Color.Red
            End If
        End If
    End Sub

    Private Sub btnVistaPrevia_Click(sender As System.Object, e As System.EventArgs) Handles btnVistaPrevia.Click
        Try
            ' Either check passing is enough to attempt the report; any exception that escapes
            ' GeneraReporteStock is shown with its message.
            If OOoTools.IsAppInstalled("Excel.Application") Or OOoTools.IsAppInstalled(".xlsx") Then
                GeneraReporteStock()
            Else
                MsgBox("No cuenta con Office u OpenOffice Instalado", MsgBoxStyle.Critical, "BELDETOR Reportes")
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Alarma Niños próximos a cumplir cuatro años")
        End Try
    End Sub
End Class
