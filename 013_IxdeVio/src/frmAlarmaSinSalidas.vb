' Searches for the alarm records of the current delegation and locality, shows them in a grid with
' a count, and exports them to the rptAlarmaSinSalidas.doc template in OpenOffice or Word. On
' load, a DTO is built from query, mes and year, and the command is run. Any returned messages
' send the user to an error or validation form. Otherwise the results go into the list and the two
' description fields, which both report methods read. The preview button is enabled only when that
' list has rows, so a report is never built before Load has filled these fields.
Imports BELDETOR.Dto.ControlPoblacion
Imports BELDETOR.Dto
Imports BELDETOR.Command
Imports BELDETOR.Framework.Util
Imports BELDETOR.Framework.Exceptions

Partial Public Class frmAlarmaSinSalidas
    ''' <summary>
    ''' The caller must set these before the form loads. Only query = 2 selects mes and year; any
    ''' other value means the current month. query is also sent to the command as iConsecutivo.
    ''' </summary>
    Public query As Integer
    Public mes As Integer
    Public year As Integer


    ''' <summary>
    ''' Starts empty and is replaced by the command result in Load, so both report methods see an
    ''' empty list until then.
    ''' </summary>
    Dim listAlarmaSinSalidas As List(Of AsistenciaExtendedDto) = New List(Of AsistenciaExtendedDto)

    Dim sDescDelegacion As String = ""
    Dim sDescLocalidad As String = ""

