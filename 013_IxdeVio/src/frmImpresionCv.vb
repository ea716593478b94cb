' Looks up a person by CURP and fills an OpenOffice curriculum vitae template with that person's
' data. The search button shows a lookup dialog. ChecarFolio then reads the CURP from txtCURP,
' runs the detail command, stores the general data and four record lists in the form's fields, and
' enables Print only on success. Print takes the OpenOffice path when that suite is detected and
' the Word path otherwise. The OpenOffice path writes the stored fields into numbered text tables
' of rptCurriculumVitae.doc, inserting rows so each record gets its own labelled block, so a
' successful search must come before printing.
Imports BELDETOR.Dto.Personal
Imports BELDETOR.Framework.Util

Public Class frmImpresionCv

    Private Sub frmReportesPersonal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

#Region "Variables"

    ''' <summary>
    ''' These five fields hold the last search result; ChecarFolio replaces them and
    ''' ReporteCurriculumVitae_OO only reads them. They start as empty instances, so printing before
    ''' any search finds empty lists rather than Nothing.
    ''' </summary>
    Dim dtoPersonalDatosGenerales As New PersonalExtendedDto
    Dim listPersonalDatosAcademicos As New List(Of PersonalDatosAcademicosExtendedDto)
    Dim listPersonalDatosComplementarios As New List(Of PersonalDatosComplementariosExtendedDto)
    Dim listPersonalExperienciaProfesional As New List(Of PersonalExperienciaProfesionalExtendedDto)
    Dim listPersonalIdiomas As New List(Of PersonalIdiomasExtendedDto)

#End Region

#Region "MineriaDatosAcademicos"
    Private Sub btnBuscaFolio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscaFolio.Click

        ' The dialog is modal with this form as owner, so ChecarFolio below runs only after it
        ' closes and reads whatever txtCURP holds at that moment.
        Dim frmBuscaPersonamCurp As frmBuscaPersonalCurp = New frmBuscaPersonalCurp
        frmBuscaPersonamCurp.Owner = Me
        frmBuscaPersonamCurp.ShowDialog()
        ' Print is enabled only when ChecarFolio loaded a person without errors.
        If ChecarFolio() Then
            btnImprimir.Enabled = True
        Else
            btnImprimir.Enabled = False
        End If

    End Sub
#End Region

#Region "Reportes"

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        ' Exceptions from detection or from either report path end here in a message box; the
        ' Boolean returned by the report function is not used.
        Try
            ' OpenOffice is checked first, so when both suites are detected the OpenOffice
            ' template path is the one taken.
            If OOoTools.IsAppInstalled("OpenOffice.org.doc") Then
                ReporteCurriculumVitae_OO()
            Else
                ' Or evaluates both checks before deciding; either the Word automation name or the
                ' .docx association is enough to choose the Word path.
                If OOoTools.IsAppInstalled("Word.Application") Or OOoTools.IsAppInstalled(".docx") Then
                    ReporteCurriculumVitae()
                Else
                    MsgBox("No cuenta con Office u OpenOffice Instalado", MsgBoxStyle.Critical, "Imprimir Curriculum de Personal")
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Imprimir Curriculum de Personal")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when every table was filled without an exception. The numTable values
    ''' refer to the order of text tables inside the template, so adding or removing a table there
    ''' shifts every index below.
    ''' </summary>
    Private Function ReporteCurriculumVitae_OO() As Boolean
        'Analogías: http://www.oooforum.org/forum/viewtopic.phtml?t=8113
        Dim retorno As Boolean

        Dim strCompletePath As String
        Dim documentPrevio As Object
        Dim nombre, domicilio As String
        nombre = ""
        domicilio = ""

        Dim i As Integer
        Dim contador As Int32
        Dim numTable As Integer

        Try
            retorno = False
            Cursor.Current = Cursors.WaitCursor

            ' gsAppPath is concatenated directly with the file name, so it must already end with a
            ' path separator.
            strCompletePath = Constants.gsAppPath + "rptCurriculumVitae.doc"
            documentPrevio = OOoTools.OpenDocumentOpenOffice(strCompletePath)

            numTable = 0 'Curriculum de Personal (Nombre)
            ' Trim is called on each DTO string, so a member that is Nothing raises
            ' NullReferenceException, which the Catch turns into a message box and a False result.
            nombre = dtoPersonalDatosGenerales.sNombre.Trim & " " & dtoPersonalDatosGenerales.sApellidoPaterno.Trim & " " & dtoPersonalDatosGenerales.sApellidoMaterno.Trim
            ' The literals " INT. ", ", COL. " and ", C.P. " are always written even when a part
            ' is blank; calle "HIDALGO", exterior "12", interior "" gives "HIDALGO 12 INT. , COL.
            ' ...".
            domicilio = dtoPersonalDatosGenerales.sCalle.Trim & " " & dtoPersonalDatosGenerales.sNumeroExterior.Trim & " INT. " & dtoPersonalDatosGenerales.sNumeroInterior.Trim & ", COL. " & dtoPersonalDatosGenerales.sColonia.Trim & ", C.P. " & dtoPersonalDatosGenerales.sCodigoPostal.Trim & ", " & dtoPersonalDatosGenerales.sDescEntidadFederativa.Trim & ", " & dtoPersonalDatosGenerales.sDescMunicipio.Trim
            With documentPrevio.getTextTables.getByIndex(numTable)
                .getCellByName("A1").String = "CURRICULUM VITAE DE " & nombre.ToUpper
            End With

            numTable = 2 'Datos generales
            With documentPrevio.getTextTables.getByIndex(numTable) 'curriculum vitae
                ' Column 1 receives the values; column 0 of these tables keeps the labels already
                ' in the template.
                .getCellByPosition(1, 0).String = nombre
                .getCellByPosition(1, 1).String = dtoPersonalDatosGenerales.sDescEstadoCivil.ToString
                .getCellByPosition(1, 2).String = dtoPersonalDatosGenerales.sCurp.Trim
                .getCellByPosition(1, 3).String = dtoPersonalDatosGenerales.sNss.Trim
                .getCellByPosition(1, 4).String = domicilio
            End With

            numTable = 3 'Datos generales
            With documentPrevio.getTextTables.getByIndex(numTable)
                .getCellByPosition(1, 0).String = dtoPersonalDatosGenerales.sTelefono.Trim
                .getCellByPosition(1, 1).String = dtoPersonalDatosGenerales.sTelefonoCelular.Trim
                .getCellByPosition(1, 2).String = dtoPersonalDatosGenerales.sCorreoElectronico
            End With

            numTable = 4 'Datos generales
            With documentPrevio.getTextTables.getByIndex(numTable)
                .getCellByPosition(1, 0).String = dtoPersonalDatosGenerales.sDescEstadoContrato.Trim
                .getCellByPosition(1, 1).String = dtoPersonalDatosGenerales.sObservaciones.Trim
            End With


            ' The template holds one four-row block for the first record. Each further record
            ' needs salto+1 rows, four for the block plus one spacer, so records start at rows 0,
            ' 5, 10 and so on.
            numTable = 6 'Datos academicos
            contador = 0
            Dim salto As Int32 = 4
            Dim maxContador As Integer
            maxContador = listPersonalDatosAcademicos.Count
            Dim j As Integer
            ' Trace for three records: i=1 moves contador to 4, inserts five rows at index 4, then
            ' contador becomes 5 and labels go to rows 5–8. i=2 moves contador to 9, inserts at 9,
            ' and labels go to rows 10–13.
            If maxContador > 1 Then
                For i = 1 To maxContador - 1
                    contador = contador + salto
                    With documentPrevio.getTextTables.getByIndex(numTable)
                        ' Inserting repeatedly at the same index pushes earlier inserted rows
                        ' down, so salto+1 consecutive rows are added starting at contador.
                        For j = 1 To salto + 1
                            .getRows.insertByIndex(contador, 1)
                        Next
                        contador = contador + 1
                        .getCellByPosition(0, contador + 0).String = "Periodo:"
                        .getCellByPosition(0, contador + 1).String = "Carrera:"
                        .getCellByPosition(0, contador + 2).String = "Institución:"
                        .getCellByPosition(0, contador + 3).String = "Documento:"

                        For j = 1 To salto
                            ' Cell names count rows from 1 while getCellByPosition counts from 0,
                            ' so A(contador+1) through A(contador+salto) are exactly the label
                            ' rows just written; contador 5 sets A6–A9, which are rows 5–8.
                            .createCursorByCellName("A" & CStr(contador + j)).CharWeight = 175
                        Next
                    End With
                Next
            End If

            ' The second pass writes values at the same stride of salto+1. With an empty list row
            ' is -1 and nothing is written, leaving the template block blank; with one record no
            ' rows were inserted and only the template block is filled.
            contador = 0
            Dim row As Int32 = maxContador - 1
            For i = 0 To row
                With documentPrevio.getTextTables.getByIndex(numTable)
                    .getCellByPosition(1, contador + 0).String = listPersonalDatosAcademicos.Item(i).sPeriodo.Trim
                    .getCellByPosition(1, contador + 1).String = listPersonalDatosAcademicos.Item(i).sCarrera.Trim
                    .getCellByPosition(1, contador + 2).String = listPersonalDatosAcademicos.Item(i).sInstitucion.Trim
                    .getCellByPosition(1, contador + 3).String = listPersonalDatosAcademicos.Item(i).sDescDocumento.Trim
                End With
                contador = contador + salto + 1
            Next

            ' Same scheme with five-row blocks and stride 6, so records start at rows 0, 6, 12.
            numTable = 8  'Datos complementarios
            contador = 0
            salto = 5
            maxContador = listPersonalDatosComplementarios.Count
            If maxContador > 1 Then
                For i = 1 To maxContador - 1
                    contador = contador + salto
                    With documentPrevio.getTextTables.getByIndex(numTable)
                        For j = 1 To salto + 1
                            .getRows.insertByIndex(contador, 1)
                        Next
                        contador = contador + 1
                        .getCellByPosition(0, contador + 0).String = "Periodo:"
                        .getCellByPosition(0, contador + 1).String = "Curso/Seminario:"
                        .getCellByPosition(0, contador + 2).String = "Lugar:"
                        .getCellByPosition(0, contador + 3).String = "Horas:"
                        .getCellByPosition(0, contador + 4).String = "Documento:"

                        For j = 1 To salto
                            .createCursorByCellName("A" & CStr(contador + j)).CharWeight = 175
                        Next
                    End With
                Next
            End If

            contador = 0
            row = maxContador - 1
            For i = 0 To row
                With documentPrevio.getTextTables.getByIndex(numTable)
                    .getCellByPosition(1, contador + 0).String = listPersonalDatosComplementarios.Item(i).sPeriodo.Trim
                    .getCellByPosition(1, contador + 1).String = listPersonalDatosComplementarios.Item(i).sCurso.Trim
                    .getCellByPosition(1, contador + 2).String = listPersonalDatosComplementarios.Item(i).sLugar.Trim
                    ' siHoras is converted with ToString, and sDescDocumento is written untrimmed.
                    .getCellByPosition(1, contador + 3).String = listPersonalDatosComplementarios.Item(i).siHoras.ToString
                    .getCellByPosition(1, contador + 4).String = listPersonalDatosComplementarios.Item(i).sDescDocumento

                End With
                contador = contador + salto + 1
            Next

            numTable = 10 'Experiencia profesional

            contador = 0
            ' Six-row blocks, stride 7, so records start at rows 0, 7, 14.
            salto = 6
            maxContador = listPersonalExperienciaProfesional.Count
            If maxContador > 1 Then
                For i = 1 To maxContador - 1
                    contador = contador + salto
                    With documentPrevio.getTextTables.getByIndex(numTable)
                        For j = 1 To salto + 1
                            .getRows.insertByIndex(contador, 1)
                        Next
                        contador = contador + 1
                        .getCellByPosition(0, contador + 0).String = "Periodo:"
                        .getCellByPosition(0, contador + 1).String = "Compañía:"
                        .getCellByPosition(0, contador + 2).String = "Puesto:"
                        .getCellByPosition(0, contador + 3).String = "Funciones:"
                        .getCellByPosition(0, contador + 4).String = "Referencia:"
                        .getCellByPosition(0, contador + 5).String = "Teléfono:"

                        For j = 1 To salto
                            .createCursorByCellName("A" & CStr(contador + j)).CharWeight = 175
                        Next
                    End With
                Next
            End If

            contador = 0
            row = maxContador - 1
            For i = 0 To row
                With documentPrevio.getTextTables.getByIndex(numTable)
                    .getCellByPosition(1, contador + 0).String = listPersonalExperienciaProfesional.Item(i).sPeriodo.Trim
                    .getCellByPosition(1, contador + 1).String = listPersonalExperienciaProfesional.Item(i).sCompania.Trim
                    .getCellByPosition(1, contador + 2).String = listPersonalExperienciaProfesional.Item(i).sPuesto.Trim
                    .getCellByPosition(1, contador + 3).String = listPersonalExperienciaProfesional.Item(i).sFunciones.Trim
                    .getCellByPosition(1, contador + 4).String = listPersonalExperienciaProfesional.Item(i).sReferencia.Trim
                    .getCellByPosition(1, contador + 5).String = listPersonalExperienciaProfesional.Item(i).sTelefono.Trim
                End With
                contador = contador + salto + 1
            Next

            ' Languages are laid out differently. Each extra block is four rows inserted at index
            ' 0, because contador stays 0 in this loop, so new blocks stack above the existing
            ' ones. The fill loop then walks down from row 0 with stride 4 and no spacer row.
            numTable = 12 'Idiomas
            contador = 0
            salto = 4
            maxContador = listPersonalIdiomas.Count
            Dim jj As Integer
            Dim oCursorTabla As Object
            If maxContador > 1 Then
                For i = 1 To maxContador - 1
                    With documentPrevio.getTextTables.getByIndex(numTable)
                        For jj = 1 To salto
                            .getRows.insertByIndex(contador, 1)
                        Next
                        ' After inserting at the top, A3 of table 12 is the third row of the new
                        ' block. Merging A3:B3 and splitting it with splitRange(7, False) turns
                        ' that row into eight cells, holding four label/value pairs in columns
                        ' 0–7.
                        oCursorTabla = documentPrevio.getTextTables.getByIndex(12).createCursorByCellName("A3")
                        oCursorTabla.goRight(1, True) 'Selecciona el rango A3:B3
                        oCursorTabla.mergeRange()
                        oCursorTabla.splitRange(7, False)
                        .getCellByPosition(0, contador + 0).String = "Idioma:"
                        .getCellByPosition(0, contador + 1).String = "Centro de Estudio:"
                        .getCellByPosition(0, contador + 2).String = "Habla:"
                        .getCellByPosition(2, contador + 2).String = "Lee:"
                        .getCellByPosition(4, contador + 2).String = "Escribe:"
                        .getCellByPosition(6, contador + 2).String = "Comprende:"
                    End With
                Next
            End If

            contador = 0
            row = maxContador - 1
            For i = 0 To row
                With documentPrevio.getTextTables.getByIndex(numTable)
                    .getCellByPosition(1, contador + 0).String = listPersonalIdiomas.Item(i).sDescIdioma.Trim
                    .getCellByPosition(1, contador + 1).String = listPersonalIdiomas.Item(i).sCentroEstudios.Trim
                    ' Each level gets " %" appended, so siHablado 80 is written as "80 %".
                    .getCellByPosition(1, contador + 2).String = listPersonalIdiomas.Item(i).siHablado.ToString & " %"
                    .getCellByPosition(3, contador + 2).String = listPersonalIdiomas.Item(i).siLectura.ToString & " %"
                    .getCellByPosition(5, contador + 2).String = listPersonalIdiomas.Item(i).siEscrito.ToString & " %"
                    .getCellByPosition(7, contador + 2).String = listPersonalIdiomas.Item(i).siComprension.ToString & " %"
                    ' This sets A(contador+1) through A(contador+4), which covers the block's four
                    ' rows in column A. The next three lines set C, E and G on the block's third
                    ' row, where the Lee, Escribe and Comprende labels sit.
                    For j = 1 To salto
                        .createCursorByCellName("A" & CStr(contador + j)).CharWeight = 175
                    Next
                    .createCursorByCellName("C" & CStr(contador + 3)).CharWeight = 175
                    .createCursorByCellName("E" & CStr(contador + 3)).CharWeight = 175
                    .createCursorByCellName("G" & CStr(contador + 3)).CharWeight = 175
                End With
                contador = contador + salto
            Next

            retorno = True
        Catch ex As Exception
            MsgBox("Impresión de curriculum : " & ex.Message)
        Finally
            ' The Finally block restores the cursor and disconnects whether filling succeeded or
            ' threw.
            Cursor.Current = Cursors.Default
            OOoTools.DisconnectOpenOffice(False)
        End Try
        Return retorno
    End Function
