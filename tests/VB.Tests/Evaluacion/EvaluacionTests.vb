Imports System.IO
Imports System.Linq
Imports System.Windows.Forms
Imports Xunit

Namespace Evaluacion

    ''' <summary>
    ''' Evaluación del Desarrollo menu: capture, late capture, deletion and the report of earlier
    ''' evaluations, each opened by frmMain's menu handler, for a child of room Z91 with an exam of
    ''' two questions, against the SQL Server stand-in and the database.
    ''' </summary>
    Public Class EvaluacionTests
        Implements IDisposable

        ''' <summary>
        ''' xUnit builds a new instance for each test, so every test gets its own child, created in
        ''' the constructor and deleted in Dispose.
        ''' </summary>
        Private ReadOnly curp As String
        ''' <summary>
        ''' A folder unique to each instance keeps the report files of different tests apart.
        ''' </summary>
        Private ReadOnly salida As String = Path.Combine(Path.GetTempPath(), "vbtests_evaluacion_" & Guid.NewGuid().ToString("N"))

        Public Sub New()
            Unidad()
            Directory.CreateDirectory(salida)
            ' Both variables point report output at salida. The report tests read their .xls.txt
            ' files from there.
            Environment.SetEnvironmentVariable("OPENOFFICE_OUTPUT_DIR", salida)
            Environment.SetEnvironmentVariable("OFFICE_OUTPUT_DIR", salida)
            ' The catalog rows use on conflict do nothing, so every instance and every rerun can
            ' insert them without failing.
            Sql("insert into tbl_evdtipoevaluacion values (1, 'Evaluación Inicial') on conflict do nothing")
            Sql("insert into tbl_evdestatusexamen values ('ZE', 'Ausencia del niño') on conflict do nothing")
            ' Exam ZT1 belongs to room Z91, where the tests place their evaluations. Its age
            ' bounds are 0 and 71.
            Sql("insert into tbl_evdexamen values ('ZT1', 'EXAMEN PRUEBA', 'Z91', 0, 71) on conflict do nothing")
            Sql("insert into tbl_evdarea values ('ZA', 'LENGUAJE') on conflict do nothing")
            ' Two questions in area ZA, which is why every question grid below is expected to hold
            ' exactly 2 rows.
            Sql("insert into tbl_evdpregunta values ('ZT1', 'ZP1', 'ZA', 'NOMBRA OBJETOS'), ('ZT1', 'ZP2', 'ZA', 'SIGUE INSTRUCCIONES') on conflict do nothing")
            ' Two answers, ZS worth 2 and ZN worth 0, are the values the tests put into
            ' colRespuesta.
            Sql("insert into tbl_evdrespuesta values ('ZS', 'SI LO HACE', 2, 'VERDE'), ('ZN', 'NO LO HACE', 0, 'ROJO') on conflict do nothing")
            ' The child's name is built from EVALUADO, and the reports are later searched for
            ' EVALUADO PRUEBA Z.
            curp = Nino(Date.Today.AddMonths(-3), "EVALUADO")
        End Sub

        ''' <summary>
        ''' Rows keyed by the child's CURP are deleted first, then the child through Borra, then the
        ''' output folder with its contents.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Sql("delete from tbl_evdrespuestaexamen where cCURPNino = @p0", curp)
            Sql("delete from tbl_evdprogramacionninoexamen where cCURPNino = @p0", curp)
            Borra(curp)
            Directory.Delete(salida, True)
        End Sub

        ''' <summary>The child's initial evaluation of ZT1, programmed between two days, with its state.</summary>
        Private Sub Programa(ByVal del As Date, ByVal al As Date, ByVal aplicado As Integer)
            ' Writes consecutive 1 of the initial evaluation in room Z91. The tests use states 0
            ' for pending, 1 for not applied, 2 for captured and 3 for deleted.
            Sql("insert into tbl_evdprogramacionninoexamen (iConsecutivo, cCveExamen, cCURPNino, iCveTipoEvaluacion, dProgramadoDel, dProgramadoAl, lAplicado, cCveNumeroSala) " &
                "values (1, 'ZT1', @p0, 1, @p1, @p2, @p3, 'Z91')", curp, del, al, aplicado)
        End Sub

        ''' <summary>The evaluation as captured: its two answers and state 2.</summary>
        Private Sub Capturada()
            ' The window runs from five days ago to five days ahead, so today falls inside it. The
            ' application date is set to yesterday.
            Programa(Date.Today.AddDays(-5), Date.Today.AddDays(5), 2)
            Sql("update tbl_evdprogramacionninoexamen set dFechaAplicacion = @p1 where cCURPNino = @p0", curp, Date.Today.AddDays(-1))
            Sql("insert into tbl_evdrespuestaexamen (iConsecutivo, cCveExamen, cCURPNino, cCvePregunta, iCveTipoEvaluacion, cCveRespuesta, lActivo) " &
                "values (1, 'ZT1', @p0, 'ZP1', 1, 'ZS', true), (1, 'ZT1', @p0, 'ZP2', 1, 'ZN', true)", curp)
        End Sub

        ''' <summary>
        ''' Reads the state of consecutive 1 straight from the database, so the tests can check what
        ''' a save stored.
        ''' </summary>
        Private Function Estado() As Integer
            Return CInt(Sql("select lAplicado from tbl_evdprogramacionninoexamen where cCURPNino = @p0 and iConsecutivo = 1", curp))
        End Function

        ''' <summary>
        ''' Calls the menu handler on main by name, then takes the last MDI child of type T, the
        ''' form that handler just opened.
        ''' </summary>
        Private Shared Function Abre(Of T As Form)(ByVal main As Global.IxdeVio.frmMain, ByVal handler As String) As T
            Llama(main, handler)
            Return main.MdiChildren.OfType(Of T)().Last()
        End Function

        ''' <summary>The search dialog (frmBuscaNinoCurp): the child picked is written into the owner's box.</summary>
        Private Function EligeNino(ByVal frm As Form, ByVal caja As String) As Func(Of Form, Boolean)
            ' Any dialog other than the search dialog gets False, so a caller can try its other
            ' answers. The CURP is written into the owner's box, not the dialog, before the dialog
            ' is closed.
            Return Function(f)
                       If Not TypeOf f Is Global.IxdeVio.frmBuscaNinoCurp Then Return False
                       Busca(Of TextBox)(frm, caja).Text = curp
                       f.Close()
                       Return True
                   End Function
        End Function

        <Fact>
        Public Sub Captura_GuardaLasRespuestas_YPideLasQueFaltan()
            ' This pending evaluation opened two days ago, so the capture form offers it today.
            Programa(Date.Today.AddDays(-2), Date.Today.AddDays(5), 0)
            Using dialogos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                Dim frm As Global.IxdeVio.frmCapturaEvaluacion = Abre(Of Global.IxdeVio.frmCapturaEvaluacion)(main, "opcEvDCapturaEvaluacion_Click")
                ' Typing the CURP makes the form load the child's questions.
                Busca(Of TextBox)(frm, "txtCurp").Text = curp
                Dim grid As DataGridView = Busca(Of DataGridView)(frm, "dgvPreguntas")
                Assert.Equal(2, grid.Rows.Count)
                ' Only the first answer is filled in, so saving must name the missing second
                ' question and leave the state at 0.
                grid.Rows(0).Cells("colRespuesta").Value = "ZS"
                Pulsa(frm, "btnGuardar")
                Assert.Contains("Falta la respuesta de la pregunta: SIGUE INSTRUCCIONES", dialogos.Textos)
                Assert.Equal(0, Estado())

                ' Once the second answer is given, the save succeeds, and after the forms close
                ' the state is 2 and ZP2 holds ZN.
                grid.Rows(1).Cells("colRespuesta").Value = "ZN"
                Pulsa(frm, "btnGuardar")
                Assert.Contains("La evaluación se guardó correctamente.", dialogos.Textos)
            End Using
            Assert.Equal(2, Estado())
            Assert.Equal("ZN", Sql("select cCveRespuesta from tbl_evdrespuestaexamen where cCURPNino = @p0 and cCvePregunta = 'ZP2'", curp))
        End Sub

        <Fact>
        Public Sub Captura_EvaluacionGuardada_MuestraSusRespuestas()
            ' The evaluation already saved must come back with its stored answers in question
            ' order.
            Capturada()
            Using dialogos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                Dim frm As Global.IxdeVio.frmCapturaEvaluacion = Abre(Of Global.IxdeVio.frmCapturaEvaluacion)(main, "opcEvDCapturaEvaluacion_Click")
                Busca(Of TextBox)(frm, "txtCurp").Text = curp
                Dim grid As DataGridView = Busca(Of DataGridView)(frm, "dgvPreguntas")
                Assert.Equal("ZS", grid.Rows(0).Cells("colRespuesta").Value)
                Assert.Equal("ZN", grid.Rows(1).Cells("colRespuesta").Value)
            End Using
        End Sub

        <Fact>
        Public Sub Captura_ConDosEvaluacionesDelDia_CapturaLaElegida()
            ' A second evaluation type is added so that two evaluations of the same exam are open
            ' today.
            Sql("insert into tbl_evdtipoevaluacion values (2, 'Evaluación Intermedia') on conflict do nothing")
            Programa(Date.Today.AddDays(-2), Date.Today.AddDays(5), 0)
            Sql("insert into tbl_evdprogramacionninoexamen (iConsecutivo, cCveExamen, cCURPNino, iCveTipoEvaluacion, dProgramadoDel, dProgramadoAl, lAplicado, cCveNumeroSala) " &
                "values (1, 'ZT1', @p0, 2, @p1, @p2, 0, 'Z91')", curp, Date.Today.AddDays(-1), Date.Today.AddDays(5))
            Using dialogos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                Dim frm As Global.IxdeVio.frmCapturaEvaluacion = Abre(Of Global.IxdeVio.frmCapturaEvaluacion)(main, "opcEvDCapturaEvaluacion_Click")
                ' frmEvaluacionesEmpalmadas: the second evaluation (the intermediate one) is picked.
                dialogos.Responde = Function(f)
                                        If Not TypeOf f Is Global.IxdeVio.frmEvaluacionesEmpalmadas Then Return False
                                        Dim lista As DataGridView = Busca(Of DataGridView)(f, "EntryGrid1")
                                        ' Setting CurrentCell raises no Click, so EntryGrid1_Click
                                        ' is called by name to pick row 1, the intermediate
                                        ' evaluation.
                                        lista.CurrentCell = lista.Rows(1).Cells(1)
                                        Llama(f, "EntryGrid1_Click")
                                        Pulsa(f, "btnAceptar")
                                        Return True
                                    End Function
                Busca(Of TextBox)(frm, "txtCurp").Text = curp
                Dim grid As DataGridView = Busca(Of DataGridView)(frm, "dgvPreguntas")
                Assert.Equal(2, grid.Rows.Count)
                grid.Rows(0).Cells("colRespuesta").Value = "ZS"
                grid.Rows(1).Cells("colRespuesta").Value = "ZS"
                Pulsa(frm, "btnGuardar")
                Assert.Contains("La evaluación se guardó correctamente.", dialogos.Textos)
            End Using
            ' Only the chosen intermediate evaluation becomes 2, and the initial one stays pending
            ' at 0.
            Assert.Equal(2, CInt(Sql("select lAplicado from tbl_evdprogramacionninoexamen where cCURPNino = @p0 and iCveTipoEvaluacion = 2", curp)))
            Assert.Equal(0, CInt(Sql("select lAplicado from tbl_evdprogramacionninoexamen where cCURPNino = @p0 and iCveTipoEvaluacion = 1", curp)))
        End Sub

        <Fact>
        Public Sub Atrasada_SeRegistraNoAplicadaConSuMotivo()
            ' This is the first day of the previous month. A 15th gives the 1st of the month
            ' before, with a window of ten days from there.
            Dim mesPasado As Date = New Date(Date.Today.Year, Date.Today.Month, 1).AddMonths(-1)
            Programa(mesPasado, mesPasado.AddDays(10), 0)
            Using dialogos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                Dim frm As Global.IxdeVio.frmCapturaEvaluacionAtrasadas = Abre(Of Global.IxdeVio.frmCapturaEvaluacionAtrasadas)(main, "opvEvDCapturaEvDAtrasadas_Click")
                Busca(Of DateTimePicker)(frm, "dtMes").Value = mesPasado
                Busca(Of TextBox)(frm, "txtCurp").Text = curp
                Assert.Equal(2, Busca(Of DataGridView)(frm, "dgvPreguntas").Rows.Count)
                ' Pressing without a reason must only warn, so the state stays 0 until cbEstatus
                ' is set.
                Pulsa(frm, "btnNoCapturada")
                Assert.Contains("Seleccione el motivo por el que no se aplicó la evaluación.", dialogos.Textos)

                Busca(Of ComboBox)(frm, "cbEstatus").SelectedValue = "ZE"
                Pulsa(frm, "btnNoCapturada")
                Assert.Contains("La evaluación quedó registrada como no aplicada.", dialogos.Textos)
            End Using
            ' A no-show records state 1 and keeps the chosen status ZE.
            Assert.Equal(1, Estado())
            Assert.Equal("ZE", Sql("select cCveEstatus from tbl_evdprogramacionninoexamen where cCURPNino = @p0", curp))
        End Sub

        <Fact>
        Public Sub Elimina_PideElMotivo_YEliminaLaEvaluacion()
            Capturada()
            Using dialogos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                Dim frm As Global.IxdeVio.frmEliminaEvaluacion = Abre(Of Global.IxdeVio.frmEliminaEvaluacion)(main, "opcEvDEliminaEvaluacion_Click")
                ' One answer handles both dialogs: the child search first, then the yes/no
                ' confirmation.
                dialogos.Responde = Function(f)
                                        If EligeNino(frm, "txtCurp")(f) Then Return True
                                        ' The confirmation is answered Yes.
                                        Dim texto As Reflection.FieldInfo = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                        If texto Is Nothing OrElse Not CStr(texto.GetValue(f)).StartsWith("¿Está seguro") Then Return False
                                        ' "confirma" is added to Textos so the answered
                                        ' confirmation shows up among the captured texts.
                                        dialogos.Textos.Add("confirma")
                                        ' Setting DialogResult on a modal form closes it with that
                                        ' result, which answers Yes.
                                        f.DialogResult = DialogResult.Yes
                                        Return True
                                    End Function
                Pulsa(frm, "btnBuscar")
                ' Only the child's one captured evaluation is listed, with the new-row placeholder
                ' left out of the count.
                Assert.Equal(1, Busca(Of DataGridView)(frm, "dgvEliminaEvaluacion").Rows.Cast(Of DataGridViewRow)().Count(Function(r) Not r.IsNewRow))
                Pulsa(frm, "btnEliminar")
                ' Deleting without an observation must ask for the reason first.
                Assert.Contains(dialogos.Textos, Function(t) t.StartsWith("Para eliminar la evaluación es necesario registrar su motivo"))

                Busca(Of TextBox)(frm, "txtObservaciones").Text = "CAPTURA EQUIVOCADA"
                Pulsa(frm, "btnEliminar")
                Assert.Contains("Se ha eliminado la evaluación", dialogos.Textos)
            End Using
            ' Deletion keeps the row, now in state 3, with the observation stored beside it.
            Assert.Equal(1L, CLng(Sql("select count(*) from tbl_evdprogramacionninoexamen where cCURPNino = @p0 and lAplicado = 3 and cObservacionEliminada = 'CAPTURA EQUIVOCADA'", curp)))
        End Sub

        ''' <summary>
        ''' Two captured evaluations (the intermediate one applied first) and the grid sorted by the
        ''' application date, newest first: the row picked, the initial evaluation, is the one deleted.
        ''' </summary>
        <Fact>
        Public Sub Elimina_GridOrdenado_EliminaLaEvaluacionElegida()
            ' The initial evaluation was applied yesterday through Capturada, and the intermediate
            ' one three days ago.
            Capturada()
            Sql("insert into tbl_evdtipoevaluacion values (2, 'Evaluación Intermedia') on conflict do nothing")
            Sql("insert into tbl_evdprogramacionninoexamen (iConsecutivo, cCveExamen, cCURPNino, iCveTipoEvaluacion, dProgramadoDel, dProgramadoAl, dFechaAplicacion, lAplicado, cCveNumeroSala) " &
                "values (1, 'ZT1', @p0, 2, @p1, @p2, @p3, 2, 'Z91')", curp, Date.Today.AddDays(-5), Date.Today.AddDays(5), Date.Today.AddDays(-3))
            Sql("insert into tbl_evdrespuestaexamen (iConsecutivo, cCveExamen, cCURPNino, cCvePregunta, iCveTipoEvaluacion, cCveRespuesta, lActivo) " &
                "values (1, 'ZT1', @p0, 'ZP1', 2, 'ZS', true), (1, 'ZT1', @p0, 'ZP2', 2, 'ZS', true)", curp)
            Using dialogos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                Dim frm As Global.IxdeVio.frmEliminaEvaluacion = Abre(Of Global.IxdeVio.frmEliminaEvaluacion)(main, "opcEvDEliminaEvaluacion_Click")
                dialogos.Responde = Function(f)
                                        If EligeNino(frm, "txtCurp")(f) Then Return True
                                        Dim texto As Reflection.FieldInfo = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                        If texto Is Nothing OrElse Not CStr(texto.GetValue(f)).StartsWith("¿Está seguro") Then Return False
                                        f.DialogResult = DialogResult.Yes
                                        Return True
                                    End Function
                Pulsa(frm, "btnBuscar")
                Dim grid As DataGridView = Busca(Of DataGridView)(frm, "dgvEliminaEvaluacion")
                ' Sorting column 4 descending puts the newest application first, so row 0 becomes
                ' the initial evaluation.
                grid.Sort(grid.Columns(4), System.ComponentModel.ListSortDirection.Descending)
                grid.CurrentCell = grid.Rows(0).Cells(0)
                Busca(Of TextBox)(frm, "txtObservaciones").Text = "CAPTURA EQUIVOCADA"
                Pulsa(frm, "btnEliminar")
                Assert.Contains("Se ha eliminado la evaluación", dialogos.Textos)
            End Using
            ' Only type 1 ends in state 3. That shows the deletion follows the row picked in the
            ' sorted view, not the row's position before sorting.
            Assert.Equal(1L, CLng(Sql("select count(*) from tbl_evdprogramacionninoexamen where cCURPNino = @p0 and iCveTipoEvaluacion = 1 and lAplicado = 3", curp)))
            Assert.Equal(0L, CLng(Sql("select count(*) from tbl_evdprogramacionninoexamen where cCURPNino = @p0 and iCveTipoEvaluacion = 2 and lAplicado = 3", curp)))
        End Sub

        <Fact>
        Public Sub Reporte_EvaluacionesAnteriores_ImprimeLasRespuestas()
            Capturada()
            Using dialogos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                Dim frm As Global.IxdeVio.frmReporteEvaluacion = Abre(Of Global.IxdeVio.frmReporteEvaluacion)(main, "opcEvDReportes_Click")
                ' Preview with no child selected must only ask for one.
                Pulsa(frm, "btnVistaPrevia")
                Assert.Contains("Seleccione al niño(a).", dialogos.Textos)

                ' The search dialog that Buscar opens writes the child into txtCurpBk.
                dialogos.Responde = EligeNino(frm, "txtCurpBk")
                Pulsa(frm, "btnBuscar")
                Assert.Equal("EVALUADO PRUEBA Z", Busca(Of TextBox)(frm, "txtNombreCompleto").Text)
                Assert.Equal("Z91", CStr(Busca(Of ComboBox)(frm, "cmbSala").SelectedValue))
                ' The report file is read only after the forms are disposed, from the folder set
                ' in the constructor.
                Pulsa(frm, "btnVistaPrevia")
            End Using
            Dim texto As String = File.ReadAllText(Path.Combine(salida, "rptCapturaEvaluacion.xls.txt"))
            Assert.Contains("EVALUADO PRUEBA Z", texto)
            Assert.Contains("SIGUE INSTRUCCIONES", texto)
        End Sub

        <Fact>
        Public Sub Reporte_MenoresEvaluados_ListaLasAreasDelMesYSala()
            Capturada()
            Using dialogos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                Dim frm As Global.IxdeVio.frmReporteEvaluacion = Abre(Of Global.IxdeVio.frmReporteEvaluacion)(main, "opcEvDReportes_Click")
                Busca(Of RadioButton)(frm, "rbResultadosEvaluacion").Checked = True
                ' A month long past has no evaluations, so the report refuses to run.
                Busca(Of DateTimePicker)(frm, "dtMes").Value = New Date(2001, 1, 1)
                Pulsa(frm, "btnVistaPrevia")
                Assert.Contains("No hay información para generar el Reporte", dialogos.Textos)

                ' Yesterday is used, not today, because Capturada set the application date to
                ' yesterday. On the first day of a month, this still picks that evaluation's
                ' month.
                Busca(Of DateTimePicker)(frm, "dtMes").Value = Date.Today.AddDays(-1)
                Busca(Of ComboBox)(frm, "cmbSalaGral").SelectedValue = "Z91"
                Pulsa(frm, "btnVistaPrevia")
            End Using
            Dim texto As String = File.ReadAllText(Path.Combine(salida, "rptMenoresEvaluados.xls.txt"))
            Assert.Contains(curp, texto)
            Assert.Contains("LENGUAJE", texto)
        End Sub

        ''' <summary>
        ''' The other reports of the month: the child with an evaluation pending, another deleted
        ''' and a move from room Z91 to Z92 in the month.
        ''' </summary>
        <Fact>
        Public Sub Reportes_DelMes_ListanAlMenor()
            ' The first day of the current month is the month every report below is run for.
            Dim mes As New Date(Date.Today.Year, Date.Today.Month, 1)
            Programa(mes, mes.AddDays(10), 0)
            ' Consecutive 2 is added as an already deleted evaluation with its observation, which
            ' the deleted-evaluations report must show.
            Sql("insert into tbl_evdprogramacionninoexamen (iConsecutivo, cCveExamen, cCURPNino, iCveTipoEvaluacion, dProgramadoDel, dProgramadoAl, dFechaAplicacion, lAplicado, cCveNumeroSala, cObservacionEliminada) " &
                "values (2, 'ZT1', @p0, 1, @p1, @p2, @p1, 3, 'Z91', 'CAPTURA EQUIVOCADA')", curp, mes, mes.AddDays(10))
            ' This adds a room Z92 assignment dated this month, which the room-change report must
            ' show.
            Sql("insert into salasnino (CURPNino, MesIngreso, CveTurno, CveNumeroSala, CveNumeroUnidad, CveDelegacion, FechaRegistro) " &
                "values (@p0, @p1, '01', 'Z92', 'Z999', '99', @p2)", curp, mes.ToString("yyyyMM"), mes)
            ' Each radio button is mapped to the base name of the file its report writes.
            Dim reportes As New Dictionary(Of String, String) From {{"rbMenorNoEvaluado", "rptMenoresNoEvaluados"}, {"rbMenoresCambioSala", "rptMenoresCambioSala"},
                                                                    {"rbEvaluacionEliminada", "rptEvaluacionesEliminadas"}, {"rbMenoresAEvaluar", "rptMenoresAEvaluar"}}
            Using dialogos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                Dim frm As Global.IxdeVio.frmReporteEvaluacion = Abre(Of Global.IxdeVio.frmReporteEvaluacion)(main, "opcEvDReportes_Click")
                Busca(Of DateTimePicker)(frm, "dtMes").Value = mes
                For Each reporte As KeyValuePair(Of String, String) In reportes
                    Busca(Of RadioButton)(frm, reporte.Key).Checked = True
                    Pulsa(frm, "btnVistaPrevia")
                    ' The same month is used for every report, and each file must contain the
                    ' child's name.
                    Assert.Contains("EVALUADO PRUEBA Z", File.ReadAllText(Path.Combine(salida, reporte.Value & ".xls.txt")))
                Next
                ' None of the four reports may have shown a message.
                Assert.Empty(dialogos.Textos)
            End Using
            Assert.Contains("SALA PRUEBA Z", File.ReadAllText(Path.Combine(salida, "rptMenoresCambioSala.xls.txt")))
            Assert.Contains("CAPTURA EQUIVOCADA", File.ReadAllText(Path.Combine(salida, "rptEvaluacionesEliminadas.xls.txt")))
        End Sub

        ''' <summary>The lists' Excel version, where OpenOffice is missing.</summary>
        <Fact>
        Public Sub Reporte_ConExcel_EscribeElListado()
            ' Calls the private ImprimeListado directly, with file name, title, headers and rows,
            ' without going through frmMain.
            Using frm As New Global.IxdeVio.frmReporteEvaluacion()
                Dim filas As New List(Of String()) From {New String() {curp, "EVALUADO PRUEBA Z"}}
                frm.GetType().GetMethod("ImprimeListado", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                    Invoke(frm, New Object() {"rptMenoresAEvaluar.xls", "Menores candidatos a evaluar", New String() {"CURP", "Nombre"}, filas})
            End Using
            ' The listing appears in salida under the file name with .txt appended, as the other
            ' reports do.
            Dim texto As String = File.ReadAllText(Path.Combine(salida, "rptMenoresAEvaluar.xls.txt"))
            Assert.Contains("Menores candidatos a evaluar", texto)
            Assert.Contains(curp, texto)
        End Sub

        <Fact>
        Public Sub Preescolares_PideAlMenor()
            Using dialogos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                Dim frm As Global.IxdeVio.frmImpEvaluacionPreescolares = Abre(Of Global.IxdeVio.frmImpEvaluacionPreescolares)(main, "opcEvDImprimirEvDPreescolares_Click")
                ' Preview with no child selected must only show the missing-child message.
                Pulsa(frm, "btnVistaPrevia")
                Assert.Contains("Falta menor por seleccionar", dialogos.Textos)
            End Using
        End Sub

    End Class

End Namespace
