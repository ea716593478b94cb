' Builds the monthly attendance list for the selected room and shift by filling a spreadsheet
' template opened through OpenOffice. It fetches the records through a command object, and any
' returned message sends the user to an error or validation form instead. Records are grouped by
' consecutive equal CURP, giving one sheet row per child. Each attendance code becomes a mark in
' that child's day column and updates per-child, per-day and grand totals, which are written to
' fixed template rows before the unused rows are deleted. The thread culture is switched to en-US
' for the work and restored afterwards. With Option Compare Text, every string comparison here
' ignores case, including the CURP grouping, the Select Case on attendance codes and the
' weekday-name checks.
Option Compare Text

Imports BELDETOR.Framework
Imports BELDETOR.Framework.Util
Imports BELDETOR.Framework.BaseDeDatos
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Command
Imports BELDETOR.Command.ControlPoblacion
Imports BELDETOR.Command.Padron
Imports BELDETOR.Command.Facade
Imports BELDETOR.Command.General
Imports BELDETOR.Dto
Imports BELDETOR.Dto.ControlPoblacion
Imports BELDETOR.Dto.Padron
Imports System.Drawing.Imaging
Imports System.Threading

Partial Public Class frmReportes
Inherits AbstractForm

#Region "REPORTES"
#Region "REPORTES LISTAS-ASISTENCIAS"
    Private Function ReporteAsistencia_OO() As Boolean

        ' Keeps the caller's culture so the Finally block can restore it on every exit path,
        ' including the early Exit Function returns.
        Dim loCurrentCultura As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        ' When the thread already runs en-US, it is replaced by a fresh instance from
        ' CreateSpecificCulture. Any other culture is left unchanged here.
        If Thread.CurrentThread.CurrentCulture.LCID = (New System.Globalization.CultureInfo("en-US")).LCID Then
            Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")
        End If
        Dim sMensajeGrabacion As String
        Dim sCveDelegacion As String
        Dim oDoc As Object
        Dim oDoc2 As Object
        Dim oSheet As Object
        Dim dvDatosGrid As New DataView
        Dim DRV As DataRowView
        Dim dv As DataRowView
        Dim alComprueba As New ArrayList
        Dim ld As Date
        Dim oTipoAsistencia As Object
        Dim loCursores As Windows.Forms.Cursors
        Dim loCursor As Windows.Forms.Cursor

        Dim nId As Short
        Dim la As Short
        Dim nColumna As Integer
        Dim nNumeroRegistros As Integer
        Dim nNumeroRenglon As Integer
        Dim nNumeroDiaActual As Integer
        Dim nPrimeraFila As Integer
        Dim sCurp As String
        Dim sCurpSiguiente As String
        Dim sMarca As String
        Dim DiaSemana As String
        Dim bNegrita As Boolean
        Dim bCursiva As Boolean
        Dim bEsManual As Boolean

        ' Per-day counters shared by all children and never reset inside the loops. Each is
        ' indexed by day-of-month minus one, so only indexes 0 to 30 of the 32 slots are ever
        ' touched.
        Dim aiDiaAusente(31) As Integer  'ausentes
        Dim aiDiaIAPrimariaNoAsistioAAdd(31) As Integer
        Dim aiDiaActividadesManual(31) As Integer
        Dim aiDiaActividades(31) As Integer
        'sumar la inasitencia inj o jus
        Dim aiDiaIAPreescolarSinPuntoNoAsistido(31) As Integer
        Dim aiDiaFaltasInJustificadas(31) As Integer
        Dim aiDiaTotalFaltas(31) As Integer

        ' The first six of these (activities, faltas, Add, justified, aprend and
        ' iTotalAUAREtardos) are reset for every child. The rest accumulate over the whole report
        ' and start at zero only through VB default initialization.
        Dim iTotalActividades As Integer
        Dim iTotalFaltas As Integer
        Dim iTotalAdd As Integer
        Dim iTotalPreescolarSinPuntoNoAsistidoJustifi As Integer
        Dim iFaltasJustificadas As Integer
        Dim iTotalAprendinasistencia As Integer

        Dim iTotalAusentes As Integer
        Dim iAddNoInaistioToAndando As Integer
        Dim iTotalandos As Integer
        Dim iTotalPreescolarSinPuntoNoAsistido As Integer
        Dim iTotalActividadesManual As Integer

        ' Report-wide totals, written once into the totals block after all children are processed.
        Dim dTotalFactorNino As Decimal = 0
        Dim iTotalFaltasACctividades As Integer = 0
        Dim iTotalFaltasAdd As Integer = 0
        'Se actualiza el ciclo y la cuenta No. 022-09
        Dim iTotalAUAREtardos As Integer = 0
        Dim iTotalCARENCIAMaterno As Integer = 0

        Try
            'se cambia la cultura actual por le en-US para poder renderear el campo de fecha 
            '(dtmes) a la BD dado que el procedimiento de obtención de la lista de  asistencias  
            'espera como entrada una cadena con los formato mm

            ReporteAsistencia_OO = False

            ' Filter for the report query: delegation and unit come from global constants, the
            ' month from dtMes, and room and shift from the combo boxes' selected values.
            Dim loDto As New ReporteAsistenciaDto
            loDto.sCveDelegacion = BELDETOR.Framework.Util.Constants.gsCveDelegacion
            loDto.sCveNumeroUnidad = BELDETOR.Framework.Util.Constants.gsCveNumeroUnidad
            ' toYearMonth's result has every single quote stripped, so the DTO carries the bare
            ' year-month text.
            loDto.sMesConsulta = CommonUtils.toYearMonth(Me.dtMes.Value.Date).Replace("'", "")
            loDto.sCveNumeroSala = CStr(Me.cbSala.SelectedValue)
            loDto.sCveTurno = CStr(Me.cbturno.SelectedValue)

            ' Execute returns the message collection into the form-level dc. The data itself is
            ' read separately through GetReporteAsistencia only when dc is empty.
            Dim loCmd = New CtrlPobGeneraReporteAsistenciaCmd(loDto)
            dc = loCmd.Execute()

            ' Any message aborts the report, even a non-fatal one. Fatal ones are sorted by
            ' severity and shown on the error form, the rest on the validation form. The function
            ' then returns False.
            If dc.Count > 0 Then
                If ErrorHandler.HasFatalErrors(dc) Then
                    dc.OrderBySeverity()
                    RedirectToErrorForm("Reportes Control de Población", "- Genera Reporte :", dc)
                Else
                    RedirectToValidationForm("Reportes Control de Población", "- Genera Reporte :", dc)
                End If
                Exit Function
            End If

            Dim loListadoListaAsistencias As New List(Of ReporteAsistenciaDto)
            ' The list created on the previous line is replaced by the command's result. An empty
            ' result shows a notice and returns False before any document is opened.
            loListadoListaAsistencias = loCmd.GetReporteAsistencia
            If loListadoListaAsistencias.Count = 0 Then
                MsgBox("No hay información de Listas de Asistencias ", MsgBoxStyle.Information)
                Exit Function
            End If

            'Abre el libro de Excel
            sMensajeGrabacion = Constants.gsAppPath & "\rptListaAsistencias.xls"
            'Abrir libro
            If Thread.CurrentThread.CurrentCulture.LCID = (New System.Globalization.CultureInfo("en-US")).LCID Then
                Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")
            End If
            ' Whatever the earlier check decided, the culture is forced to en-US here. It stays
            ' en-US for the document work, including the CDate parse of the month start and the
            ' number-to-text conversions in setString.
            Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
            Try
                ' If the template cannot be opened, the user sees the error and the function
                ' returns False. The Finally block still restores the culture.
                oDoc = OOoTools.OpenDocumentOpenOffice(sMensajeGrabacion)
            Catch ex As Exception
                MsgBox("Ha Ocurrido un problema al mostrar el Reporte de Listas de Asistencia en OpenOffice. Error: " & ex.Message, MsgBoxStyle.Critical)
                Exit Function
            End Try
            ' Every write below targets the first sheet of the template.
            oSheet = oDoc.Sheets.getByIndex(0)

            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

            Dim args(0) As Object
            ' Builds a ToPoint property and dispatches the UNO GoToCell command so the view's
            ' selection moves to cell A5.
            args(0) = OOoTools.MakePropertyValue("ToPoint", "$A$5")
            OOoTools.execDispatch(".uno:GoToCell", args)

            ' getCellByPosition takes a zero-based (column, row), so column 27 is AB. This writes
            ' schema-unit plus unit description into AB8, the month into AB7 and the room name
            ' into AB6.
            oSheet.getCellByPosition(27, 7).setString(Constants.gsCveEsquema & "-" & Trim(Constants.gsCveNumeroUnidad) & " " & Trim(Constants.gsDescUnidad))
            ' Takes the picker's display text, removes the year digits and upper-cases what is
            ' left, then appends two spaces and the year. The year therefore always ends up last,
            ' whatever position it had in the display text.
            oSheet.getCellByPosition(27, 6).setString(UCase(Me.dtMes.Text.Replace(Me.dtMes.Value.Year.ToString(), "")) & "  " & Me.dtMes.Value.Year)
            oSheet.getCellByPosition(27, 5).setString(Trim(Me.cbSala.Text))

            'Inicializa las variables que contendran los totales
            nColumna = 12
            ' Despite its name, nColumna is the zero-based sheet row. Children start at row index
            ' 12, which is sheet row 13, and move down one row per child.
            nNumeroRegistros = 0
            nId = 0

            nNumeroRegistros = loListadoListaAsistencias.Count
            'Por cada registro en la tabla temporal
            nNumeroRenglon = 1
            ' One outer pass per child. The inner loop advances nId, so the outer loop ends once
            ' every record has been consumed.
            While nId < nNumeroRegistros
                ' Birth date goes into column B as a cell value rather than text, and the trimmed
                ' name goes into column D.
                oSheet.getCellByPosition(1, nColumna).Value = loListadoListaAsistencias(nId).dNacimiento
                oSheet.getCellByPosition(3, nColumna).setString(Trim(loListadoListaAsistencias(nId).sNombre))
                ' Both CURPs start equal, so the inner loop always processes at least the current
                ' record.
                sCurp = Trim(loListadoListaAsistencias(nId).sCURPNino)
                sCurpSiguiente = Trim(loListadoListaAsistencias(nId).sCURPNino)

                'Iniciador de totales
                iTotalActividades = 0
                ' Counters for the child's own summary columns, reset before reading that child's
                ' records.
                iTotalFaltas = 0
                iTotalAdd = 0
                iFaltasJustificadas = 0
                iTotalAprendinasistencia = 0
                iTotalAUAREtardos = 0

                ' Consumes consecutive records with the same CURP, compared case-insensitively. A
                ' child's records must arrive adjacent; otherwise that child produces two rows.
                ' The next CURP is only read while nId is in range, so the final comparison uses
                ' the last record's value.
                While sCurpSiguiente = sCurp And nId < nNumeroRegistros
                    bNegrita = False
                    bCursiva = False
                    ' The manual flag only affects formatting: it makes an "A" mark bold below.
                    bEsManual = CBool(loListadoListaAsistencias(nId).bEsManual)
                    ' Every recognized code adds one to exactly one of three groups: activities
                    ' (iTotalActividades, aiDiaActividades, iTotalandos), Add (iTotalAdd,
                    ' aiDiaIAPreescolarSinPuntoNoAsistido, iTotalPreescolarSinPuntoNoAsistido) or
                    ' faltas (iTotalFaltas, aiDiaFaltasInJustificadas, iTotalActividadesManual).
                    ' Some codes also set bold or italic or touch extra counters. Codes are
                    ' compared case-insensitively, so "a" would take the "A" branch.
                    Select Case loListadoListaAsistencias(nId).sTipoAsistencia
                        Case "1"
                            sMarca = "F"
                            iTotalFaltas = iTotalFaltas + 1
                            ' Day(dDia) - 1 turns the record's day of month into a zero-based
                            ' slot: day 1 goes to slot 0, day 31 to slot 30.
                            aiDiaFaltasInJustificadas(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) = _
                            aiDiaFaltasInJustificadas(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) + 1
                            iTotalActividadesManual = iTotalActividadesManual + 1
                        Case "2"
                            sMarca = "A"
                            iTotalActividades = iTotalActividades + 1
                            aiDiaActividades(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) = _
                            aiDiaActividades(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) + 1
                            iTotalandos = iTotalandos + 1
                        Case "3"
                            sMarca = "J"
                            iTotalAdd = iTotalAdd + 1
                            aiDiaIAPreescolarSinPuntoNoAsistido(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) = _
                            aiDiaIAPreescolarSinPuntoNoAsistido(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) + 1
                            iTotalPreescolarSinPuntoNoAsistido = iTotalPreescolarSinPuntoNoAsistido + 1
                        Case "4"
                            sMarca = "T"
                            bNegrita = True
                            ' Codes "4", "5" and "6" also count toward the per-child aprend total
                            ' and the per-day aiDiaIAPrimariaNoAsistioAAdd /
                            ' iAddNoInaistioToAndando totals, on top of their main group.
                            iTotalAprendinasistencia = iTotalAprendinasistencia + 1
                            aiDiaIAPrimariaNoAsistioAAdd(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) = _
                            aiDiaIAPrimariaNoAsistioAAdd(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) + 1
                            iAddNoInaistioToAndando = iAddNoInaistioToAndando + 1
                            iTotalActividades = iTotalActividades + 1
                            aiDiaActividades(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) = _
                            aiDiaActividades(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) + 1
                            iTotalandos = iTotalandos + 1
                        Case "5"
                            sMarca = "t"
                            iTotalAprendinasistencia = iTotalAprendinasistencia + 1
                            aiDiaIAPrimariaNoAsistioAAdd(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) = _
                            aiDiaIAPrimariaNoAsistioAAdd(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) + 1
                            iAddNoInaistioToAndando = iAddNoInaistioToAndando + 1
                            iTotalFaltas = iTotalFaltas + 1
                            aiDiaFaltasInJustificadas(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) = _
                            aiDiaFaltasInJustificadas(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) + 1
                            iTotalActividadesManual = iTotalActividadesManual + 1
                        Case "6"
                            sMarca = "T"
                            bCursiva = True
                            iTotalAprendinasistencia = iTotalAprendinasistencia + 1
                            aiDiaIAPrimariaNoAsistioAAdd(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) = _
                            aiDiaIAPrimariaNoAsistioAAdd(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) + 1
                            iAddNoInaistioToAndando = iAddNoInaistioToAndando + 1
                            iTotalAdd = iTotalAdd + 1
                            aiDiaIAPreescolarSinPuntoNoAsistido(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) = _
                            aiDiaIAPreescolarSinPuntoNoAsistido(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) + 1
                            iTotalPreescolarSinPuntoNoAsistido = iTotalPreescolarSinPuntoNoAsistido + 1
                        Case "7"
                            sMarca = "B"
                            bNegrita = False
                            'Inasistencia Canalizado
                            iFaltasJustificadas = iFaltasJustificadas + 1
                            aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) = _
                            aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) + 1
                            iTotalAusentes = iTotalAusentes + 1
                            iTotalActividades = iTotalActividades + 1
                            aiDiaActividades(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) = _
                            aiDiaActividades(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) + 1
                            iTotalandos = iTotalandos + 1
                        Case "8"
                            sMarca = "b"
                            'Inasistencia Canalizado
                            iFaltasJustificadas = iFaltasJustificadas + 1
                            aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) = _
                            aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) + 1
                            iTotalAusentes = iTotalAusentes + 1
                            iTotalFaltas = iTotalFaltas + 1
                            aiDiaFaltasInJustificadas(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) = _
                            aiDiaFaltasInJustificadas(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) + 1
                            iTotalActividadesManual = iTotalActividadesManual + 1
                        Case "9"
                            sMarca = "b"
                            bCursiva = True
                            'Inasistencia Canalizado
                            iFaltasJustificadas = iFaltasJustificadas + 1
                            aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) = _
                            aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) + 1
                            iTotalAusentes = iTotalAusentes + 1
                            iTotalAdd = iTotalAdd + 1
                            aiDiaIAPreescolarSinPuntoNoAsistido(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) = _
                            aiDiaIAPreescolarSinPuntoNoAsistido(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) + 1
                            iTotalPreescolarSinPuntoNoAsistido = iTotalPreescolarSinPuntoNoAsistido + 1
                        Case "A"
                            sMarca = "I"
                            bNegrita = False
                            iTotalActividades = iTotalActividades + 1
                            aiDiaActividades(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) = _
                            aiDiaActividades(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) + 1
                            iTotalandos = iTotalandos + 1
                            ' Codes "A", "B", "C", "H", "J", "K", "L" and "M" withdraw one earlier
                            ' justified absence of the same child, if any exist, on the current
                            ' record's day. Example: "7" on day 3 and then "A" on day 5 leave
                            ' aiDiaAusente slot 2 at 1, slot 4 at -1 and iTotalAusentes back at 0.
                            If iFaltasJustificadas > 0 Then
                                iFaltasJustificadas = iFaltasJustificadas - 1
                                aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) = _
                                aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) - 1
                                iTotalAusentes = iTotalAusentes - 1
                            End If
                        Case "B"
                            sMarca = "i"
                            iTotalFaltas = iTotalFaltas + 1
                            aiDiaFaltasInJustificadas(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) = _
                            aiDiaFaltasInJustificadas(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) + 1
                            iTotalActividadesManual = iTotalActividadesManual + 1
                            If iFaltasJustificadas > 0 Then
                                iFaltasJustificadas = iFaltasJustificadas - 1
                                aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) = _
                                aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) - 1
                                iTotalAusentes = iTotalAusentes - 1
                            End If
                        Case "C"
                            sMarca = "i"
                            bCursiva = True
                            iTotalAdd = iTotalAdd + 1
                            aiDiaIAPreescolarSinPuntoNoAsistido(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) = _
                            aiDiaIAPreescolarSinPuntoNoAsistido(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) + 1
                            iTotalPreescolarSinPuntoNoAsistido = iTotalPreescolarSinPuntoNoAsistido + 1
                            If iFaltasJustificadas > 0 Then
                                iFaltasJustificadas = iFaltasJustificadas - 1
                                aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) = _
                                aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) - 1
                                iTotalAusentes = iTotalAusentes - 1
                            End If
                        Case "D"
                            'Grupo F F
                            sMarca = "A"
                            bNegrita = True
                            iTotalActividades = iTotalActividades + 1
                            aiDiaActividades(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) = _
                            aiDiaActividades(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) + 1
                            iTotalandos = iTotalandos + 1
                        Case "E"
                            'Grupo T F
                            sMarca = "A"
                            bCursiva = True
                            iTotalActividades = iTotalActividades + 1
                            aiDiaActividades(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) = _
                            aiDiaActividades(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) + 1
                            iTotalandos = iTotalandos + 1
                        Case "F"
                            sMarca = "B"
                            bNegrita = True
                            'Inasistencia Canalizado
                            iFaltasJustificadas = iFaltasJustificadas + 1
                            aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) = _
                            aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) + 1
                            iTotalAusentes = iTotalAusentes + 1
                            iTotalActividades = iTotalActividades + 1
                            aiDiaActividades(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) = _
                            aiDiaActividades(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) + 1
                            iTotalandos = iTotalandos + 1
                        Case "G"
                            sMarca = "B"
                            bCursiva = True
                            'Inasistencia Canalizado
                            iFaltasJustificadas = iFaltasJustificadas + 1
                            aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) = _
                            aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) + 1
                            iTotalAusentes = iTotalAusentes + 1
                            iTotalActividades = iTotalActividades + 1
                            aiDiaActividades(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) = _
                            aiDiaActividades(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) + 1
                            iTotalandos = iTotalandos + 1
                        Case "H"
                            sMarca = "I"
                            bNegrita = True
                            'Inasistencia Canalizado
                            iTotalActividades = iTotalActividades + 1
                            aiDiaActividades(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) = _
                            aiDiaActividades(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) + 1
                            iTotalandos = iTotalandos + 1
                            If iFaltasJustificadas > 0 Then
                                iFaltasJustificadas = iFaltasJustificadas - 1
                                aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) = _
                                aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) - 1
                                iTotalAusentes = iTotalAusentes - 1
                            End If
                        Case "J"
                            sMarca = "I"
                            bCursiva = True
                            iTotalActividades = iTotalActividades + 1
                            aiDiaActividades(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) = _
                            aiDiaActividades(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) + 1
                            iTotalandos = iTotalandos + 1
                            If iFaltasJustificadas > 0 Then
                                iFaltasJustificadas = iFaltasJustificadas - 1
                                aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) = _
                                aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) - 1
                                iTotalAusentes = iTotalAusentes - 1
                            End If
                        ' Codes "K", "L", "M" and "N" also count into aiDiaTotalFaltas and the
                        ' report-wide iTotalFaltasAdd and iTotalFaltasACctividades.
                        Case "K", "L"
                            sMarca = "i*"
                            iTotalFaltas = iTotalFaltas + 1
                            aiDiaFaltasInJustificadas(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) = _
                            aiDiaFaltasInJustificadas(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) + 1
                            iTotalActividadesManual = iTotalActividadesManual + 1
                            If iFaltasJustificadas > 0 Then
                                iFaltasJustificadas = iFaltasJustificadas - 1
                                aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) = _
                                aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) - 1
                                iTotalAusentes = iTotalAusentes - 1
                            End If
                            iTotalFaltasAdd = iTotalFaltasAdd + 1
                            aiDiaTotalFaltas(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) = _
                            aiDiaTotalFaltas(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) + 1
                            iTotalFaltasACctividades = iTotalFaltasACctividades + 1
                        Case "M"
                            sMarca = "I*"
                            bCursiva = True
                            iTotalAdd = iTotalAdd + 1
                            aiDiaIAPreescolarSinPuntoNoAsistido(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) = _
                            aiDiaIAPreescolarSinPuntoNoAsistido(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) + 1
                            iTotalPreescolarSinPuntoNoAsistido = iTotalPreescolarSinPuntoNoAsistido + 1
                            If iFaltasJustificadas > 0 Then
                                iFaltasJustificadas = iFaltasJustificadas - 1
                                aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) = _
                                aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) - 1
                                iTotalAusentes = iTotalAusentes - 1
                            End If
                            iTotalFaltasAdd = iTotalFaltasAdd + 1
                            aiDiaTotalFaltas(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) = _
                            aiDiaTotalFaltas(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) + 1
                            iTotalFaltasACctividades = iTotalFaltasACctividades + 1
                        Case "N"
                            sMarca = "F*"
                            iTotalFaltas = iTotalFaltas + 1
                            aiDiaFaltasInJustificadas(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) = _
                            aiDiaFaltasInJustificadas(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) + 1
                            iTotalActividadesManual = iTotalActividadesManual + 1
                            iTotalFaltasAdd = iTotalFaltasAdd + 1
                            aiDiaTotalFaltas(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) = _
                            aiDiaTotalFaltas(Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia) - 1) + 1
                            iTotalFaltasACctividades = iTotalFaltasACctividades + 1
                        ' Unknown codes write a blank mark and change no counter.
                        Case Else
                            sMarca = " "

                    End Select

                    oTipoAsistencia = loListadoListaAsistencias(nId).dDia

                    ' A manual record whose mark is "A" (codes "2", "D", "E") is bolded. Code "E"
                    ' is already italic, so it ends up bold and italic.
                    If bEsManual And sMarca = "A" Then
                        bNegrita = True
                    End If

                    If bNegrita Then
                        ' The day column is 5 + day, so day 1 lands in column index 6 (G) and day
                        ' 31 in index 36. Formatting is applied before the text and is never
                        ' cleared, so the template's own styling stays on unmarked cells.
                        oSheet.getCellByPosition(5 + Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia), nColumna).CharWeight = 175
                    End If

                    If bCursiva Then
                        ' CharPosture 2 is the italic slant in the UNO FontSlant enumeration.
                        oSheet.getCellByPosition(5 + Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia), nColumna).CharPosture = 2
                    End If

                    ' A later record for the same child and day overwrites the earlier mark, but
                    ' both records have already been counted.
                    oSheet.getCellByPosition(5 + Microsoft.VisualBasic.DateAndTime.Day(loListadoListaAsistencias(nId).dDia), nColumna).setString(sMarca)
                    ' Moving to the next record and refreshing sCurpSiguiente is what ends the
                    ' inner loop when the CURP changes or the list runs out.
                    nId = nId + 1
                    If nId < nNumeroRegistros Then
                        sCurpSiguiente = Trim(loListadoListaAsistencias(nId).sCURPNino)
                    End If
                End While

                ' After the outer loop this holds the last child's row, which the final row
                ' deletion is based on.
                nPrimeraFila = nColumna

                ' Column AL gets the child's remaining justified absences plus its aprend count.
                oSheet.getCellByPosition(37, nColumna).setString(iFaltasJustificadas + iTotalAprendinasistencia)

                ' nId - 1 is the child's last record. When its next-room value is not DBNull and
                ' differs from the selected room, a "1" is written in column 39 and both the
                ' per-child counter and the report-wide iTotalCARENCIAMaterno are incremented.
                If loListadoListaAsistencias(nId - 1).sSalaSiguiente IsNot DBNull.Value Then
                    'Esta validación se hace porque falta definir con el BComite si se le 
                    'debe de poner una marca aquí. No siempre se deberá de pone cero
                    If loListadoListaAsistencias(nId - 1).sSalaSiguiente <> cbSala.SelectedValue Then
                        oSheet.getCellByPosition(39, nColumna).setString("1")
                        iTotalAUAREtardos = iTotalAUAREtardos + 1
                        iTotalCARENCIAMaterno = iTotalCARENCIAMaterno + 1
                    End If
                End If

                ' Since iTotalAUAREtardos is reset per child, column 38 shows 0 or 1.
                oSheet.getCellByPosition(38, nColumna).setString(iTotalAUAREtardos)

                ' Columns 39, 40 and 41 hold the child's activities, Add and faltas counts.
                oSheet.getCellByPosition(39, nColumna).setString(iTotalActividades)

                oSheet.getCellByPosition(40, nColumna).setString(iTotalAdd)

                oSheet.getCellByPosition(41, nColumna).setString(iTotalFaltas)

                ' Every recognized code adds to exactly one of the three groups, so this sum
                ' equals the number of the child's records with a recognized code.
                oSheet.getCellByPosition(42, nColumna).setString(iTotalActividades + iTotalAdd + iTotalFaltas)

                ' The child's factor is taken from its last record and also added to the report
                ' total.
                oSheet.getCellByPosition(43, nColumna).setString(loListadoListaAsistencias(nId - 1).fFactorNino)

                dTotalFactorNino += loListadoListaAsistencias(nId - 1).fFactorNino

                ' Builds a month/01/year string, which the en-US culture parses month-first, to
                ' get the first day of the selected month. It is recomputed for each child, though
                ' it does not change.
                ld = Format(CDate(CStr(Me.dtMes.Value.Date.Month) + "/01/" & Me.dtMes.Value.Date.Year), "MM/dd/yyyy")
                Dim ln As Integer
                Dim lw As Integer

                ' ln is the number of days in the month, and lw is the weekday of the 1st, from 1
                ' = Sunday to 7 = Saturday.
                ln = DateTime.DaysInMonth(ld.Year, ld.Month)
                lw = Microsoft.VisualBasic.Weekday(ld, FirstDayOfWeek.Sunday)

                ' Walks the month's days in the same columns used by the marks (la + 6 equals 5 +
                ' day). lw wraps from 8 back to 1. Example: a month starting on a Wednesday has lw
                ' = 4 at la = 0, so la = 3 (day 4) reaches lw = 7 and is shaded as Saturday.
                For la = 0 To CShort(ln - 1)
                    If lw = 8 Then
                        lw = 1
                    End If
                    DiaSemana = Microsoft.VisualBasic.WeekdayName(lw, False, FirstDayOfWeek.System)
                    ' WeekdayName uses the system's first day of the week while lw counts from
                    ' Sunday, so the name may not match lw. The numeric checks alone still shade
                    ' Saturday and Sunday. RGB with three equal components gives the same gray
                    ' whichever byte order the sheet expects.
                    If DiaSemana = "Sábado" Or lw = 7 Then
                        oSheet.getCellByPosition(la + 6, nColumna).CellBackColor = Microsoft.VisualBasic.RGB(130, 130, 130)
                    End If

                    If DiaSemana = "Domingo" Or lw = 1 Then
                        oSheet.getCellByPosition(la + 6, nColumna).CellBackColor = Microsoft.VisualBasic.RGB(130, 130, 130)
                    End If
                    lw = lw + 1
                Next
                ' Next child goes one row down. nNumeroRenglon counts children but is not written
                ' to the sheet.
                nColumna = nColumna + 1
                nNumeroRenglon = nNumeroRenglon + 1
            End While

            ' nColumna is reused here as a zero-based day index. Daily totals go into fixed rows
            ' 213 to 220, only for the days that exist in the month.
            For nColumna = 0 To DateTime.DaysInMonth(Me.dtMes.Value.Year, Me.dtMes.Value.Month) - 1
                'Graba los totales de asistencia diaria
                oSheet.getCellByPosition(nColumna + 6, 213).setString(aiDiaActividades(nColumna))
                oSheet.getCellByPosition(nColumna + 6, 214).setString(aiDiaIAPreescolarSinPuntoNoAsistido(nColumna))
                oSheet.getCellByPosition(nColumna + 6, 215).setString(aiDiaFaltasInJustificadas(nColumna))
                'Graba Total Actividades
                oSheet.getCellByPosition(nColumna + 6, 216).setString(aiDiaActividades(nColumna) + aiDiaIAPreescolarSinPuntoNoAsistido(nColumna) + aiDiaFaltasInJustificadas(nColumna))
                'Graba faltas por día
                oSheet.getCellByPosition(nColumna + 6, 217).setString(aiDiaTotalFaltas(nColumna))
                ' Row 218 holds aprend counts, row 219 justified absences and row 220 their sum.
                ' The activity rows 213 to 215 are summed the same way in row 216.
                oSheet.getCellByPosition(nColumna + 6, 218).setString(aiDiaIAPrimariaNoAsistioAAdd(nColumna))
                oSheet.getCellByPosition(nColumna + 6, 219).setString(aiDiaAusente(nColumna))
                'Graba Total Faltas
                oSheet.getCellByPosition(nColumna + 6, 220).setString(aiDiaIAPrimariaNoAsistioAAdd(nColumna) + aiDiaAusente(nColumna))
            Next

            'Totales al final de las Actividades

            'Por Tipo de Asistencia

            'Totales D-Actividades
            oSheet.getCellByPosition(39, 213).setString(iTotalandos)

            ' The report-wide totals are laid out diagonally: Add total at (40, 214), faltas total
            ' at (41, 215) and the sum of the three groups at (42, 216). The activities total sits
            ' at (39, 213).
            oSheet.getCellByPosition(40, 214).setString(iTotalPreescolarSinPuntoNoAsistido)

            oSheet.getCellByPosition(41, 215).setString(iTotalActividadesManual)

            oSheet.getCellByPosition(42, 216).setString(iTotalandos + iTotalPreescolarSinPuntoNoAsistido + iTotalActividadesManual)

            'Falta de Profesor
            oSheet.getCellByPosition(42, 217).setString(iTotalFaltasACctividades)

            ' Count of children whose next room differs from the selected one.
            oSheet.getCellByPosition(38, 216).setString(iTotalCARENCIAMaterno)

            'Total D-Faltas
            oSheet.getCellByPosition(37, 218).setString(iAddNoInaistioToAndando)

            ' The sum in row 220, column 37 matches the per-day row 220 figures: aprend plus
            ' justified absences.
            oSheet.getCellByPosition(37, 219).setString(iTotalAusentes)

            oSheet.getCellByPosition(37, 220).setString(iAddNoInaistioToAndando + iTotalAusentes)

            'TOTAL FACTOR DE NIÑO
            oSheet.getCellByPosition(43, 216).setString(dTotalFactorNino)

            ' Clears the day headers in row index 11 for days past the month's end. A 30-day month
            ' clears only day 31 (column 36), and a 28-day month clears days 29 to 31 (columns 34
            ' to 36).
            For nDia As Short = CShort(DateTime.DaysInMonth(Me.dtMes.Value.Year, Me.dtMes.Value.Month) + 1) To 31
                oSheet.getCellByPosition(nDia + 5, 11).setString("")
            Next

            ' Must come after every write to rows 213 to 220, because those writes use fixed
            ' indexes. It deletes rows nPrimeraFila + 1 through 211, which pulls row 212 and the
            ' totals block up under the last child. Example: three children use rows 12 to 14, so
            ' 197 rows (15 to 211) are removed. Rows 12 to 211 give room for 200 children; past
            ' that, the count is zero or negative.
            oSheet.Rows.removeByIndex(nPrimeraFila + 1, 212 - (nPrimeraFila + 1))

            ReporteAsistencia_OO = True
        Catch ex As Exception
            ' Any failure during filling shows the message and drops the document references. The
            ' result stays False, and Finally still restores the culture.
            MsgBox("Lista de asistencias : " & ex.Message, MsgBoxStyle.Exclamation)
            oSheet = Nothing
            oDoc = Nothing
            oDoc2 = Nothing
        Finally
            'regresa la cultura actual al valor inicial
            System.Threading.Thread.CurrentThread.CurrentCulture = loCurrentCultura
        End Try

        ' Runs after the restore. If the restored culture is en-US, it is replaced again by
        ' CreateSpecificCulture of its own name.
        If (Thread.CurrentThread.CurrentCulture.LCID = (New System.Globalization.CultureInfo("en-US")).LCID) Then
            Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture(System.Globalization.CultureInfo.CurrentCulture.Name)
        End If
    End Function

#End Region


#End Region

End Class
