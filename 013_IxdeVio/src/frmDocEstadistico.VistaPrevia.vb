' Option Compare Text makes every string comparison in this file case-insensitive. The form class
' lists past document submissions and regenerates their acknowledgement documents. CargaGrid loads
' the submissions log into dgEnvios through a DataTable. btnVistaPrevia_Click turns that table
' back into DTOs with DataTableToLista to find the selected record, asks for the last folios of
' its month, and then builds the statistical report and the attendance receipt through OpenOffice
' or Word, whichever is installed. CreateArchivoFirma copies an Excel template and fills it
' through OpenOffice or Excel interop. Command failures go through the form's dc collection to an
' error or validation form.
Option Compare Text
Imports BELDETOR.Framework.Util
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Framework.Logger
Imports BELDETOR.Command.Interfases
Imports BELDETOR.Dto.Cuidadores
Imports BELDETOR.Dto
Imports BELDETOR.Dto.ControlPoblacion
Imports BELDETOR.Framework.Exceptions.BaseException
Imports BELDETOR.Framework.Util.CommonExcel
Imports BELDETOR.Dto.WebServices
Imports System.IO
Imports System.Windows.Forms
Imports BELDETOR.Framework
Imports BELDETOR.Framework.Util.Reports
Imports System.Globalization
Imports BELDETOR.Framework.Exceptions.DaoException
Imports System.Threading
Imports BELDETOR.Command
Partial Public Class frmDocEstadistico
    Inherits AbstractForm

    ''' <summary>
    ''' Opens ReciboAsistencia.doc from the application folder through OpenOffice and writes into
    ''' its Mes, Guarderia and Recibo bookmarks. The wait cursor is shown until OpenOffice is
    ''' disconnected.
    ''' </summary>
    Public Sub ImpresionReporteAsistencia_OO(ByVal sReciboAsistencia As String, Optional ByVal FechaEnvio As String = "")

        Cursor.Current = Cursors.WaitCursor
        Dim sArchivo As String = Constants.gsAppPath & "ReciboAsistencia.doc"
        Dim oDocument As Object = OOoTools.OpenDocumentOpenOffice(sArchivo)

        ' The empty-string default means a caller with no date gets the current time as
        ' "dd/MM/yyyy hh:mm tt" (12-hour clock with AM/PM). A given date is parsed by CDate under
        ' the current culture and written as a long date.
        If FechaEnvio = "" Then
            oDocument.getBookmarks().getByName("Mes").getAnchor().String = Format(Now(), "dd/MM/yyyy hh:mm tt")
        Else
            oDocument.getBookmarks().getByName("Mes").getAnchor().String = CDate(FechaEnvio).ToLongDateString()
        End If

        ' The trimmed unit number and unit description are joined by a single space.
        oDocument.getBookmarks().getByName("Guarderia").getAnchor().String = Trim(Constants.gsCveNumeroUnidad) & " " & Constants.gsDescUnidad.Trim
        oDocument.getBookmarks().getByName("Recibo").getAnchor().String = Trim(sReciboAsistencia)

        OOoTools.DisconnectOpenOffice(False)

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Puts the send controls back in their starting state: both buttons enabled, the connection
    ''' notice shown and the progress bar emptied on a 0 to 100 scale.
    ''' </summary>
    Public Sub incializaEnvio()

        btEnvia.Enabled = True
        btsalir.Enabled = True
        lblInfo.Text = "IMPORTANTE: Deberá estar conectado a Internet para enviar los documentos."
        pbEnvio.Value = 0
        pbEnvio.Maximum = 100
        pbEnvio.Minimum = 0
        pbEnvio.Refresh()
    End Sub

    ''' <summary>
    ''' Maximum is set before Value so that a progress larger than the old maximum is accepted. For
    ''' example, progress 150 of 200 after a maximum of 100 would otherwise fall outside the bar's
    ''' range, which ProgressBar.Value rejects.
    ''' </summary>
    Private Sub ProgressEnvio(ByVal progress As Long, ByVal total As Long)

        pbEnvio.Maximum = total
        pbEnvio.Value = progress
        pbEnvio.Refresh()

    End Sub

    ''' <summary>
    ''' Regenerates both acknowledgements for the month of the selected row. It looks up the last
    ''' folios for that month, asks the user to confirm, and runs each generator in turn, reporting
    ''' success only if both finish.
    ''' </summary>
    Private Sub btnVistaPrevia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVistaPrevia.Click

        ' With no current row there is nothing to regenerate, so the handler returns quietly.
        If Me.dgEnvios.CurrentRow Is Nothing OrElse Me.dgEnvios.CurrentRow.Index = -1 Then
            Exit Sub
        End If

        Dim ultimoFolioEnvio As String
        Dim ultimoFolioAsistencia As String
        Dim envioDto As BitacoraEnviosDto = New BitacoraEnviosDto()
        Dim envioExtDto As BitacoraEnvioExtendedDto = New BitacoraEnvioExtendedDto()
        Dim ultimoRegistro As BitacoraEnviosDto = New BitacoraEnviosDto()
        Dim list As List(Of BitacoraEnviosDto) = New List(Of BitacoraEnviosDto)()
        ' The whole bound table is converted on every click. DataTableToLista keeps table row
        ' order, which the index lookup below relies on.
        list = DataTableToLista(Me.dgEnvios.DataSource)
        ' The bound row of the selected grid row is looked up in the table, so the list position
        ' matches the record whatever order the grid shows.
        ultimoRegistro = list.Item(CType(Me.dgEnvios.DataSource, DataTable).Rows.IndexOf(CType(Me.dgEnvios.CurrentRow.DataBoundItem, DataRowView).Row))
        ' Only the month key is copied into the query DTO, so the folio search is by sMesInfo
        ' alone.
        envioDto.sMesInfo = ultimoRegistro.sMesInfo

        Dim cmd As IntBuscarUltimoFolioEnvioCmd = New IntBuscarUltimoFolioEnvioCmd(envioDto)
        dc = cmd.Execute()

        ' Any message in dc means the command did not succeed. Fatal messages are sorted by
        ' severity and sent to the error form; all others go to the validation form.
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Envio de Documentos", "- Buscar Ultimo Envio :", dc)
            Else
                RedirectToValidationForm("Envio de Documentos", "- Buscar Ultimo Envio :", dc)
            End If
        Else

            envioExtDto = cmd.GetResult()
            ' When the command returns Nothing, both folio variables stay Nothing and the check
            ' below fails.
            If envioExtDto IsNot Nothing Then
                ultimoFolioEnvio = envioExtDto.sFolio
                ultimoFolioAsistencia = envioExtDto.sFolioAsistencia
            End If

            Dim mesUltimoRegistro As String = ultimoRegistro.sMesInfo

            Try
                ' In VB a Nothing string compares equal to "", so a missing folio fails its "<>
                ' """ test without raising an error. Both folios must be non-empty for the
                ' documents to be generated.
                If ultimoFolioEnvio <> "" And Not IsNothing(ultimoFolioEnvio) And ultimoFolioAsistencia <> "" And Not IsNothing(ultimoFolioAsistencia) Then
                    If MsgBox("Se generarán los folios correspondientes al reporte estadístico y a la lista de asistencia.¿Desea continuar?", MsgBoxStyle.YesNo + MsgBoxStyle.Information) = MsgBoxResult.No Then
                        Exit Sub
                    End If

                    ' sMesInfo is read as year then month. For example, "202403" becomes
                    ' "01-03-2024", which CDate parses under the current culture as the first day
                    ' of that month.
                    dtMes.Value = CDate("01-" & mesUltimoRegistro.Substring(4, 2) & "-" & mesUltimoRegistro.Substring(0, 4))
                    ' dFecha_Envio must have a value here. Each date goes to a long date string,
                    ' back to Date through CDate, and is then stored as a String in the default
                    ' date format.
                    Dim fechaEnvio As String = CDate(envioExtDto.dFecha_Envio.Value.ToLongDateString())
                    Dim fechaEnvioAsistencia As String = CDate(envioExtDto.dFechaEnvioAsistencia.ToLongDateString())

                    ' Each generator has its own Try, so a failure in the statistical report still
                    ' lets the attendance receipt be attempted. Any failure clears the flag and
                    ' suppresses the final success message.
                    Dim acusesGenerados As Boolean = True
                    Try
                        ' OpenOffice is preferred over Word. The report is chosen by the ".xls"
                        ' association, while the receipt below is chosen by the ".doc"
                        ' association.
                        If OOoTools.IsAppInstalled("OpenOffice.org.xls") Then
                            ReporteEstadistico_OO(ultimoFolioEnvio, fechaEnvio)
                        ElseIf OOoTools.IsAppInstalled("Word.Application") Or OOoTools.IsAppInstalled(".docx") Then
                            ReporteEstadistico(ultimoFolioEnvio, fechaEnvio)
                        Else
                            acusesGenerados = False
                            MsgBox("No cuenta con Office u OpenOffice Instalado", MsgBoxStyle.Critical, "BELDETOR Reportes")
                        End If
                    Catch ex As Exception
                        acusesGenerados = False
                        MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
                    End Try

                    Try
                        If OOoTools.IsAppInstalled("OpenOffice.org.doc") Then
                            ImpresionReporteAsistencia_OO(ultimoFolioAsistencia, fechaEnvioAsistencia)
                        ElseIf OOoTools.IsAppInstalled("Word.Application") Or OOoTools.IsAppInstalled(".docx") Then
                            ImpresionReporteAsistencia(ultimoFolioAsistencia, fechaEnvioAsistencia)
                        Else
                            acusesGenerados = False
                            MsgBox("No cuenta con Office u OpenOffice Instalado", MsgBoxStyle.Critical, "BELDETOR Reportes")
                        End If
                    Catch ex As Exception
                        acusesGenerados = False
                        MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
                    End Try

                    If acusesGenerados Then
                        MsgBox("Los acuses se generaron exitosamente", MsgBoxStyle.Information)
                    End If
                Else
                    MsgBox("Los folios no pueden ser generados. Ejecute el proceso de sincronicación para obtenerlos.")
                End If

            Catch ex As Exception
                ' Any other exception is rethrown as a plain Exception whose message holds the
                ' method name and the full original ToString text.
                Throw New Exception("btnVistaPrevia_Click: " & ex.ToString)
            End Try


        End If

    End Sub

    ''' <summary>
    ''' Fills dgEnvios with the submissions log. On success it also moves the month picker to the
    ''' current month late in the month.
    ''' </summary>
    Private Sub CargaGrid()

        Dim cmd As IntBuscarEnviosAcuseCmd = New IntBuscarEnviosAcuseCmd()
        dc = cmd.Execute()

        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Envio de Documentos", "- Buscar Envios :", dc)
            Else
                RedirectToValidationForm("Envio de Documentos", "- Buscar Envios :", dc)
            End If
        Else

            dgEnvios.AutoGenerateColumns = False
            Dim envios As List(Of BitacoraEnviosDto) = cmd.GetResult()

            Dim dt As DataTable = ListToTable(Of BitacoraEnviosDto).ListToDatatable(envios)

            dgEnvios.Columns(0).DataPropertyName = "sMesInfo"
            dgEnvios.Columns(1).DataPropertyName = "sTipoDocumento"
            dgEnvios.Columns(2).DataPropertyName = "dFecha_Envio"
            dgEnvios.Columns(3).DataPropertyName = "sFolio"
            dgEnvios.DataSource = dt
            dgEnvios.Refresh()

            ' On day 29, 30 or 31 the picker is set to the first day of the current month. The
            ' date is built as "01/month/year" and parsed under the current culture.
            If Date.Now.Day > 28 Then
                dtMes.Value = CDate("01" & "/" & Month(Date.Now) & "/" & Year(Date.Now))
            End If
            ' This shared Control setting turns off the cross-thread access check for all controls
            ' in the process, and it is set only after a successful load.
            CheckForIllegalCrossThreadCalls = False
        End If

    End Sub

    ''' <summary>
    ''' Builds one BitacoraEnviosDto per row, in row order, by reflection. Each public property is
    ''' set from the column with the same name, so the table must have a column for every property
    ''' or the row indexer throws. DBNull cells are passed on as empty strings.
    ''' </summary>
    Public Shared Function DataTableToLista(ByVal tabla As DataTable) As List(Of BitacoraEnviosDto)
        Dim coleccion As List(Of BitacoraEnviosDto) = New List(Of BitacoraEnviosDto)
        Dim objeto As BitacoraEnviosDto
        Dim i As Integer = 0
        While i <= tabla.Rows.Count() - 1
            ' Creando una instancias
            Dim tipo As Type = GetType(BitacoraEnviosDto)
            objeto = New BitacoraEnviosDto
            'Recorriendo las propiedades del objeto
            For Each propiedad As System.Reflection.PropertyInfo In tipo.GetProperties
                'Colocamos el valor de la propiedad al cual pertenece establecido en la fila del datatable
                propiedad.SetValue(objeto, ValorDefault(tabla.Rows(i)(propiedad.Name)), Nothing)
            Next

            coleccion.Add(objeto)
            i += 1
        End While
        Return coleccion

    End Function

    ''' <summary>
    ''' Maps a DBNull cell to "" and returns every other value unchanged.
    ''' </summary>
    Private Shared Function ValorDefault(ByVal objeto As Object) As Object
        If objeto Is System.DBNull.Value Then
            Return ""
        End If
        Return objeto
    End Function

    ''' <summary>
    ''' Returns True only when one of the two fillers finishes without an exception. Exceptions are
    ''' logged and shown, and the result stays False; if neither Office nor OpenOffice is found, a
    ''' message is shown and it also returns False.
    ''' </summary>
    Public Function CreateArchivoFirma(ByRef parametros As Integer(), ByRef listReporteEstadistico As List(Of ReporteEstadisticoDto)) As Boolean

        CreateArchivoFirma = False
        Dim sArchivoDestino As String
        Dim sArchivo As String = Constants.gsAppPath & "FormatoReporteEstadistico.xls"
        sArchivoDestino = Constants.gsAppPath & "ReporteEstadistico.xls"

        ' The template overwrites any earlier ReporteEstadistico.xls. If the template is missing,
        ' the existing destination file is used as it is.
        Dim f_contratos As New FileInfo(sArchivo)
        If f_contratos.Exists Then
            f_contratos.CopyTo(sArchivoDestino, True)
        End If

        Try
            If OOoTools.IsAppInstalled("OpenOffice.org.xls") Then
                ArchivoFirmaOpenOfficce(sArchivoDestino, parametros, listReporteEstadistico)
                CreateArchivoFirma = True
            Else
                If OOoTools.IsAppInstalled("Excel.Application") Or OOoTools.IsAppInstalled(".xlsx") Then
                    ArchivoFirmaExcel(sArchivoDestino, parametros, listReporteEstadistico)
                    CreateArchivoFirma = True
                Else
                    MsgBox("No cuenta con Office u OpenOffice Instalado", MsgBoxStyle.Critical, "BELDETOR Envios")
                End If
            End If
        Catch ex As Exception
            CommonLogger.EscribeLog("EnvioEstadisticoEnviarCmd - CreateArchivoFirma : Ha Ocurrido Un Error Al Generar el Archivo de Firma | Error: " & ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try

    End Function


    ''' <summary>
    ''' Fills the first worksheet of the workbook at path, one row per report record. The thread
    ''' culture is set to en-US while writing, and the saved culture is restored in Finally.
    ''' </summary>
    Private Sub ArchivoFirmaExcel(ByVal path As String, ByRef parametros As Integer(), ByRef listReporteEstadistico As List(Of ReporteEstadisticoDto))
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' The culture saved here is restored in Finally, whether the fill succeeds or fails.
        Dim salvaFormatoMoneda As CultureInfo = Thread.CurrentThread.CurrentCulture


        Dim xlEx As Microsoft.Office.Interop.Excel.Application
        Dim xlWb As Microsoft.Office.Interop.Excel.Workbook
        Dim DefaultWS As Microsoft.Office.Interop.Excel.Worksheet


        Try
            If Thread.CurrentThread.CurrentCulture.LCID = New CultureInfo("en-US").LCID Then

                Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")

            End If


            ' Whatever the check above decided, the thread is now set to en-US for all Excel
            ' writes.
            Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
            xlEx = Reports.GetExcelApplication(path)

            Try
                ' A failure to get the first workbook is rethrown with the report's error text and
                ' then handled by the outer Catch.
                xlWb = xlEx.Workbooks.Item(1)
            Catch ex As Exception
                Throw New Exception("Ha ocurrido un Error al generar el Reporte Estadistico. Error: " & ex.Message)
            End Try

            DefaultWS = xlWb.Worksheets(1)
            ' Excel stays visible while the cells are filled and is hidden again in Finally.
            DefaultWS.Application.Visible = True

            ' Data starts at row 2. Record k (counting from 0) goes to row k+2 and reads
            ' parametros(k), so the third record lands in row 4 with parametros(2). parametros
            ' must have at least as many entries as the list.
            Dim i As Integer = 2
            For Each renglon As ReporteEstadisticoDto In listReporteEstadistico
                DefaultWS.Cells(i, 1) = renglon.sCveNumeroUnidad
                DefaultWS.Cells(i, 2) = renglon.sCveEsquema
                DefaultWS.Cells(i, 3) = renglon.sCveLocalidad
                DefaultWS.Cells(i, 4) = renglon.sCveTipoMovimiento
                DefaultWS.Cells(i, 5) = renglon.siAnio
                DefaultWS.Cells(i, 6) = renglon.iMes
                DefaultWS.Cells(i, 7) = renglon.iDiasLaborados
                DefaultWS.Cells(i, 8) = renglon.sCveDelegacion
                DefaultWS.Cells(i, 9) = renglon.iMadresAsegurados
                DefaultWS.Cells(i, 10) = renglon.iPadresAsegurados
                DefaultWS.Cells(i, 11) = renglon.iMadresDRARONO
                DefaultWS.Cells(i, 12) = renglon.iPadresDRARONO
                DefaultWS.Cells(i, 13) = renglon.sCveNumeroSala
                DefaultWS.Cells(i, 14) = renglon.iCapacidadInstalada
                DefaultWS.Cells(i, 15) = renglon.iPoblacionMesAnterior
                DefaultWS.Cells(i, 16) = renglon.iNinosEntran
                DefaultWS.Cells(i, 17) = renglon.iNinosSalen
                DefaultWS.Cells(i, 18) = renglon.sMesAnterior
                DefaultWS.Cells(i, 19) = renglon.siAsegurados
                DefaultWS.Cells(i, 20) = renglon.siUsuariosAsegurados
                DefaultWS.Cells(i, 21) = renglon.siNinos
                DefaultWS.Cells(i, 22) = renglon.siTotalDRARONO
                DefaultWS.Cells(i, 23) = renglon.iSolicitudesPendientesAsegurados
                DefaultWS.Cells(i, 24) = renglon.iSolicitudesPendientesDRARONO
                DefaultWS.Cells(i, 25) = renglon.iFaltasJustificadas
                DefaultWS.Cells(i, 26) = renglon.sMesSiguiente
                DefaultWS.Cells(i, 27) = renglon.iPoblacionNinos
                DefaultWS.Cells(i, 28) = renglon.iPoblacionNinas
                DefaultWS.Cells(i, 29) = renglon.iPoblacionFinmes
                DefaultWS.Cells(i, 30) = renglon.iAsistencias
                ' Column 31 is the only value taken from parametros instead of from the record
                ' itself.
                DefaultWS.Cells(i, 31) = parametros(i - 2)
                DefaultWS.Cells(i, 32) = renglon.iAlinicioMes
                DefaultWS.Cells(i, 33) = renglon.iDuranteMes
                DefaultWS.Cells(i, 34) = renglon.iTotalInscripciones
                DefaultWS.Cells(i, 35) = renglon.iRetirosLimiteEdad
                DefaultWS.Cells(i, 36) = renglon.iRetirosOtrasCausas
                DefaultWS.Cells(i, 37) = renglon.iTotalRetiros
                DefaultWS.Cells(i, 38) = renglon.iDiasPorSala
                DefaultWS.Cells(i, 39) = renglon.iFaltasInjustificadas
                DefaultWS.Cells(i, 40) = renglon.iTotalFaltas
                DefaultWS.Cells(i, 41) = renglon.iNinosAseguradas
                DefaultWS.Cells(i, 42) = renglon.iNinosDRARONO
                DefaultWS.Cells(i, 43) = renglon.fFactorNinoPorSala
                DefaultWS.Cells(i, 44) = renglon.iTotalSolicitudesPendientes
                DefaultWS.Cells(i, 45) = renglon.iSolicitudesTramite
                DefaultWS.Cells(i, 46) = renglon.iBecadosSEP
                DefaultWS.Cells(i, 47) = renglon.iDispAutorizada
                DefaultWS.Cells(i, 48) = renglon.iDispSugerida
                DefaultWS.Cells(i, 49) = renglon.dFechaUltimoDiaServicio
                DefaultWS.Cells(i, 50) = renglon.iDiasHabiles
                i += 1
            Next

        Catch ex As Exception
            ' The error is logged and rethrown with the method name, and CreateArchivoFirma
            ' catches it and turns it into a False result.
            CommonLogger.EscribeLog("EnvioEstadisticoEnviarCmd - ArchivoFirmaExcel : Ha Ocurrido Un Error Al Generar el Archivo de Firma en Microsoft Excel | Error: " & ex.Message)
            Throw New Exception("ArchivoFirmaExcel: " & ex.Message)
        Finally
            ' Cleanup runs on both paths: Excel is hidden, the workbook is closed with
            ' Close(False), which discards unsaved changes, and the application is quit. Each step
            ' is guarded against an object that was never assigned.
            If DefaultWS IsNot Nothing Then
                DefaultWS.Application.Visible = False
            End If
            DefaultWS = Nothing
            If xlWb IsNot Nothing Then
                xlWb.Close(False)
            End If
            xlWb = Nothing
            If xlEx IsNot Nothing Then
                xlEx.Quit()
            End If
            xlEx = Nothing

            ' This blocks the calling thread, here the UI thread, for five seconds before the
            ' culture and cursor are restored.
            Thread.Sleep(5000)
            Thread.CurrentThread.CurrentCulture = salvaFormatoMoneda
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        End Try


        ' If the restored culture is en-US, it is replaced with a specific culture built from its
        ' own name.
        If Thread.CurrentThread.CurrentCulture.LCID = New CultureInfo("en-US").LCID Then

            Dim ci As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CurrentCulture

            Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture(ci.Name)

        End If
    End Sub


End Class