#Region "openOffice"
    ''' <summary>
    ''' Fills header table 0 in cells B1 to B4, then data table 1 from row 2 down. It returns True
    ''' as an Object when it succeeds. Any failure is rethrown with only its message kept.
    ''' </summary>
    Private Function ReporteSinSalidas_OO() As Object
        Dim bEstatus As Object = False

        Try
            Dim sNombreDocumento As String
            Dim iCont As Integer
            Dim cont As Integer
            Dim document As Object

            Cursor.Current = Cursors.WaitCursor
            sNombreDocumento = Constants.gsAppPath & "rptAlarmaSinSalidas.doc"

            document = OOoTools.OpenDocumentOpenOffice(sNombreDocumento)

            '"Delegación"
            document.getTextTables.getByIndex(0).getCellByName("B1").String = sDescDelegacion

            '"Localidad"
            document.getTextTables.getByIndex(0).getCellByName("B2").String = sDescLocalidad

            '"Unidad"
            document.getTextTables.getByIndex(0).getCellByName("B3").String = Constants.gsCveEsquema + "-" + Constants.gsCveNumeroUnidad

            'Mes
            document.getTextTables.getByIndex(0).getCellByName("B4").String = Format(If(query = 2, New DateTime(year, mes, 1), DateTime.Now), "MMMM")

            ' Row 1 of table 1 holds the headings and row 2 is the template's one blank data row.
            ' That row is filled first, and a row is inserted only for the second item onward.
            ' With three items, rows 2, 3 and 4 are used, and two inserts are made at the
            ' zero-based indexes 2 and 3.
            iCont = 0
            Dim i As Integer = 2
            While iCont < listAlarmaSinSalidas.Count
                If (i > 2) Then
                    document.getTextTables.getByIndex(1).getRows().insertByIndex(i - 1, 1)
                End If

                '"Contador"
                document.getTextTables.getByIndex(1).getCellByName("A" & i.ToString).String = CStr(iCont + 1)

                '"CURP"
                document.getTextTables.getByIndex(1).getCellByName("B" & i.ToString).String = listAlarmaSinSalidas.Item(iCont).sCURPNino
                '"Nombre"
                document.getTextTables.getByIndex(1).getCellByName("C" & i.ToString).String = listAlarmaSinSalidas.Item(iCont).sNombreNino
                '"Sala"
                document.getTextTables.getByIndex(1).getCellByName("D" & i.ToString).String = listAlarmaSinSalidas.Item(iCont).sDescSala


                ' An empty or MinValue date means no date, so the Fecha cell is left blank.
                If Not listAlarmaSinSalidas.Item(iCont).dFecha.HasValue OrElse listAlarmaSinSalidas.Item(iCont).dFecha = DateTime.MinValue Then
                    document.getTextTables.getByIndex(1).getCellByName("E" & i.ToString).String = ""
                Else
                    document.getTextTables.getByIndex(1).getCellByName("E" & i.ToString).String = listAlarmaSinSalidas.Item(iCont).dFecha.Value.ToShortDateString
                End If


                iCont = iCont + 1
                i = i + 1
            End While

            bEstatus = True

        Catch ex As Exception
            ' btnVistaPrevia_Click catches this and shows the text, so the original exception type
            ' is not kept.
            Throw New Exception("Error al Generar el Reporte de Alarma de Niños Sin Salida en OpenOffice. Descripción del Error: " & ex.Message)
        Finally
            ' Runs on success and on failure, so the OpenOffice connection is released and the
            ' wait cursor is reset even after an error.
            OOoTools.DisconnectOpenOffice(False)
            Cursor.Current = Cursors.Default
        End Try

        Return bEstatus
    End Function

    ''' <summary>
    ''' The Word version of ReporteSinSalidas_OO: the same template, cells and rows.
    ''' </summary>
    Private Function ReporteSinSalidas() As Object
        Dim bEstatus As Object = False
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Word tables and cells are 1-based and addressed as Cell(row, column). Table 1 here
            ' matches table 0 in the OpenOffice version.
            Dim oWord As Microsoft.Office.Interop.Word.Application = Reports.GetWordApplication(Constants.gsAppPath & "rptAlarmaSinSalidas.doc")
            Dim oDoc As Microsoft.Office.Interop.Word.Document = oWord.Documents(1)

            oDoc.Tables(1).Cell(1, 2).Range.Text = sDescDelegacion
            oDoc.Tables(1).Cell(2, 2).Range.Text = sDescLocalidad
            oDoc.Tables(1).Cell(3, 2).Range.Text = Constants.gsCveEsquema + "-" + Constants.gsCveNumeroUnidad
            ' With query = 2 the month comes from the first day of year/mes. Otherwise it is the
            ' current month. "MMMM" gives the full month name in the current culture.
            oDoc.Tables(1).Cell(4, 2).Range.Text = Format(If(query = 2, New DateTime(year, mes, 1), DateTime.Now), "MMMM")

            Dim i As Integer = 2
            For iCont As Integer = 0 To listAlarmaSinSalidas.Count - 1
                ' Rows.Add appends at the end of the table, which gives the same layout as the
                ' OpenOffice insert at i - 1.
                If i > 2 Then oDoc.Tables(2).Rows.Add()
                oDoc.Tables(2).Cell(i, 1).Range.Text = CStr(iCont + 1)
                oDoc.Tables(2).Cell(i, 2).Range.Text = listAlarmaSinSalidas.Item(iCont).sCURPNino
                oDoc.Tables(2).Cell(i, 3).Range.Text = listAlarmaSinSalidas.Item(iCont).sNombreNino
                oDoc.Tables(2).Cell(i, 4).Range.Text = listAlarmaSinSalidas.Item(iCont).sDescSala
                If Not listAlarmaSinSalidas.Item(iCont).dFecha.HasValue OrElse listAlarmaSinSalidas.Item(iCont).dFecha = DateTime.MinValue Then
                    oDoc.Tables(2).Cell(i, 5).Range.Text = ""
                Else
                    oDoc.Tables(2).Cell(i, 5).Range.Text = listAlarmaSinSalidas.Item(iCont).dFecha.Value.ToShortDateString
                End If
                i = i + 1
            Next

            ' Word is shown only after every row is filled. This version keeps Word open and does
            ' not disconnect.
            oWord.Visible = True
            bEstatus = True
        Catch ex As Exception
            Throw New Exception("Error al Generar el Reporte de Alarma de Niños Sin Salida en Word. Descripción del Error: " & ex.Message)
        Finally
            Cursor.Current = Cursors.Default
        End Try

        Return bEstatus
    End Function

#End Region

    Private Sub frmAlarmaSinSalidas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dto As New AsistenciaExtendedDto
        dto.sCveDelegacion = Constants.gsCveDelegacion
        dto.sCveLocalidad = Constants.gsCveLocalidad

        dto.iConsecutivo = query

        If query = 2 Then
            ' Builds a six-character year-month key, with the year padded to four digits and the
            ' month to two, so mes = 3 becomes "03".
            dto.sMesIngreso = Format(year, "0000") & Format(mes, "00")
        Else
            dto.sMesIngreso = Format(DateTime.Now.Year, "0000") & Format(DateTime.Now.Month, "00")
        End If

        Dim cmd As New Alarmas.AlertBuscarSinSalidasCmd(dto)
        dc = cmd.Execute()

        ' A non-empty message collection stops the load. Fatal messages go to the error form
        ' sorted by severity, and others go to the validation form. The list stays empty and the
        ' preview button stays disabled.
        If dc.Count > 0 Then
            If (ErrorHandler.HasFatalErrors(dc)) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Niños que no han salido de la guardería ", "- Buscar Ninos Sin Salida :", dc)
            Else
                RedirectToValidationForm("Niños que no han salido de la guardería ", "- Buscar Ninos Sin Salida :", dc)
            End If
        Else
            listAlarmaSinSalidas = cmd.GetResultSinSalidas
            sDescDelegacion = cmd.GetResultDelegacion
            sDescLocalidad = cmd.GetResultLocalidad

            ' An empty result only shows the notice. The count and the grid are still set below,
            ' to 0 and no rows.
            If listAlarmaSinSalidas.Count = 0 Then
                MsgBox("Todos los niños tienen sus salidas completas.", MsgBoxStyle.Information, "Niños que no han salido de la guardería")
            Else
                btnVistaPrevia.Enabled = True
            End If
            txtSalidas.Text = listAlarmaSinSalidas.Count

            ' The grid columns are bound by position, with the date first. In the reports the date
            ' is the last column.
            Dim dt As DataTable = ListToTable(Of AsistenciaExtendedDto).ListToDatatable(listAlarmaSinSalidas)
            dgvAlarma.Columns(0).DataPropertyName = "dFecha"
            dgvAlarma.Columns(1).DataPropertyName = "sCURPNino"
            dgvAlarma.Columns(2).DataPropertyName = "sNombreNino"
            dgvAlarma.Columns(3).DataPropertyName = "sDescSala"
            dgvAlarma.DataSource = dt
            dgvAlarma.Refresh()
        End If
    End Sub

    Private Sub btnVistaPrevia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVistaPrevia.Click
        Try


            'Validar Office instalado u OpenOffice
            If OOoTools.IsAppInstalled("OpenOffice.org.doc") Then
                'Realizar el método para OpenOffice
                ReporteSinSalidas_OO()
            ElseIf OOoTools.IsAppInstalled("Word.Application") Or OOoTools.IsAppInstalled(".docx") Then
                'Método actual
                ReporteSinSalidas()
            Else
                MsgBox("No cuenta con Office u OpenOffice Instalado", MsgBoxStyle.Critical, "BELDETOR Reportes")
            End If
        Catch ex As Exception
            ' Shows the wrapped message from either report method, or any other error raised
            ' during the checks.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Menores sin salida")
        End Try

    End Sub
End Class
