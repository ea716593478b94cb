' Handles the reports form's events. On load it binds the room and shift combo boxes from command
' queries, and on days 29 to 31 it resets the three date pickers to the first of the current
' month. The print button goes through OpcionReporte, which checks the report radio buttons in a
' fixed order and runs a generator for the first one checked. It prefers the OpenOffice variant
' when that suite is registered, falls back to the Office variant, and otherwise shows a message.
' Each query stores its Execute result in the shared form field dc, and any entry there sends the
' user to an error or validation form and ends that routine early.
Imports BELDETOR.Dto
Imports BELDETOR.Dto.ControlPoblacion
Imports BELDETOR.Command
Imports BELDETOR.Command.ControlPoblacion
Imports BELDETOR.Command.Inscripcion
Imports BELDETOR.Framework.Util
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dto.Seguridad
Imports Neurotec.Devices


Partial Public Class frmReportes
    Inherits AbstractForm


    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Close()
    End Sub

    ''' <summary>
    ''' CargaObjetoInicio runs once before the date adjustment and again at the end, after the
    ''' rooms, shifts and Buscadatos have been loaded.
    ''' </summary>
    Private Sub frmReportes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CargaObjetoInicio()
        ' The test uses today's day, not the picker's. For example, on the 30th of a month all
        ' three pickers show the 1st of that month. The day/month/year string is converted
        ' implicitly to Date.
        If (Now.Day > 28) Then
            dtMes.Value = "01/" & Month(Now()) & "/" & Year(Now())
            dtIni.Value = "01/" & Month(Now()) & "/" & Year(Now())
            dtFin.Value = "01/" & Month(Now()) & "/" & Year(Now())
        End If

        ' Rooms load first, then shifts, then Buscadatos. Each lookup that finds errors in dc
        ' redirects and returns without binding its combo box.
        BuscaSalas()
        BuscaTurnos()
        Buscadatos()
        CargaObjetoInicio()
    End Sub

    ''' <summary>
    ''' Unchecks all seven report options, so a later OpcionReporte call falls through to the
    ''' "missing selection" message.
    ''' </summary>
    Private Sub DeshabilitaRadioButton()
        rbAsistencia.Checked = False

        rbEstadistico.Checked = False

        rbIndicadores.Checked = False

        rbMadresDRARONO.Checked = False

        rbNuevoIngreso.Checked = False

        rbNutricion.Checked = False

        rbRecogenNinos.Checked = False
    End Sub

    ''' <summary>
    ''' Only the first checked option in this order runs, because each branch ends with Exit Sub.
    ''' Exceptions from a generator are shown in a message box and not rethrown, so the form stays
    ''' open.
    ''' </summary>
    Private Sub OpcionReporte()


        If rbMadresDRARONO.Checked = True Then

            Try

                ' OpenOffice wins when both suites are registered. The fallback accepts either a
                ' registered COM class or a file-type association, and Or evaluates both checks.
                If OOoTools.IsAppInstalled("OpenOffice.org.doc") Then
                    ReporteMadresDRARONO_OO()
                ElseIf OOoTools.IsAppInstalled("Word.Application") Or OOoTools.IsAppInstalled(".docx") Then
                    ReporteMadresDRARONO()
                Else
                    MsgBox("No cuenta con Office u OpenOffice Instalado", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "BELDETOR Reportes")
                End If

            Catch ex As Exception
                MsgBox(ex.Message(), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Control de Población - Reportes")
            End Try
            Exit Sub
        End If

        If rbRecogenNinos.Checked = True Then

            Try

                If OOoTools.IsAppInstalled("OpenOffice.org.doc") Then
                    ReporteRecogenNinos_OO()
                ElseIf OOoTools.IsAppInstalled("Word.Application") Or OOoTools.IsAppInstalled(".docx") Then
                    ReporteRecogenNinos()
                Else
                    MsgBox("No cuenta con Office u OpenOffice Instalado", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "BELDETOR Reportes")
                End If

            Catch ex As Exception
                MsgBox(ex.Message(), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Control de Población - Reportes")
            End Try
            Exit Sub
        End If


        If rbIndicadores.Checked = True Then

            Try

                If OOoTools.IsAppInstalled("OpenOffice.org.xls") Then
                    ReporteIndicadores_OO()
                ElseIf OOoTools.IsAppInstalled("Word.Application") Or OOoTools.IsAppInstalled(".docx") Then
                    ReporteIndicadores()
                Else
                    MsgBox("No cuenta con Office u OpenOffice Instalado", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "BELDETOR Reportes")
                End If

            Catch ex As Exception
                MsgBox(ex.Message(), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Control de Población - Reportes")
            End Try
            Exit Sub
        End If


        ' Attendance and the statistical report below test for spreadsheet support in both
        ' branches.
        If rbAsistencia.Checked = True Then

            Try

                If OOoTools.IsAppInstalled("OpenOffice.org.xls") Then
                    ReporteAsistencia_OO()
                ElseIf OOoTools.IsAppInstalled("Excel.Application") Or OOoTools.IsAppInstalled(".xlsx") Then
                    ReporteAsistencia()
                Else
                    MsgBox("No cuenta con Office u OpenOffice Instalado", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "BELDETOR Reportes")
                End If

            Catch ex As Exception
                MsgBox(ex.Message(), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Control de Población - Reportes")
            End Try
            Exit Sub
        End If

        If rbEstadistico.Checked = True Then

            Try

                If OOoTools.IsAppInstalled("OpenOffice.org.xls") Then
                    ReporteEstadistico_OO()
                ElseIf OOoTools.IsAppInstalled("Excel.Application") Or OOoTools.IsAppInstalled(".xlsx") Then
                    ReporteEstadistico()
                Else
                    MsgBox("No cuenta con Office u OpenOffice Instalado", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "BELDETOR Reportes")
                End If

            Catch ex As Exception
                MsgBox(ex.Message(), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Control de Población - Reportes")
            End Try
            Exit Sub

        End If

        If rbNutricion.Checked = True Then

            Try
                If OOoTools.IsAppInstalled("OpenOffice.org.xls") Then
                    ReporteNutricion_OO()
                ElseIf OOoTools.IsAppInstalled("Word.Application") Or OOoTools.IsAppInstalled(".docx") Then
                    ReporteNutricion()
                Else
                    MsgBox("No cuenta con Office u OpenOffice Instalado", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "BELDETOR Reportes")
                End If

            Catch ex As Exception
                MsgBox(ex.Message(), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Control de Población - Reportes")
            End Try
            Exit Sub
        End If

        ' This last option has no Exit Sub. Its Else is the only place that reports a missing
        ' selection, and it is reached when none of the seven options is checked.
        If rbNuevoIngreso.Checked = True Then
            Try

                If OOoTools.IsAppInstalled("OpenOffice.org.doc") Then
                    ReporteNuevoIngreso_OO()
                ElseIf OOoTools.IsAppInstalled("Word.Application") Or OOoTools.IsAppInstalled(".docx") Then
                    ReporteNuevoIngreso()
                Else
                    MsgBox("No cuenta con Office u OpenOffice Instalado", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "BELDETOR Reportes")
                End If


            Catch ex As Exception
                MsgBox(ex.Message(), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Control de Población - Reportes")
            End Try
        Else
            MsgBox("Falta seleccionar tipo de reporte", MsgBoxStyle.Information)
        End If

    End Sub


    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        OpcionReporte()
    End Sub


    ''' <summary>
    ''' Reassigning Value raises this event again. The second pass computes the same first-of-month
    ''' date, so the value does not change and the re-entry stops there.
    ''' </summary>
    Private Sub dtMes_ValueChanged(sender As Object, e As EventArgs) Handles dtMes.ValueChanged
        If (Now.Day > 28) Then
            ' For example, while today is past the 28th, picking the 15th of any month snaps the
            ' picker to the 1st of that same month and year.
            dtMes.Value = "01/" & Month(dtMes.Value) & "/" & Year(dtMes.Value)

        End If
    End Sub

    ''' <summary>
    ''' Works the same way as dtMes for the start-date picker.
    ''' </summary>
    Private Sub dtIni_ValueChanged(sender As Object, e As EventArgs) Handles dtIni.ValueChanged
        If (Now.Day > 28) Then
            dtIni.Value = "01/" & Month(dtIni.Value) & "/" & Year(dtIni.Value)
        End If
    End Sub

    ''' <summary>
    ''' Works the same way as dtMes for the end-date picker.
    ''' </summary>
    Private Sub dtFin_ValueChanged(sender As Object, e As EventArgs) Handles dtFin.ValueChanged
        If (Now.Day > 28) Then
            dtFin.Value = "01/" & Month(dtFin.Value) & "/" & Year(dtFin.Value)
        End If
    End Sub

    ''' <summary>
    ''' Returns False when dc holds errors or the query returns no mothers. It returns True only
    ''' after the template has been filled and the OpenOffice connection released.
    ''' </summary>
    Private Function ReporteMadresDRARONO_OO() As Boolean
        Dim al As ArrayList = New ArrayList()
        Dim i As Integer
        Dim j As Short
        Dim culPrevio As Windows.Forms.Cursor
        Dim fileName As String
        Dim xEncontro As Boolean = False

        ' Assigning to the function name makes the bare Exit Function in the empty-list check
        ' return False.
        ReporteMadresDRARONO_OO = xEncontro

        Dim lfNinoRC As String = ""
        Dim nContRC As Integer = 0


        ' The command runs with a fresh AseguradoDto, and no filter fields are set on it here.
        Dim ad As AseguradoDto = New AseguradoDto()
        Dim inscGrd As New CtrlPobGeneraReporteMadreDRARONOCmd(ad)

        'se establece la conexion con la base de datos a traves del comando
        dc = inscGrd.Execute

        ' Any entry in dc stops the report, whether or not it is fatal. Fatal entries are sorted
        ' by severity before the error form is shown.
        If dc.Count > 0 Then
            If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Reportes Control de Población", "- Genera reporte Madre DRARONO :", dc)
            Else
                RedirectToValidationForm("Reportes Control de Población", "- Genera reporte Madre DRARONO :", dc)
            End If
            Return xEncontro
        End If

        Dim lista As List(Of AseguradoExtendedDto) = New List(Of AseguradoExtendedDto)()
        lista = inscGrd.GetResultAsegurado()

        Dim listaNino As List(Of NinoDto) = New List(Of NinoDto)()
        listaNino = inscGrd.GetResultNinoAsegurado()

        If lista.Count = 0 Then
            MsgBox("No hay información de madres DRARONO usarias del servicio de guarderias", MsgBoxStyle.Information, Nothing)
            Exit Function
        End If

        ' The template is loaded from the application path. Its bookmarks and first text table
        ' must exist, or the late-bound calls below throw, and OpcionReporte shows the resulting
        ' message.
        fileName = Constants.gsAppPath + "rptMadresDRARONO.doc"

        Dim document = OOoTools.OpenDocumentOpenOffice(fileName)

        ' The wait cursor is set after the document opens and is restored only at the end of the
        ' success path.
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
        ' The bookmark text joins the trimmed delegation key with deleg, and the next line joins
        ' the scheme and unit keys with uni.
        document.getBookmarks.getByName("Delegacion").getAnchor.setString(Trim(Constants.gsCveDelegacion) + " " + Trim(deleg))

        document.getBookmarks.getByName("Unidad").getAnchor.setString(Constants.gsCveEsquema & "-" & Trim(Constants.gsCveNumeroUnidad) + " " + Trim(uni))


        ' Today's date is converted implicitly to a string for the bookmark.
        document.getBookmarks.getByName("Fecha").getAnchor.setString(Date.Today())

        'Se llenan los encabezados del reporte
        document.getTextTables.getByIndex(0).getCellByName("A1").String = "Número de Seguridad Social"
        ' Row 1 of the first table holds the five column titles, A through E.
        document.getTextTables.getByIndex(0).getCellByName("B1").String = "Nombre del Tutor"
        document.getTextTables.getByIndex(0).getCellByName("C1").String = "Menores Dependientes"
        document.getTextTables.getByIndex(0).getCellByName("D1").String = "Matrícula"
        document.getTextTables.getByIndex(0).getCellByName("E1").String = "Adscripción"

        'inserta filas
        i = 2
        ' i is the row number used in cell names, starting under the header, and j indexes lista.
        ' Each pass inserts one row, so the table grows by lista.Count rows.
        j = 0
        While j < lista.Count
            document.getTextTables.getByIndex(0).getRows().insertByIndex(i, 1)
            ' The base AseguradoDto fields come through a cast, while sNombreNino and sMatricula
            ' are read directly from the extended DTO.
            document.getTextTables.getByIndex(0).getCellByName("A" + i.ToString).String = CType(lista(j), AseguradoDto).sNSS
            ' The tutor's name is sApellidoPaterno, sApellidoMaterno and sNombre joined with
            ' single spaces.
            document.getTextTables.getByIndex(0).getCellByName("B" + i.ToString).String = CType(lista(j), AseguradoDto).sApellidoPaterno + " " + CType(lista(j), AseguradoDto).sApellidoMaterno + " " + CType(lista(j), AseguradoDto).sNombre
            document.getTextTables.getByIndex(0).getCellByName("C" + i.ToString).String = lista(j).sNombreNino
            document.getTextTables.getByIndex(0).getCellByName("D" + i.ToString).String = lista(j).sMatricula
            document.getTextTables.getByIndex(0).getCellByName("E" + i.ToString).String = CType(lista(j), AseguradoDto).sAdscripcion

            j = j + 1
            i = i + 1

            lfNinoRC = ""
            nContRC = 0


        End While


        ' The document reference is released before the connection is closed.
        document = Nothing

        OOoTools.DisconnectOpenOffice(False)

        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default

        xEncontro = True


        Return xEncontro

    End Function


    ''' <summary>
    ''' Declared without a return type, so it returns Object, and that value is Nothing on both the
    ''' error path and the normal path. Only the binding of cbturno matters.
    ''' </summary>
    Private Function BuscaTurnos()
        Dim tur As TurnoDto = New TurnoDto()
        Dim inscGrd As New InscripcionBuscarTurnoCmd(tur)

        'se establece la conexion con la base de datos a traves del comando
        dc = inscGrd.Execute

        If dc.Count > 0 Then
            If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Reportes Control de Población", "- Cargar Turno :", dc)
            Else
                RedirectToValidationForm("Reportes Control de Población", "- Cargar Turno :", dc)
            End If
            Return Nothing
        End If

        Dim lista As List(Of TurnoDto) = New List(Of TurnoDto)()

        lista = inscGrd.GetResult()

        ' ValueMember and DisplayMember are set before DataSource, so the combo box shows
        ' sDescripcion and keys on sCveTurno as soon as the list binds.
        cbturno.ValueMember = "sCveTurno"
        cbturno.DisplayMember = "sDescripcion"

        cbturno.DataSource = lista

    End Function

    ''' <summary>
    ''' Rooms are filtered by the current unit and delegation taken from Constants. The result is
    ''' Nothing on every path, as in BuscaTurnos.
    ''' </summary>
    Private Function BuscaSalas()
        Dim sal As SalaExtendedDto = New SalaExtendedDto()
        Dim busSala As New InscripcionBuscarSalaCmd(sal)

        Dim lista As List(Of SalaExtendedDto) = New List(Of SalaExtendedDto)()

        'se establece la conexion con la base de datos a traves del comando
        CType(sal, SalaDto).sCveNumeroUnidad = BELDETOR.Framework.Util.Constants.gsCveNumeroUnidad
        CType(sal, SalaDto).sCveDelegacion = BELDETOR.Framework.Util.Constants.gsCveDelegacion

        dc = busSala.Execute

        If dc.Count > 0 Then
            If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Reportes Control de Población", "- Cargar Salas :", dc)
            Else
                RedirectToValidationForm("Reportes Control de Población", "- Cargar Salas :", dc)
            End If
            Return Nothing
        End If


        lista = busSala.GetResult()

        ' cbSala shows sDescripcion and keys on sCveNumeroSala, and both are set before the list
        ' is bound.
        cbSala.ValueMember = "sCveNumeroSala"
        cbSala.DisplayMember = "sDescripcion"

        cbSala.DataSource = lista
    End Function

End Class
