' Lets the user choose a month and year, looks up personnel dismissals for that period through a
' command object, shows them in a grid and, on request, writes them into a report template. The
' list field is the shared state: the consult button fills it and enables printing only when it
' holds rows, and the report method then reads it. Errors from the query go to an error or
' validation form. Errors from printing are wrapped and shown on the generic error form.
Imports BELDETOR.Command
Imports BELDETOR.Framework.Util
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dto
Imports BELDETOR.Dto.Personal
Imports BELDETOR.Command.Personal


Partial Public Class frmBajasPersonal

    ''' <summary>
    ''' Holds the result of the last successful query. The report prints this list, so it reflects
    ''' the most recent consultation.
    ''' </summary>
    Dim listBajasPersonal As New List(Of PersonalExtendedDto)


#Region "Reporte Bajas de Personal en OpenOffice"
    ''' <summary>
    ''' Writes the header bookmarks and one row per dismissal into the second text table (index 1 is
    ''' zero-based) of the template. It returns True only after every row is written and rethrows
    ''' any error with a Spanish prefix for the caller to show.
    ''' </summary>
    Private Function ReporteBajaPersonal_OO() As Boolean

        Dim bExito As Boolean = False

        Try

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            ' With an empty list the user sees a message and the function returns False. The
            ' Finally block still disconnects and restores the cursor.
            If listBajasPersonal.Count = 0 Then
                MsgBox("No hay información de Bajas de Personal", MsgBoxStyle.Information, "Bajas de Personal")
                Exit Function
            End If

            'Observe the use of placeholders where the text has to be replaced 
            '------------------ Open OOo and create a new text document ------------------
            Dim sFilePath As String = gsAppPath & "rptBajasPersonal.doc"

            '*.enter the platform specific path to the template i.e."file:///C:/Lis.ods", "file:///d:\Lis.odt", file:///home/....
            Dim xtext As Object = OOoTools.OpenDocumentOpenOffice(sFilePath)
            '--------------------------------------------------------------------------------

            'Reemplazar codigo
            '------------ ReplaceAndSearch Usage ------------------------------------------
            xtext.getBookmarks().getByName("Delegacion").getAnchor().String = gsDescDelegacion
            xtext.getBookmarks().getByName("Localidad").getAnchor().String = gsDescLocalidad
            ' The unit text joins the scheme key and unit number directly, then a space and the
            ' unit description.
            xtext.getBookmarks().getByName("Guarderia").getAnchor().String = gsCveEsquema + gsCveNumeroUnidad + " " + gsDescUnidad

            '----------------------------------------------------------------------------------

            'Iniciar la escritura en la tabla en el tercer renglón
            Dim iRowNumber As Integer = 3
            Dim intI As Int16
            For intI = 0 To listBajasPersonal.Count - 1

                ' Data starts at template row 3. Each later item inserts a row at zero-based index
                ' iRowNumber - 1, so a cell such as "A4" exists before it is written. For example,
                ' the second item has iRowNumber 4, which inserts at index 3 and creates row 4.
                If iRowNumber > 3 Then xtext.getTextTables.getByIndex(1).getRows().insertByIndex(iRowNumber - 1, 1)

                ' Column A receives a 1-based sequence number, which is converted implicitly to
                ' text.
                xtext.getTextTables.getByIndex(1).getCellByName("A" + iRowNumber.ToString()).String = intI + 1
                xtext.getTextTables.getByIndex(1).getCellByName("B" + iRowNumber.ToString()).String = listBajasPersonal.Item(intI).sNombreCompleto.Trim()
                xtext.getTextTables.getByIndex(1).getCellByName("C" + iRowNumber.ToString()).String = listBajasPersonal.Item(intI).sDescCategoria.Trim()
                xtext.getTextTables.getByIndex(1).getCellByName("D" + iRowNumber.ToString()).String = listBajasPersonal.Item(intI).sDescSala.Trim()
                xtext.getTextTables.getByIndex(1).getCellByName("E" + iRowNumber.ToString()).String = listBajasPersonal.Item(intI).sCurp.Trim()
                xtext.getTextTables.getByIndex(1).getCellByName("F" + iRowNumber.ToString()).String = listBajasPersonal.Item(intI).sNss.Trim()
                xtext.getTextTables.getByIndex(1).getCellByName("G" + iRowNumber.ToString()).String = listBajasPersonal.Item(intI).sDomicilio.Trim()

                ' A Date compared with Nothing is compared with its default value, so a row
                ' without a date gets an empty cell instead of that default date.
                If listBajasPersonal.Item(intI).dFechaAlta <> Nothing Then
                    xtext.getTextTables.getByIndex(1).getCellByName("H" + iRowNumber.ToString()).String = listBajasPersonal.Item(intI).dFechaAlta.ToShortDateString()
                Else
                    xtext.getTextTables.getByIndex(1).getCellByName("H" + iRowNumber.ToString()).String = ""
                End If

                If listBajasPersonal.Item(intI).dFechaBaja <> Nothing Then
                    xtext.getTextTables.getByIndex(1).getCellByName("I" + iRowNumber.ToString()).String = listBajasPersonal.Item(intI).dFechaBaja.ToShortDateString()
                Else
                    xtext.getTextTables.getByIndex(1).getCellByName("I" + iRowNumber.ToString()).String = ""
                End If
                iRowNumber += 1
            Next
            bExito = True

        Catch ex As Exception
            Throw New Exception("Error al Generar el Reporte de Bajas de Personal en OpenOffice. Descripción del Error: " + ex.Message)
        Finally
            ' Runs on success, on an empty list and on error alike.
            OOoTools.DisconnectOpenOffice(False)
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End Try
        Return bExito

    End Function

#End Region

    Private Sub frmListaSolicitudes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


    End Sub

    Private Sub btnConsultar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConsultar.Click

        Dim oBajasPersonal As New PersonalExtendedDto
        ' Only the month of one picker and the year of the other are used, passed as plain
        ' strings; March becomes "3", not "03".
        oBajasPersonal.sMes = CStr(Me.dtMes.Value.Month)
        oBajasPersonal.sAnio = CStr(Me.dtAnio.Value.Year)

        Dim cmdBajasPersonal As PersonalBuscarBajasCmd
        cmdBajasPersonal = New PersonalBuscarBajasCmd(oBajasPersonal)
        ' dc collects the command's messages. When it is not empty, the list and the grid keep
        ' their previous contents.
        dc = cmdBajasPersonal.Execute()

        If dc.Count > 0 Then
            ' Fatal messages are sorted by severity and shown on the error form. Any other
            ' messages go to the validation form.
            If ErrorHandler.HasFatalErrors(dc) Then
                'Error bloqueante        
                dc.OrderBySeverity()
                RedirectToErrorForm("Reporte de Bajas de Personal ", "- Buscar Bajas Personal :", dc)
            Else
                'Error, no bloqueante
                RedirectToValidationForm("Reporte de Bajas de Personal ", "- Buscar Bajas Personal :", dc)
            End If
        Else
            listBajasPersonal = cmdBajasPersonal.GetResultBajasPersonal
            ' Printing is allowed only when the query returned rows, which keeps the report
            ' method's empty-list branch from being reached through this form.
            If listBajasPersonal.Count = 0 Then
                Me.btnImprime.Enabled = False
            Else
                Me.btnImprime.Enabled = True
            End If

            ' The grid is unbound before the first six columns are mapped to properties, then
            ' rebound to the new list.
            Me.dgvBajasPersonal.DataSource = Nothing
            Me.dgvBajasPersonal.Refresh()

            Me.dgvBajasPersonal.Columns.Item(0).DataPropertyName = "dFechaAlta"
            Me.dgvBajasPersonal.Columns.Item(1).DataPropertyName = "dFechaBaja"
            Me.dgvBajasPersonal.Columns.Item(2).DataPropertyName = "sNombreCompleto"
            Me.dgvBajasPersonal.Columns.Item(3).DataPropertyName = "sDescCategoria"
            Me.dgvBajasPersonal.Columns.Item(4).DataPropertyName = "sDescSala"
            Me.dgvBajasPersonal.Columns.Item(5).DataPropertyName = "sCURP"
            Me.dgvBajasPersonal.DataSource = listBajasPersonal
            Me.dgvBajasPersonal.Refresh()

        End If

    End Sub

    ''' <summary>
    ''' OpenOffice is tried first and Word second. Any exception, including the one rethrown by the
    ''' report method, becomes a FatalException with code 0 shown on the error form.
    ''' </summary>
    Private Sub btnImprime_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnImprime.Click

        Try

            'OpenOffice
            If OOoTools.IsAppInstalled("OpenOffice.org.doc") Then
                ReporteBajaPersonal_OO()
                'Office
            ElseIf OOoTools.IsAppInstalled("Word.Application") Or OOoTools.IsAppInstalled(".docx") Then
                ReporteBajaPersonal()
            Else
                MsgBox("No cuenta con Office u OpenOffice Instalado", MsgBoxStyle.Critical, Me.Text)
            End If

        Catch ex As Exception
            Dim exList As New ExceptionList
            Dim ex1 As New FatalException(ex.Message, 0)
            exList.Add(ex1)
            'Muestra un formulario generico con la descripcion del error. '
            RedirectToErrorForm("Reporte de Bajas", "- Generar Reporte : ", exList)
        End Try

    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click

        Me.Close()

    End Sub
End Class