#End Region

#Region "Funciones"

    ''' <summary>
    ''' Returns True only when a CURP was entered, the command reported no errors, and a
    ''' general-data DTO came back; every other outcome returns False. An empty CURP runs nothing
    ''' and leaves all five fields as the previous search left them.
    ''' </summary>
    Private Function ChecarFolio() As Boolean
        Dim retorno As Boolean
        Dim sCurp As String
        sCurp = ""
        Dim dtoListaCandidatos As New List(Of PersonalExtendedDto)
        ' The command receives the current general DTO instance, and the CURP is then written onto
        ' that same instance before Execute.
        Dim cmd As BELDETOR.Command.Personal.PersonalBuscarPersonalDetalleCmd = New BELDETOR.Command.Personal.PersonalBuscarPersonalDetalleCmd(dtoPersonalDatosGenerales)

        If String.IsNullOrEmpty(txtCURP.Text) Then
        Else

            sCurp = txtCURP.Text
            dtoPersonalDatosGenerales.sCurp = sCurp
            errores = cmd.Execute()

            ' Fatal errors are sorted by severity and sent to the error form, while non-fatal ones
            ' go to the validation form. Both cases leave the fields untouched and return False.
            If (errores.Count > 0) Then
                If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(errores) Then
                    errores.OrderBySeverity()
                    RedirectToErrorForm("Personal", "- Checar Folio :", errores)
                Else
                    RedirectToValidationForm("Personal", "- Checar Folio :", errores)
                End If
            Else
                ' All five fields are replaced from the command's results before the Nothing
                ' check, so the lists change even when no general DTO is returned.
                dtoPersonalDatosGenerales = cmd.GetResultDatosGenerales
                listPersonalDatosAcademicos = cmd.GetResultDatosAcademicos
                listPersonalDatosComplementarios = cmd.GetResultDatosComplementarios
                listPersonalExperienciaProfesional = cmd.GetResultExperienciaProfesional
                listPersonalIdiomas = cmd.GetResultIdiomas

                ' A missing general DTO is replaced by an empty one so later reads of its members
                ' do not hit Nothing. The sala and category boxes are cleared, and the False
                ' result keeps Print disabled.
                If dtoPersonalDatosGenerales Is Nothing Then
                    dtoPersonalDatosGenerales = New PersonalExtendedDto
                    txtSalaAtencion.Text = ""
                    txtCategoria.Text = ""
                Else
                    txtSalaAtencion.Text = dtoPersonalDatosGenerales.sDescSala
                    txtCategoria.Text = dtoPersonalDatosGenerales.sDescCategoria
                    retorno = True
                End If
            End If
        End If
        Return retorno
    End Function

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

#End Region

End Class
