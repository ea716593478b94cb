Imports System.IO
Imports System.Linq
Imports System.Windows.Forms
Imports Xunit

Namespace Expediente

    ''' <summary>
    ''' Control de Inmunizaciones (frmControlVacunaMes: the month's applied vaccines and their print),
    ''' Control de Peso y Talla (frmReportePesoTalla: the weight-change report between two dates), and
    ''' Consulta de Controles: a child's card (frmVacunacion: a dose rescheduled, an additional dose) and
    ''' weight and height (frmPesoTalla: the medical verdict, the WHO tables).
    ''' </summary>
    Public Class ControlesTests

        ''' <summary>
        ''' A vaccine applied today to a child in the unit must appear in the month's print. The
        ''' print is read back as a text file from a temporary folder.
        ''' </summary>
        <Fact>
        Public Sub VacunasDelMes_ImprimeLasAplicadas()
            Unidad()
            Dim unidadNueva As Boolean = FilaUnidad("Z999", "99")
            Dim salida As String = Path.Combine(Path.GetTempPath(), "vbtests_expediente_oo")
            ' The report files read afterwards are looked for in this folder, so the variable is
            ' set before any form is opened.
            Environment.SetEnvironmentVariable("OPENOFFICE_OUTPUT_DIR", salida)
            ' "on conflict do nothing" leaves any existing Z1 row unchanged.
            Sql("insert into vacuna (CveVacuna, Descripcion) values ('Z1', 'VACUNA PRUEBA') on conflict do nothing")
            Dim curp As String = Nino(Date.Today.AddMonths(-4), "VACUNADO")
            ' @p1 fills both FechaProg and FechaAplic with today's date, so the dose counts as
            ' applied in the current month.
            Sql("insert into cartillavacunacion (CURPNino, CveVacuna, CveDosis, FechaProg, FechaAplic) values (@p0, 'Z1', '1', @p1, @p1)", curp, Date.Today)
            Try
                Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmControlVacunaMes = AbreDesdeMenu(Of Global.IxdeVio.frmControlVacunaMes)(main, "opcExpCtrlInmunizaciones_Click")
                    Pulsa(frm, "btnImprime")
                    Assert.Empty(dialogos.Textos)
                End Using
                ' "VACUNADO" is the name passed to Nino, so its presence shows that the child's
                ' row was printed.
                Assert.Contains("VACUNADO", File.ReadAllText(Path.Combine(salida, "rptAlarmaInmunizacionesV2.xls.txt")))
            Finally
                Sql("delete from cartillavacunacion where CURPNino = @p0", curp)
                Borra(curp)
                If unidadNueva Then Sql("delete from unidad")
            End Try
        End Sub

        ''' <summary>
        ''' btnAlteracion opens frmAlteracionRangos to ask for the dates. The callback answers it
        ''' once, and the report of altered weights must list the child measured today.
        ''' </summary>
        <Fact>
        Public Sub PesoYTalla_ReporteDeAlteraciones_PideLasFechas()
            Unidad()
            Dim unidadNueva As Boolean = FilaUnidad("Z999", "99")
            Dim salida As String = Path.Combine(Path.GetTempPath(), "vbtests_expediente_oo")
            Environment.SetEnvironmentVariable("OPENOFFICE_OUTPUT_DIR", salida)
            Dim curp As String = Nino(Date.Today.AddMonths(-4), "ALTERADO")
            ' Weight key 1 is an alteration (severe wasting).
            Sql("insert into ninostallapeso (CURPNino, FechaMedicion, Peso, Talla, TipoPeso, TipoTalla) values (@p0, @p1, 8.5, 80, 1, 4)", curp, Date.Today)
            Dim atendidas As New HashSet(Of Form)
            Try
                Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    dialogos.Responde = Function(f As Form)
                                            If atendidas.Contains(f) Then Return True
                                            If Not TypeOf f Is Global.IxdeVio.frmAlteracionRangos Then Return False
                                            atendidas.Add(f)
                                            Busca(Of DateTimePicker)(f, "dtInicial").Value = Date.Today.AddDays(-7)
                                            ' The range runs from seven days ago to tomorrow, so a
                                            ' measurement dated today lies strictly inside it,
                                            ' however the end dates are compared.
                                            Busca(Of DateTimePicker)(f, "dtFinal").Value = Date.Today.AddDays(1)
                                            f.BeginInvoke(New Action(Sub() Pulsa(f, "btnAceptar")))
                                            Return True
                                        End Function
                    Dim frm As Global.IxdeVio.frmReportePesoTalla = AbreDesdeMenu(Of Global.IxdeVio.frmReportePesoTalla)(main, "opcExpCtrlPesoYTalla_Click")
                    Pulsa(frm, "btnAlteracion")
                    ' A count of 1 shows that the date dialog did appear, once.
                    Assert.Equal(1, atendidas.Count)
                    Assert.Empty(dialogos.Textos)
                End Using
                Assert.Contains("ALTERADO", File.ReadAllText(Path.Combine(salida, "rptAlteracionPeso_OO.xls.txt")))
            Finally
                Sql("delete from ninostallapeso where CURPNino = @p0", curp)
                Borra(curp)
                If unidadNueva Then Sql("delete from unidad")
            End Try
        End Sub

        ''' <summary>The month's listing (Calc): a child's last measurement, its head circumference in column J.</summary>
        <Fact>
        Public Sub PesoYTalla_ListadoDelMes_ImprimeElPerimetroCefalico()
            Unidad()
            Dim unidadNueva As Boolean = FilaUnidad("Z999", "99")
            Dim salida As String = Path.Combine(Path.GetTempPath(), "vbtests_expediente_oo")
            Environment.SetEnvironmentVariable("OPENOFFICE_OUTPUT_DIR", salida)
            Dim curp As String = Nino(Date.Today.AddMonths(-4), "MEDIDO")
            Sql("insert into ninostallapeso (CURPNino, FechaMedicion, Peso, Talla, TipoPeso, TipoTalla, PC) values (@p0, @p1, 8.5, 80, 1, 4, 45.5)", curp, Date.Today)
            Try
                Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Pulsa(AbreDesdeMenu(Of Global.IxdeVio.frmReportePesoTalla)(main, "opcExpCtrlPesoYTalla_Click"), "btnTomaPesoTalla")
                    Assert.Empty(dialogos.Textos)
                End Using
                Dim lineas As String() = File.ReadAllLines(Path.Combine(salida, "rptListadoNinosCorrespondenTomaPesoTalla2_OO.xls.txt"))
                ' The first line starting with "C" that contains the child's name is taken, and
                ' the text before its first tab, without the leading "C", is used as the row
                ' number. For a line "C7<tab>… MEDIDO" the row is "7", and the next assert expects
                ' "J7<tab>45.50".
                Dim fila As String = lineas.First(Function(l) l.StartsWith("C") AndAlso l.Contains("MEDIDO")).Split(CChar(vbTab))(0).Substring(1)
                ' PC was stored as 45.5 and is expected printed with two decimals.
                Assert.Contains("J" & fila & vbTab & "45.50", lineas)
            Finally
                Sql("delete from ninostallapeso where CURPNino = @p0", curp)
                Borra(curp)
                If unidadNueva Then Sql("delete from unidad")
            End Try
        End Sub

        <Fact>
        Public Sub TablasOMS_SeAbrenDesdeLaConsultaDePesoYTalla()
            ConexionBd()
            Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                Pulsa(AbreDesdeMenu(Of Global.IxdeVio.frmPesoTalla)(main, "opcExpConsultaPesoYTalla_Click"), "btnTablasOMS")
                ' Last throws if no frmTablasOMS child was opened, which fails the test.
                Dim frm As Global.IxdeVio.frmTablasOMS = main.MdiChildren.OfType(Of Global.IxdeVio.frmTablasOMS)().Last()
                ' The children's table option is expected to be chosen when the window opens.
                Assert.True(Busca(Of RadioButton)(frm, "rbNinosT").Checked)
                Assert.Empty(dialogos.Textos)
            End Using
        End Sub

        ''' <summary>
        ''' Answers the child search (frmBuscaNinoCurp: the CURP typed, the row accepted) and, once, the
        ''' job's dialog of type T with paso.
        ''' </summary>
        Private Shared Function Responde(Of T As Form)(ByVal curp As String, ByVal paso As Action(Of Form)) As Func(Of Form, Boolean)
            ' Each call of Responde builds its own set, so separate tests, or separate jobs in one
            ' test, never share handled forms. A form not yet handled gets its steps posted once;
            ' forms of any other type return False, so a caller can combine this function with a
            ' further handler.
            Dim atendidas As New HashSet(Of Form)
            Return Function(f As Form)
                       If atendidas.Contains(f) Then Return True
                       If TypeOf f Is Global.IxdeVio.frmBuscaNinoCurp Then
                           atendidas.Add(f)
                           ' The CURP is typed and accepted after the search dialog is showing,
                           ' which selects the child on the calling form.
                           f.BeginInvoke(New MethodInvoker(Sub()
                                                               Busca(Of TextBox)(f, "txtCurp").Text = curp
                                                               Pulsa(f, "btnAceptar")
                                                           End Sub))
                           Return True
                       End If
                       If Not TypeOf f Is T Then Return False
                       atendidas.Add(f)
                       ' paso receives the dialog itself and runs on its message queue after this
                       ' call returns.
                       f.BeginInvoke(New MethodInvoker(Sub() paso(f)))
                       Return True
                   End Function
        End Function

        ''' <summary>
        ''' The first Reprogramar press, without observations, must give the missing-observations
        ''' message. The second press, with text, must save the dose as programmed 20 days from
        ''' today.
        ''' </summary>
        <Fact>
        Public Sub Cartilla_ReprogramaLaDosis_YPideLasObservaciones()
            Unidad()
            Dim curp As String = Nino(Date.Today.AddMonths(-4), "VACUNADO")
            Sql("insert into vacuna (CveVacuna, Descripcion, CveTipoVacuna) values ('95', 'VACUNA PRUEBA', 1) on conflict do nothing")
            ' The dose is programmed for today with no application date, which gives the card a
            ' row to reprogram.
            Sql("insert into cartillavacunacion (CURPNino, CveVacuna, CveDosis, FechaProg, CveEsquemaVacunacion) values (@p0, '95', '1', @p1, 99)", curp, Date.Today)
            Dim nueva As Date = Date.Today.AddDays(20)
            Try
                Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    dialogos.Responde = Responde(Of Global.IxdeVio.frmReprogramaVacuna)(curp, Sub(f)
                                                                                             Busca(Of DateTimePicker)(f, "dtFechaAplicacion").Value = nueva
                                                                                             Pulsa(f, "btnReprogramar")
                                                                                             Busca(Of Global.IxdeVio.TextValidator)(f, "txtObservaciones").Text = "FALTA BIOLOGICO"
                                                                                             Pulsa(f, "btnReprogramar")
                                                                                         End Sub)
                    Dim frm As Global.IxdeVio.frmVacunacion = AbreDesdeMenu(Of Global.IxdeVio.frmVacunacion)(main, "opcExpConsultaVacunas_Click")
                    Pulsa(frm, "btnBuscar")
                    ' btnBuscar opens the child search, which the handler answers, so the card is
                    ' expected to show the single seeded dose.
                    Assert.Equal(1, Busca(Of DataGridView)(frm, "dgvCartilla").Rows.Count)
                    Pulsa(frm, "btnReprogramar")
                    Assert.Equal({"Falta observaciones por capturar", "Se reprogramo satisfactoriamente la vacuna."}, dialogos.Textos)
                End Using
                Assert.Equal(nueva, CDate(Sql("select FechaProg from cartillavacunacion where CURPNino = @p0", curp)))
            Finally
                Sql("delete from cartillavacunacion where CURPNino = @p0", curp)
                Sql("delete from vacuna where CveVacuna = '95'")
                Borra(curp)
            End Try
        End Sub

        <Fact>
        Public Sub Cartilla_DosisAdicional_SeAgrega_YPideLasObservaciones()
            Unidad()
            Dim curp As String = Nino(Date.Today.AddMonths(-4), "VACUNADO")
            ' Type 3: the additional vaccines.
            Sql("insert into vacuna (CveVacuna, Descripcion, CveTipoVacuna) values ('96', 'ADICIONAL PRUEBA', 3) on conflict do nothing")
            ' The seeded dose 1 of vaccine 96 is programmed a month ago, so generating a dose is
            ' expected to add dose "2".
            Sql("insert into cartillavacunacion (CURPNino, CveVacuna, CveDosis, FechaProg, CveEsquemaVacunacion) values (@p0, '96', '1', @p1, 99)", curp, Date.Today.AddMonths(-1))
            Dim sinObservaciones As String = Nothing
            Try
                Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Dim job As Func(Of Form, Boolean) = Responde(Of Global.IxdeVio.frmVacunaAdicional)(curp, Sub(f)
                                                                                                              Busca(Of ComboBox)(f, "cbVacuna").SelectedValue = "96"
                                                                                                              Pulsa(f, "btnGenerarDosis")
                                                                                                              Dim obs As Global.IxdeVio.TextValidator = Busca(Of Global.IxdeVio.TextValidator)(f, "txtObservaciones")
                                                                                                              ' The error text is read before observations are
                                                                                                              ' typed; the assert below requires it to be
                                                                                                              ' non-empty.
                                                                                                              sinObservaciones = obs.ep.GetError(obs)
                                                                                                              obs.Text = "REFUERZO"
                                                                                                              Pulsa(f, "btnGenerarDosis")
                                                                                                          End Sub)
                    ' The job is tried first, and Si is consulted only for forms the job leaves
                    ' unanswered, so the search and the additional-dose dialog never reach Si.
                    dialogos.Responde = Function(f As Form) job(f) OrElse Si(dialogos, f)
                    Dim frm As Global.IxdeVio.frmVacunacion = AbreDesdeMenu(Of Global.IxdeVio.frmVacunacion)(main, "opcExpConsultaVacunas_Click")
                    Pulsa(frm, "btnBuscar")
                    Pulsa(frm, "btnVacunaAdicional")
                    Assert.NotEmpty(sinObservaciones)
                    Assert.Equal({"¿Está seguro de registrar la aplicación de la dosis de la vacuna seleccionada?", "La dosis fué creada satisfactoriamente en la cartilla de vacunación del niño seleccionado."}, dialogos.Textos)
                    ' Two rows means the generated dose was added to the card next to the seeded
                    ' one.
                    Assert.Equal(2, Busca(Of DataGridView)(frm, "dgvCartilla").Rows.Count)
                End Using
                Assert.Equal("REFUERZO", CStr(Sql("select Observaciones from cartillavacunacion where CURPNino = @p0 and CveDosis = '2'", curp)))
            Finally
                Sql("delete from cartillavacunacion where CURPNino = @p0", curp)
                Sql("delete from dosis where CveVacuna = '96' and CveEsquemaVacunacion = 99")
                Sql("delete from vacuna where CveVacuna = '96'")
                Borra(curp)
            End Try
        End Sub

        <Fact>
        Public Sub Cartilla_DosisAdicional_SinVacunasAdicionalesEnElCatalogo_SeNiega()
            Unidad()
            Dim curp As String = Nino(Date.Today.AddMonths(-4), "VACUNADO")
            ' The shipped additional vaccines (type 3) are set aside for the test.
            Sql("update vacuna set CveTipoVacuna = -3 where CveTipoVacuna = 3")
            Try
                Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    ' Salir is pressed if the additional-dose dialog opens anyway; the test
                    ' expects only the refusal message.
                    dialogos.Responde = Responde(Of Global.IxdeVio.frmVacunaAdicional)(curp, Sub(f) Pulsa(f, "btnSalir"))
                    Dim frm As Global.IxdeVio.frmVacunacion = AbreDesdeMenu(Of Global.IxdeVio.frmVacunacion)(main, "opcExpConsultaVacunas_Click")
                    Pulsa(frm, "btnBuscar")
                    Pulsa(frm, "btnVacunaAdicional")
                    Assert.Equal({"No hay vacunas adicionales en el catálogo."}, dialogos.Textos)
                End Using
            Finally
                Sql("update vacuna set CveTipoVacuna = 3 where CveTipoVacuna = -3")
                Borra(curp)
            End Try
        End Sub

        ''' <summary>
        ''' A first Accept with no weight evaluation must give the missing-weight message. After the
        ''' weight and height options are chosen, the dictamen is saved for the child measured three
        ''' days ago.
        ''' </summary>
        <Fact>
        Public Sub PesoYTalla_DictamenMedico_SeGuarda_YPideElPeso()
            Unidad()
            Dim curp As String = Nino(Date.Today.AddMonths(-4), "MEDIDO")
            Sql("insert into ninostallapeso (CURPNino, FechaMedicion, Peso, Talla, TipoPeso, TipoTalla) values (@p0, @p1, 8.5, 80, 4, 4)", curp, Date.Today.AddDays(-3))
            Try
                Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    dialogos.Responde = Responde(Of Global.IxdeVio.frmDictamenMed)(curp, Sub(f)
                                                                                         Pulsa(f, "btnAceptar")
                                                                                         ' These two options produce the keys checked in the
                                                                                         ' database below.
                                                                                         Busca(Of RadioButton)(f, "rbPesoIdeal0").Checked = True
                                                                                         Busca(Of RadioButton)(f, "rbTallaNormal_1").Checked = True
                                                                                         Pulsa(f, "btnAceptar")
                                                                                     End Sub)
                    Dim frm As Global.IxdeVio.frmPesoTalla = AbreDesdeMenu(Of Global.IxdeVio.frmPesoTalla)(main, "opcExpConsultaPesoYTalla_Click")
                    Pulsa(frm, "btnBuscar")
                    Assert.Equal(1, Busca(Of DataGridView)(frm, "dgvPesoTalla").Rows.Count)
                    Pulsa(frm, "btnDictamen")
                    Assert.Equal({"No ha seleccionado una evaluación para el Peso", "Se registro satisfactoriamente el Dictamen Médico."}, dialogos.Textos)
                End Using
                ' Ideal weight is key 4, height (-1) key 5.
                Assert.Equal("4 5", CStr(Sql("select CveIndPeso || ' ' || CveIndTalla from dictamenmedico where CURPNino = @p0", curp)))
            Finally
                Sql("delete from dictamenmedico where CURPNino = @p0", curp)
                Sql("delete from ninostallapeso where CURPNino = @p0", curp)
                Borra(curp)
            End Try
        End Sub

    End Class

End Namespace
