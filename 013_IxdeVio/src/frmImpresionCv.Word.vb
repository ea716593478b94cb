Imports BELDETOR.Framework.Util

Partial Public Class frmImpresionCv

    ''' <summary>
    ''' The Word version of ReporteCurriculumVitae_OO: the same template, tables and blocks (Word
    ''' counts tables and cells from 1). Each extra entry of a section adds its rows at the end of
    ''' the section's table.
    ''' </summary>
    Private Function ReporteCurriculumVitae() As Boolean
        ' retorno becomes True only after every cell is written and Word is shown; any exception
        ' along the way shows its message and the function returns False.
        Dim retorno As Boolean = False
        Dim nombre, domicilio As String
        Dim i As Integer

        Try
            Cursor.Current = Cursors.WaitCursor

            ' Word collections count from 1, so Item(1) is the first open document, the one
            ' GetWordApplication opened from the template in the application path.
            Dim wdApp As Microsoft.Office.Interop.Word.Application = Reports.GetWordApplication(Constants.gsAppPath + "rptCurriculumVitae.doc")
            Dim wdDoc As Microsoft.Office.Interop.Word.Document = wdApp.Documents.Item(1)

            ' The parts are trimmed and joined with single spaces, so an empty surname leaves two
            ' spaces in the name.
            nombre = dtoPersonalDatosGenerales.sNombre.Trim & " " & dtoPersonalDatosGenerales.sApellidoPaterno.Trim & " " & dtoPersonalDatosGenerales.sApellidoMaterno.Trim
            ' " INT. " is always written, so an empty interior number gives text such as "CALLE 10
            ' INT. , COL. CENTRO, C.P. …".
            domicilio = dtoPersonalDatosGenerales.sCalle.Trim & " " & dtoPersonalDatosGenerales.sNumeroExterior.Trim & " INT. " & dtoPersonalDatosGenerales.sNumeroInterior.Trim & ", COL. " & dtoPersonalDatosGenerales.sColonia.Trim & ", C.P. " & dtoPersonalDatosGenerales.sCodigoPostal.Trim & ", " & dtoPersonalDatosGenerales.sDescEntidadFederativa.Trim & ", " & dtoPersonalDatosGenerales.sDescMunicipio.Trim

            ' Only the name is upper-cased; the fixed prefix is already in capitals.
            wdDoc.Tables.Item(1).Cell(1, 1).Range.Text = "CURRICULUM VITAE DE " & nombre.ToUpper

            With wdDoc.Tables.Item(3)
                .Cell(1, 2).Range.Text = nombre
                .Cell(2, 2).Range.Text = dtoPersonalDatosGenerales.sDescEstadoCivil.ToString
                .Cell(3, 2).Range.Text = dtoPersonalDatosGenerales.sCurp.Trim
                .Cell(4, 2).Range.Text = dtoPersonalDatosGenerales.sNss.Trim
                .Cell(5, 2).Range.Text = domicilio
            End With

            With wdDoc.Tables.Item(4)
                .Cell(1, 2).Range.Text = dtoPersonalDatosGenerales.sTelefono.Trim
                .Cell(2, 2).Range.Text = dtoPersonalDatosGenerales.sTelefonoCelular.Trim
                .Cell(3, 2).Range.Text = dtoPersonalDatosGenerales.sCorreoElectronico
            End With

            With wdDoc.Tables.Item(5)
                .Cell(1, 2).Range.Text = dtoPersonalDatosGenerales.sDescEstadoContrato.Trim
                .Cell(2, 2).Range.Text = dtoPersonalDatosGenerales.sObservaciones.Trim
            End With

            ' Blocks are 5 rows high but carry 4 labels, so each block's fifth row stays blank as
            ' a separator: entry 0 fills rows 1–4, entry 1 fills rows 6–9.
            For i = 0 To listPersonalDatosAcademicos.Count - 1
                With listPersonalDatosAcademicos.Item(i)
                    BloqueCurriculum(wdDoc.Tables.Item(7), i, 5, New String() {"Periodo:", "Carrera:", "Institución:", "Documento:"},
                                     New String() {.sPeriodo.Trim, .sCarrera.Trim, .sInstitucion.Trim, .sDescDocumento.Trim})
                End With
            Next

            ' Blocks are 6 rows high with 5 labels, so entry 1 starts at row 7; the hours are
            ' written as a number without trimming.
            For i = 0 To listPersonalDatosComplementarios.Count - 1
                With listPersonalDatosComplementarios.Item(i)
                    BloqueCurriculum(wdDoc.Tables.Item(9), i, 6, New String() {"Periodo:", "Curso/Seminario:", "Lugar:", "Horas:", "Documento:"},
                                     New String() {.sPeriodo.Trim, .sCurso.Trim, .sLugar.Trim, .siHoras.ToString, .sDescDocumento})
                End With
            Next

            ' Blocks are 7 rows high with 6 labels, so entry 1 starts at row 8.
            For i = 0 To listPersonalExperienciaProfesional.Count - 1
                With listPersonalExperienciaProfesional.Item(i)
                    BloqueCurriculum(wdDoc.Tables.Item(11), i, 7, New String() {"Periodo:", "Compañía:", "Puesto:", "Funciones:", "Referencia:", "Teléfono:"},
                                     New String() {.sPeriodo.Trim, .sCompania.Trim, .sPuesto.Trim, .sFunciones.Trim, .sReferencia.Trim, .sTelefono.Trim})
                End With
            Next

            ' Languages: two rows of label and value, then one row of four label/value pairs, with
            ' no separator row between languages.
            For i = 0 To listPersonalIdiomas.Count - 1
                With listPersonalIdiomas.Item(i)
                    BloqueCurriculum(wdDoc.Tables.Item(13), i, 3, New String() {"Idioma:", "Centro de Estudio:"},
                                     New String() {.sDescIdioma.Trim, .sCentroEstudios.Trim})
                    ' BloqueCurriculum filled rows i*3+1 and i*3+2, so this is the block's third
                    ' row; for i = 1 that is rows 4, 5 and 6, and Cell(fila, 8) needs that row to
                    ' have eight cells.
                    Dim fila As Integer = i * 3 + 3
                    wdDoc.Tables.Item(13).Cell(fila, 1).Range.Text = "Habla:"
                    wdDoc.Tables.Item(13).Cell(fila, 2).Range.Text = .siHablado.ToString & " %"
                    wdDoc.Tables.Item(13).Cell(fila, 3).Range.Text = "Lee:"
                    wdDoc.Tables.Item(13).Cell(fila, 4).Range.Text = .siLectura.ToString & " %"
                    wdDoc.Tables.Item(13).Cell(fila, 5).Range.Text = "Escribe:"
                    wdDoc.Tables.Item(13).Cell(fila, 6).Range.Text = .siEscrito.ToString & " %"
                    wdDoc.Tables.Item(13).Cell(fila, 7).Range.Text = "Comprende:"
                    wdDoc.Tables.Item(13).Cell(fila, 8).Range.Text = .siComprension.ToString & " %"
                End With
            Next

            ' Word is made visible only after all writing is done; the document is left open for
            ' the user and is not saved or closed here.
            wdApp.Visible = True
            retorno = True
        Catch ex As Exception
            MsgBox("Impresión de curriculum : " & ex.Message)
        Finally
            ' Runs on success and on failure, so the wait cursor never stays on.
            Cursor.Current = Cursors.Default
        End Try
        Return retorno
    End Function

    ''' <summary>
    ''' Writes entry indice of a section, a block of alto rows: its labels in column 1 and values in
    ''' column 2. Entries after the first add their rows to the table first.
    ''' </summary>
    Private Sub BloqueCurriculum(ByVal tabla As Microsoft.Office.Interop.Word.Table, ByVal indice As Integer, ByVal alto As Integer, ByVal etiquetas() As String, ByVal valores() As String)
        ' The first row of the block, e.g. indice 2 with alto 5 gives row 11.
        Dim fila As Integer = indice * alto + 1
        Dim j As Integer
        ' Rows are appended before any cell is written so that rows fila to fila+alto-1 exist;
        ' entry 0 uses the rows already in the template.
        If indice > 0 Then
            For j = 1 To alto
                tabla.Rows.Add()
            Next
        End If
        ' valores must have at least as many items as etiquetas; rows of the block beyond the
        ' labels stay blank.
        For j = 0 To etiquetas.Length - 1
            tabla.Cell(fila + j, 1).Range.Text = etiquetas(j)
            tabla.Cell(fila + j, 2).Range.Text = valores(j)
        Next
    End Sub

End Class
