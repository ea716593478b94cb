Imports System.IO
Imports System.Linq
Imports System.Windows.Forms
Imports Xunit

Namespace Personal

    ''' <summary>
    ''' Personal menu: re-hire (frmActivarPersonal), attendance by fingerprint (frmIndicadorPersonal)
    ''' and in block (frmIndicadorPersonalBloque), the CV print and the contracted-staff indicators,
    ''' each opened by frmMain's menu handler, against the SQL Server stand-in and the database.
    ''' </summary>
    Public Class PersonalTests
        Implements IDisposable

        ''' <summary>
        ''' xUnit builds a new instance for each test, so each test has its own random CURP and
        ''' Dispose deletes only that test's rows.
        ''' </summary>
        Private ReadOnly curp As String = NuevaCurp()
        ''' <summary>
        ''' A per-instance temporary folder for the printed reports. Dispose deletes it recursively.
        ''' </summary>
        Private ReadOnly salida As String = Path.Combine(Path.GetTempPath(), "vbtests_personal_" & Guid.NewGuid().ToString("N"))

        ''' <summary>A CURP of the form TextValidator checks (4 letters, a birth date, sex, 5 letters, 2 more).</summary>
        Private Shared Function NuevaCurp() As String
            ' Layout: "T", 3 random letters, "850505M", "DF", 3 letters, "0", one digit, which is
            ' 1+3+7+2+3+1+1 = 18 characters. Tests that need a second valid CURP change only the
            ' second character.
            Dim r As New Random()
            ' r.Next(26) gives 0 to 25, so each call returns a letter from A to Z.
            Dim letra As Func(Of Char) = Function() ChrW(AscW("A"c) + r.Next(26))
            Return "T" & letra() & letra() & letra() & "850505M" & "DF" & letra() & letra() & letra() & "0" & r.Next(10).ToString()
        End Function

        Public Sub New()
            ' Unidad() runs before every test, ahead of the folder and environment setup.
            Unidad()
            Directory.CreateDirectory(salida)
            ' Both output-directory variables point at salida. Each report the forms print is then
            ' read back from there as a text file, for example rptBajasPersonal.doc.txt.
            Environment.SetEnvironmentVariable("OPENOFFICE_OUTPUT_DIR", salida)
            Environment.SetEnvironmentVariable("OFFICE_OUTPUT_DIR", salida)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Dependent tables are cleared first and tbl_personal last. A delete that finds no row
            ' for curp changes nothing, so the same loop works whichever tables a test filled.
            For Each tabla As String In {"tbl_personalhuella", "tbl_personaldatoscomplementarios", "tbl_personalexperienciaprof", "tbl_personalbaja", "tbl_personalidiomas", "tbl_personaldatosacademicos", "tbl_indicadorpersonal", "tbl_personalingreso", "tbl_personalsala", "tbl_personal"}
                Sql("delete from " & tabla & " where cCurp = @p0", curp)
            Next
            ' The fingerprint attendance test writes a log row whose Descripcion is the CURP, and
            ' this delete removes it.
            Sql("delete from bitacora where Descripcion = @p0", curp)
            ' The recursive delete also removes any report files written during the test.
            Directory.Delete(salida, True)
        End Sub

        ''' <summary>A staff member of room Z91 since last year; estatus 0 is a former one.</summary>
        Private Sub Empleado(ByVal estatus As Integer)
            ' Filled so that the full name reads "EDUCADORA PRUEBA Z", the room is Z91, and the
            ' hire date is one year before today. @p0..@p2 take the values that follow, in order.
            Sql("insert into tbl_personal (cCurp, cNss, cNombre, cApellidoPaterno, cApellidoMaterno, cCalle, cNumeroExterior, cNumeroInterior, " &
                "cCodigoPostal, cColonia, cTelefono, cTelefonoCelular, cCorreoElectronico, cObservaciones, iCveEstatus, cCveNumeroSala, dFechaAlta) " &
                "values (@p0, '12345678901', 'EDUCADORA', 'PRUEBA', 'Z', 'CALLE', '1', '2', '01000', 'CENTRO', '5555', '5556', 'e@prueba.mx', 'NINGUNA', @p1, 'Z91', @p2)",
                curp, estatus, Date.Today.AddYears(-1))
            ' Only estatus 0 also gets a departure date, one month back. Any other estatus leaves
            ' dFechaBaja untouched.
            If estatus = 0 Then Sql("update tbl_personal set dFechaBaja = @p1 where cCurp = @p0", curp, Date.Today.AddMonths(-1))
        End Sub

        Private Shared Function Abre(Of T As Form)(ByVal main As Global.IxdeVio.frmMain, ByVal handler As String) As T
            ' Runs the menu handler by its name on frmMain.
            Llama(main, handler)
            ' The last MDI child of type T is taken, so an older form of the same type is not
            ' returned. Last throws if the handler opened none.
            Return main.MdiChildren.OfType(Of T)().Last()
        End Function

        Private Shared Function EsFinDeSemana() As Boolean
            ' With Or, either weekend day makes this True. The fingerprint test expects no mark on
            ' such days.
            Return Date.Today.DayOfWeek = DayOfWeek.Saturday Or Date.Today.DayOfWeek = DayOfWeek.Sunday
        End Function

        <Fact>
        Public Sub Registro_AgregaAlPersonal_YRechazaUnaCurpIncompleta()
            Using dialogos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                Dim frm As Global.IxdeVio.frmAccionesPersonal = Abre(Of Global.IxdeVio.frmAccionesPersonal)(main, "opcPersRegistro_Click")
                Pulsa(frm, "btnAgregar")
                ' Only the first 10 characters are entered, so the 18-character check refuses the
                ' save before anything is written.
                Busca(Of TextBox)(frm, "txtPCURP").Text = curp.Substring(0, 10)
                Busca(Of TextBox)(frm, "txtPNombre").Text = "ASISTENTE"
                Busca(Of TextBox)(frm, "txtPApellidoPaterno").Text = "PRUEBA"
                Pulsa(frm, "btnAceptar")
                Assert.Contains("La CURP debe tener 18 caracteres.", dialogos.Textos)

                Busca(Of TextBox)(frm, "txtPCURP").Text = curp
                Busca(Of TextBox)(frm, "txtPNSS").Text = "12345678901"
                ' The room is chosen by its key, which is later read back from cCveNumeroSala.
                Busca(Of ComboBox)(frm, "cbPSala").SelectedValue = "Z91"
                ' Datos académicos: an entry without its institution is refused, then completed.
                Dim tabs As TabControl = Busca(Of TabControl)(frm, "tcAcciones")
                ' Tab indexes used by this test: 1 is academic data, 4 is languages, and 0 is the
                ' main data, where btnAceptar saves.
                tabs.SelectedIndex = 1
                Pulsa(frm, "btnAgregarDatosAcademicos")
                Busca(Of TextBox)(frm, "txtDACarrera").Text = "PUERICULTURA"
                Pulsa(frm, "btnAceptarDatosAcademicos")
                Assert.Contains("Capture la carrera y la institución.", dialogos.Textos)
                Busca(Of TextBox)(frm, "txtDAInstitucion").Text = "ESCUELA TECNICA"
                Pulsa(frm, "btnAceptarDatosAcademicos")
                ' After the refused attempt and the completed one, the grid holds exactly one row,
                ' so the refusal added nothing.
                Assert.Equal(1, Busca(Of DataGridView)(frm, "dgvDatosAcademicos").Rows.Count)
                ' Idiomas: a percentage over 100 is refused.
                tabs.SelectedIndex = 4
                Pulsa(frm, "btnAgregarIdiomas")
                Busca(Of TextBox)(frm, "txtICentroEstudios").Text = "CENTRO DE IDIOMAS"
                ' 120 is above the 0 to 100 range, while the other three percentages are inside
                ' it, so only this field causes the refusal.
                Busca(Of TextBox)(frm, "txtIPHabla").Text = "120"
                Busca(Of TextBox)(frm, "txtIPLectura").Text = "80"
                Busca(Of TextBox)(frm, "txtIPEscritura").Text = "70"
                Busca(Of TextBox)(frm, "txtIPComprension").Text = "90"
                Pulsa(frm, "btnAceptarIdiomas")
                Assert.Contains("Los porcentajes deben ser números de 0 a 100.", dialogos.Textos)
                Busca(Of TextBox)(frm, "txtIPHabla").Text = "60"
                ' Only the spoken percentage is changed, to 60, and the entry is accepted. The
                ' value is checked later in tbl_personalidiomas.
                Pulsa(frm, "btnAceptarIdiomas")
                Assert.Equal(1, Busca(Of DataGridView)(frm, "dgvIdiomas").Rows.Count)
                tabs.SelectedIndex = 0
                Pulsa(frm, "btnAceptar")
                Assert.Contains("La información del personal se guardó correctamente.", dialogos.Textos)
                ' The label joins first name, paternal and maternal surnames with spaces. The
                ' maternal surname is empty here, which leaves the trailing space.
                Assert.Equal("ASISTENTE PRUEBA ", Busca(Of Label)(frm, "lblNombrePersonal").Text)

                ' Modificar: the name changes and the academic entry is deleted.
                Pulsa(frm, "btnModificar")
                Busca(Of TextBox)(frm, "txtPApellidoMaterno").Text = "MODIFICADA"
                tabs.SelectedIndex = 1
                ' Removes the only academic entry. The check after saving counts rows whose
                ' iEstatus is 1, with null counted as 1, so both a deleted row and a status change
                ' pass.
                Pulsa(frm, "btnEliminarDatosAcademicos")
                tabs.SelectedIndex = 0
                Pulsa(frm, "btnAceptar")
            End Using
            Assert.Equal("MODIFICADA", Sql("select cApellidoMaterno from tbl_personal where cCurp = @p0", curp))
            Assert.Equal("Z91", Sql("select cCveNumeroSala from tbl_personal where cCurp = @p0", curp))
            Assert.Equal(0L, CLng(Sql("select count(*) from tbl_personaldatosacademicos where cCurp = @p0 and coalesce(iEstatus, 1) = 1", curp)))
            Assert.Equal(60, CInt(Sql("select iPorcHablado from tbl_personalidiomas where cCurp = @p0", curp)))
        End Sub

        ''' <summary>frmAccionesPersonal as the menu opens it, with the person of curp loaded through the search.</summary>
        Private Function Registro(ByVal main As Global.IxdeVio.frmMain, ByVal dialogos As Avisos) As Global.IxdeVio.frmAccionesPersonal
            ' Opens the same form the menu opens, then loads the person through the search dialog.
            Dim frm As Global.IxdeVio.frmAccionesPersonal = Abre(Of Global.IxdeVio.frmAccionesPersonal)(main, "opcPersRegistro_Click")
            Consulta(frm, dialogos, curp)
            Return frm
        End Function

        ''' <summary>Loads the person of curpBuscada into frm through its search.</summary>
        Private Shared Sub Consulta(ByVal frm As Global.IxdeVio.frmAccionesPersonal, ByVal dialogos As Avisos, ByVal curpBuscada As String)
            ' Responde is the callback offered each modal form. It returns True once it has
            ' handled one. Here it handles only the search dialog: it writes the CURP into the
            ' calling form's txtCURP, as the dialog would, then closes the dialog.
            dialogos.Responde = Function(f)
                                    If Not TypeOf f Is Global.IxdeVio.frmBuscaPersonalCurp Then Return False
                                    Busca(Of TextBox)(frm, "txtCURP").Text = curpBuscada
                                    f.Close()
                                    Return True
                                End Function
            ' This button shows the search dialog that the callback above answers.
            Pulsa(frm, "btnBuscaFolio")
        End Sub

        <Fact>
        Public Sub Registro_Consultar_ListaElNombreCompleto()
            Empleado(1)
            Using dialogos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                Dim frm As Global.IxdeVio.frmAccionesPersonal = Abre(Of Global.IxdeVio.frmAccionesPersonal)(main, "opcPersRegistro_Click")
                Pulsa(frm, "btnConsultar")
                ' Takes the first row whose sCURP cell matches. First throws if the person is not
                ' listed.
                Dim fila As DataGridViewRow = Busca(Of DataGridView)(frm, "dgvPersonal").Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells("sCURP").Value) = curp)
                ' Column18 holds the three name parts joined with spaces.
                Assert.Equal("EDUCADORA PRUEBA Z", fila.Cells("Column18").Value)
            End Using
        End Sub

        ''' <summary>The CV grids show their designed columns, filled, and the periods as the DAO writes them.</summary>
        <Fact>
        Public Sub Registro_DatosDelCv_EnLasColumnasDisenadas()
            Empleado(1)
            Using dialogos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                Dim frm As Global.IxdeVio.frmAccionesPersonal = Registro(main, dialogos)
                Pulsa(frm, "btnModificar")
                Dim tabs As TabControl = Busca(Of TabControl)(frm, "tcAcciones")
                tabs.SelectedIndex = 1
                Pulsa(frm, "btnAgregarDatosAcademicos")
                Busca(Of TextBox)(frm, "txtDACarrera").Text = "PUERICULTURA"
                Busca(Of TextBox)(frm, "txtDAInstitucion").Text = "ESCUELA TECNICA"
                Pulsa(frm, "btnAceptarDatosAcademicos")
                tabs.SelectedIndex = 2
                Pulsa(frm, "btnAgregarDatosComplementarios")
                Busca(Of TextBox)(frm, "txtDCCurso").Text = "PRIMEROS AUXILIOS"
                Busca(Of TextBox)(frm, "txtDCLugar").Text = "CRUZ ROJA"
                Pulsa(frm, "btnAceptarDatosComplementarios")
                tabs.SelectedIndex = 3
                Pulsa(frm, "btnAgregarExperienciaProfesional")
                Busca(Of TextBox)(frm, "txtEPCompania").Text = "GUARDERIA NORTE"
                Busca(Of TextBox)(frm, "txtEPPuesto").Text = "ASISTENTE"
                Pulsa(frm, "btnAceptarExperienciaProfesional")
                ' The entries just added show their period before they are saved, too.
                Dim periodo As String = Date.Today.ToString("dd/MM/yyyy") & " - " & Date.Today.ToString("dd/MM/yyyy")
                ' Checked before saving and again after btnAceptar, so both the unsaved rows and
                ' the reloaded grid must show the period.
                Assert.Equal(periodo, Busca(Of DataGridView)(frm, "dgvDatosAcademicos").Rows(0).Cells("Column12").Value)
                Assert.Equal(periodo, Busca(Of DataGridView)(frm, "dgvDatosComplementarios").Rows(0).Cells("Column13").Value)
                Assert.Equal(periodo, Busca(Of DataGridView)(frm, "dgvExperienciaProfesional").Rows(0).Cells("Column14").Value)
                tabs.SelectedIndex = 0
                Pulsa(frm, "btnAceptar")

                Assert.Equal(periodo, Busca(Of DataGridView)(frm, "dgvDatosAcademicos").Rows(0).Cells("Column12").Value)
                Dim complementarios As DataGridView = Busca(Of DataGridView)(frm, "dgvDatosComplementarios")
                ' The column counts (10, 11, 10, 8) pin each grid's designed layout. Extra columns
                ' would change them.
                Assert.Equal(10, complementarios.Columns.Count)
                Assert.Equal(periodo, complementarios.Rows(0).Cells("Column13").Value)
                Assert.Equal("PRIMEROS AUXILIOS", complementarios.Rows(0).Cells("DataGridViewTextBoxColumn8").Value)
                Assert.Equal("CRUZ ROJA", complementarios.Rows(0).Cells("DataGridViewTextBoxColumn20").Value)
                Dim experiencia As DataGridView = Busca(Of DataGridView)(frm, "dgvExperienciaProfesional")
                Assert.Equal(11, experiencia.Columns.Count)
                Assert.Equal(periodo, experiencia.Rows(0).Cells("Column14").Value)
                Assert.Equal("GUARDERIA NORTE", experiencia.Rows(0).Cells("DataGridViewTextBoxColumn22").Value)
                Assert.Equal(10, Busca(Of DataGridView)(frm, "dgvIdiomas").Columns.Count)
                Assert.Equal(8, Busca(Of DataGridView)(frm, "dgvHuella").Columns.Count)
            End Using
        End Sub

        <Fact>
        Public Sub Registro_ListasDeManoYDedo_SinRepetir()
            Using dialogos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                Dim frm As Global.IxdeVio.frmAccionesPersonal = Abre(Of Global.IxdeVio.frmAccionesPersonal)(main, "opcPersRegistro_Click")
                ' The counts are fixed at 3 hands and 6 fingers, so a list filled more than once
                ' fails the test.
                Assert.Equal(3, Busca(Of ComboBox)(frm, "cbHMano").Items.Count)
                Assert.Equal(6, Busca(Of ComboBox)(frm, "cbHDedo").Items.Count)
            End Using
        End Sub

        ''' <summary>Agregar after a person was shown: the lists are blank, and the new one is saved with no state.</summary>
        <Fact>
        Public Sub Registro_Agregar_NoConservaLosCatalogosDelAnterior()
            Empleado(1)
            ' Gives the stored person a state, so the form loads with a selection that Agregar
            ' must then clear.
            Sql("update tbl_personal set iCveEntidadFederativa = 9 where cCurp = @p0", curp)
            ' A second CURP that differs only in its second letter: Q, or R when curp already has
            ' Q there. It always differs from curp and keeps the same format.
            Dim nueva As String = "T" & If(curp(1) = "Q"c, "R", "Q") & curp.Substring(2)
            Try
                Using dialogos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                    Dim frm As Global.IxdeVio.frmAccionesPersonal = Registro(main, dialogos)
                    ' Compared as a Short, the type the combo's SelectedValue carries for this
                    ' key.
                    Assert.Equal(CShort(9), Busca(Of ComboBox)(frm, "cbPEntidadFederativa").SelectedValue)
                    Pulsa(frm, "btnAgregar")
                    For Each lista As String In {"cbPEstadoCivil", "cbPEstadoContrato", "cbPCategoria", "cbPEntidadFederativa", "cbPMunicipio", "cbPSala", "cbPTurno"}
                        ' Putting the list's name before the index makes a failure name the combo
                        ' that kept its selection.
                        Assert.Equal(lista & " -1", lista & " " & Busca(Of ComboBox)(frm, lista).SelectedIndex)
                    Next
                    Busca(Of TextBox)(frm, "txtPCURP").Text = nueva
                    Busca(Of TextBox)(frm, "txtPNombre").Text = "NUEVA"
                    Busca(Of TextBox)(frm, "txtPApellidoPaterno").Text = "PRUEBA"
                    Pulsa(frm, "btnAceptar")
                    Assert.Contains("La información del personal se guardó correctamente.", dialogos.Textos)
                End Using
                ' No state nor municipality: PersonalDto's keys start at 0 where nothing is chosen.
                Assert.Equal("0|0", Sql("select iCveEntidadFederativa || '|' || iCveMunicipio from tbl_personal where cCurp = @p0", nueva))
            Finally
                ' The new person's rows are deleted here because Dispose cleans only curp.
                For Each tabla As String In {"tbl_personalingreso", "tbl_personalsala", "tbl_personal"}
                    Sql("delete from " & tabla & " where cCurp = @p0", nueva)
                Next
            End Try
        End Sub

        ''' <summary>A person stored with no room, opened after one in room Z91 (second in the list, after Z90): no room is shown, and Modificar keeps none.</summary>
        <Fact>
        Public Sub Registro_PersonalSinSala_NoTomaLaSalaDelAnterior()
            Empleado(1)
            Dim otra As String = "T" & If(curp(1) = "Q"c, "R", "Q") & curp.Substring(2)
            ' "on conflict do nothing" lets the room be seeded again when a previous run left Z90
            ' behind.
            Sql("insert into numerossala (CveNumeroSala, Descripcion) values ('Z90', 'SALA PRUEBA Y') on conflict do nothing")
            Sql("insert into salas (CveNumeroSala, CveNumeroUnidad, CveDelegacion, Capacidad) values ('Z90', 'Z999', '99', 10) on conflict do nothing")
            ' No cCveNumeroSala is given, so this person's room stays null.
            Sql("insert into tbl_personal (cCurp, cNombre, cApellidoPaterno, iCveEstatus, dFechaAlta) values (@p0, 'SIN', 'SALA', 1, @p1)", otra, Date.Today)
            Try
                Using dialogos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                    Dim frm As Global.IxdeVio.frmAccionesPersonal = Registro(main, dialogos)
                    ' The first person loaded shows Z91. This is the selection the second load
                    ' must not keep.
                    Assert.Equal("Z91", Busca(Of ComboBox)(frm, "cbPSala").SelectedValue)
                    Consulta(frm, dialogos, otra)
                    ' Index -1 means loading the roomless person cleared the selection instead of
                    ' leaving Z91.
                    Assert.Equal(-1, Busca(Of ComboBox)(frm, "cbPSala").SelectedIndex)
                    Pulsa(frm, "btnModificar")
                    Busca(Of TextBox)(frm, "txtPTelefono").Text = "5557"
                    Pulsa(frm, "btnAceptar")
                    Assert.Contains("La información del personal se guardó correctamente.", dialogos.Textos)
                End Using
                ' Filtering on the new phone proves the save happened. coalesce turns a null room
                ' into "".
                Assert.Equal("", Sql("select coalesce(cCveNumeroSala, '') from tbl_personal where cCurp = @p0 and cTelefono = '5557'", otra))
                ' No room-history row is created for a person saved without a room.
                Assert.Equal(0L, CLng(Sql("select count(*) from tbl_personalsala where cCurp = @p0", otra)))
            Finally
                For Each tabla As String In {"tbl_personalsala", "tbl_personal"}
                    Sql("delete from " & tabla & " where cCurp = @p0", otra)
                Next
                ' The room row is deleted before its numerossala entry.
                Sql("delete from salas where CveNumeroSala = 'Z90'")
                Sql("delete from numerossala where CveNumeroSala = 'Z90'")
            End Try
        End Sub

        <Fact>
        Public Sub BajasDePersonal_ImprimeLasDelMes()
            Empleado(0)
            ' The departure falls one month back, in the same month Empleado(0) sets. baja.Date
            ' drops the time part.
            Dim baja As Date = Date.Today.AddMonths(-1)
            Sql("insert into tbl_personalbaja (iConsecutivo, cCurp, dFechaBaja) values (1, @p0, @p1)", curp, baja.Date)
            Using dialogos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                Dim frm As Global.IxdeVio.frmReportesPersonal = Abre(Of Global.IxdeVio.frmReportesPersonal)(main, "opcPersIndicadores_Click")
                ' frmBajasPersonal opens modal: the month of the departure is consulted and printed.
                dialogos.Responde = Function(f)
                                        If Not TypeOf f Is Global.IxdeVio.frmBajasPersonal Then Return False
                                        Busca(Of DateTimePicker)(f, "dtMes").Value = baja
                                        Busca(Of DateTimePicker)(f, "dtAnio").Value = baja
                                        Pulsa(f, "btnConsultar")
                                        Pulsa(f, "btnImprime")
                                        f.Close()
                                        Return True
                                    End Function
                ' The radio selects the departures report before Aceptar opens that dialog.
                Busca(Of RadioButton)(frm, "rbReporteBajas").Checked = True
                Pulsa(frm, "btnAceptar")
            End Using
            ' The report text, written to salida under the report's name, must contain the
            ' person's CURP.
            Assert.Contains(curp, File.ReadAllText(Path.Combine(salida, "rptBajasPersonal.doc.txt")))
        End Sub

        <Fact>
        Public Sub CambioDeCurp_RechazaLaMisma_YCambiaLaCurp()
            Empleado(1)
            ' Another second letter than the random CURP's (one in 26 of them has a Q there).
            Dim nueva As String = "T" & If(curp(1) = "Q"c, "R", "Q") & curp.Substring(2)
            ' Removes any leftover row with the new CURP so the change is not blocked by an
            ' existing person.
            Sql("delete from tbl_personal where cCurp = @p0", nueva)
            Try
                Using dialogos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                    Dim frm As Global.IxdeVio.frmCambiaCurpPersonal = Abre(Of Global.IxdeVio.frmCambiaCurpPersonal)(main, "opcPersModificarCURP_Click")
                    Busca(Of TextBox)(frm, "txtCURP").Text = curp
                    Busca(Of TextBox)(frm, "txtCURPNuevo").Text = curp
                    ' The same old and new CURP are refused first. The second attempt uses a
                    ' different one.
                    Pulsa(frm, "btnModificar")
                    Assert.Contains("El CURP es el mismo a modificar, deben de ser diferentes los valores", dialogos.Textos)

                    Busca(Of TextBox)(frm, "txtCURPNuevo").Text = nueva
                    Pulsa(frm, "btnModificar")
                    Assert.Contains("Cambio realizado con éxito", dialogos.Textos)
                End Using
                ' Exactly one row under the new CURP. Finally deletes it, because Dispose knows
                ' only curp.
                Assert.Equal(1L, CLng(Sql("select count(*) from tbl_personal where cCurp = @p0", nueva)))
            Finally
                Sql("delete from tbl_personal where cCurp = @p0", nueva)
            End Try
        End Sub

        <Fact>
        Public Sub RegistroHuella_SinLicencia_ElLectorNoSeHabilita_YPideManoYDedo()
            Empleado(1)
            Using dialogos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                Dim frm As Global.IxdeVio.frmAccionesPersonal = Abre(Of Global.IxdeVio.frmAccionesPersonal)(main, "opcPersRegistro_Click")
                dialogos.Responde = Function(f)
                                        If Not TypeOf f Is Global.IxdeVio.frmBuscaPersonalCurp Then Return False
                                        Busca(Of TextBox)(frm, "txtCURP").Text = curp
                                        f.Close()
                                        Return True
                                    End Function
                Pulsa(frm, "btnBuscaFolio")
                Assert.Equal("EDUCADORA", Busca(Of TextBox)(frm, "txtPNombre").Text)

                ' Tab 5 holds the fingerprint controls. Its reader label mentions licences when
                ' the reader is not enabled.
                Busca(Of TabControl)(frm, "tcAcciones").SelectedIndex = 5
                Assert.Contains("licencias", Busca(Of Label)(frm, "txtEstadoLector").Text)
                Pulsa(frm, "btnAgregarHuella")
                ' With no hand chosen the hand prompt appears. With hand 1 and finger 2 but no
                ' image, the image prompt appears, so the checks run in that order.
                Pulsa(frm, "btnAceptarHuella")
                Assert.Contains("Seleccione una mano. Gracias!", dialogos.Textos)
                Busca(Of ComboBox)(frm, "cbHMano").SelectedIndex = 1
                Busca(Of ComboBox)(frm, "cbHDedo").SelectedIndex = 2
                Pulsa(frm, "btnAceptarHuella")
                Assert.Contains("Debera tener una imagen del dedo seleccionado. Gracias!", dialogos.Textos)
            End Using
        End Sub

        ''' <summary>
        ''' Behind the licence step, as the fingerprint tests begin (what activate creates once the
        ''' licences are obtained): Agregar, enabled with the person loaded, adds the captured print.
        ''' </summary>
        <Fact>
        Public Sub RegistroHuella_AgregaLaHuellaDelPersonal()
            Empleado(1)
            Using dialogos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                Dim frm As Global.IxdeVio.frmAccionesPersonal = Abre(Of Global.IxdeVio.frmAccionesPersonal)(main, "opcPersRegistro_Click")
                dialogos.Responde = Function(f)
                                        If Not TypeOf f Is Global.IxdeVio.frmBuscaPersonalCurp Then Return False
                                        Busca(Of TextBox)(frm, "txtCURP").Text = curp
                                        f.Close()
                                        Return True
                                    End Function
                Pulsa(frm, "btnBuscaFolio")
                Busca(Of TabControl)(frm, "tcAcciones").SelectedIndex = 5
                Assert.True(Busca(Of Button)(frm, "btnAgregarHuella").Enabled)
                Pulsa(frm, "btnAgregarHuella")
                ' The static extractor, matcher and database are set after Agregar starts the
                ' capture and before the bitmap is recognized.
                BELDETOR.Biometria.Inscripcion.Data.NFExtractor = New Neurotec.Biometrics.NFExtractor()
                BELDETOR.Biometria.Inscripcion.Data.NMatcher = New Neurotec.Biometrics.NMatcher()
                BELDETOR.Biometria.Inscripcion.Data.Database = New BELDETOR.Biometria.Inscripcion.Database()
                ' A 64×64 greyscale pattern of rings: g = 128 + 120·sin(r/4), where r is the
                ' distance from (30,12). g stays between 8 and 248, inside FromArgb's range. At
                ' (30,12), r is 0 and g is 128.
                Dim imagen As New Drawing.Bitmap(64, 64)
                For y As Integer = 0 To 63
                    For x As Integer = 0 To 63
                        Dim g As Integer = CInt(128 + 120 * Math.Sin(Math.Sqrt((x - 30) ^ 2 + (y - 12) ^ 2) / 4))
                        imagen.SetPixel(x, y, Drawing.Color.FromArgb(g, g, g))
                    Next
                Next
                ' Campo gives the non-public frmHuella field. RecognizeBitmap hands it the image
                ' in place of a reader capture.
                CType(Campo(frm, "frmHuella").GetValue(frm), BELDETOR.Biometria.Inscripcion.Huella).RecognizeBitmap(imagen)
                Busca(Of ComboBox)(frm, "cbHMano").SelectedIndex = 1
                Busca(Of ComboBox)(frm, "cbHDedo").SelectedIndex = 2
                Pulsa(frm, "btnAceptarHuella")
                Assert.Contains("La huella digital se actualizó correctamente.", dialogos.Textos)
            End Using
            ' The stored print carries the hand and finger indexes chosen, 1 and 2.
            Assert.Equal(1L, CLng(Sql("select count(*) from tbl_personalhuella where cCurp = @p0 and iMano = 1 and iDedo = 2", curp)))
        End Sub

        <Fact>
        Public Sub Registro_EliminaAlPersonal()
            Empleado(1)
            Using dialogos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                Dim frm As Global.IxdeVio.frmAccionesPersonal = Abre(Of Global.IxdeVio.frmAccionesPersonal)(main, "opcPersRegistro_Click")
                ' Handles two forms. The search dialog is answered as in Consulta. A message form
                ' whose non-public msgbox_text starts with the departure question is answered Yes.
                ' Every other form returns False.
                dialogos.Responde = Function(f)
                                        If TypeOf f Is Global.IxdeVio.frmBuscaPersonalCurp Then
                                            Busca(Of TextBox)(frm, "txtCURP").Text = curp
                                            f.Close()
                                            Return True
                                        End If
                                        ' The confirmation is answered Yes.
                                        Dim texto As Reflection.FieldInfo = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                        ' Returns False when the form has no such field or shows
                                        ' another message.
                                        If texto Is Nothing OrElse Not CStr(texto.GetValue(f)).StartsWith("¿Desea dar de baja") Then Return False
                                        f.DialogResult = DialogResult.Yes
                                        Return True
                                    End Function
                Pulsa(frm, "btnBuscaFolio")
                Pulsa(frm, "btnEliminar")
                ' Eliminar prepares the departure and Aceptar saves it. The result is status 0
                ' plus one tbl_personalbaja row.
                Pulsa(frm, "btnAceptar")
                Assert.Contains("La información del personal se guardó correctamente.", dialogos.Textos)
            End Using
            Assert.Equal(0, CInt(Sql("select iCveEstatus from tbl_personal where cCurp = @p0", curp)))
            Assert.Equal(1L, CLng(Sql("select count(*) from tbl_personalbaja where cCurp = @p0", curp)))
        End Sub

        <Fact>
        Public Sub Reingreso_ActivaAlPersonalDadoDeBaja()
            Empleado(0)
            Using dialogos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                Dim frm As Global.IxdeVio.frmActivarPersonal = Abre(Of Global.IxdeVio.frmActivarPersonal)(main, "opcPersReingreso_Click")
                ' Pressed with no CURP entered, so the refusal message must appear.
                Pulsa(frm, "btnAceptar")
                Assert.Contains("Seleccione al personal que reingresa.", dialogos.Textos)

                ' frmBuscaPersonalBajaCurp writes the CURP of the person picked.
                Busca(Of TextBox)(frm, "txtCURP").Text = curp
                Pulsa(frm, "btnAceptar")
                Assert.Contains("El personal fue reingresado.", dialogos.Textos)
            End Using
            ' Re-hiring sets status 1 and adds one entry row. With no room chosen, cCveNumeroSala
            ' stays null.
            Assert.Equal(1, CInt(Sql("select iCveEstatus from tbl_personal where cCurp = @p0", curp)))
            Assert.Equal(1L, CLng(Sql("select count(*) from tbl_personalingreso where cCurp = @p0", curp)))
            Assert.Equal(DBNull.Value, Sql("select cCveNumeroSala from tbl_personal where cCurp = @p0", curp))
        End Sub

        <Fact>
        Public Sub Reingreso_EnOtraSala_LaGuardaEnElPersonal()
            Empleado(0)
            ' Seeds room Z92 with an age range of 0 to 71 in unit M. Repeated runs do not fail.
            Sql("insert into numerossala (CveNumeroSala, Descripcion, EdadMinima, UnidadEdadMinima, EdadMaxima, UnidadEdadMaxima) " &
                "values ('Z92', 'SALA PRUEBA Z2', 0, 'M', 71, 'M') on conflict do nothing")
            Sql("insert into salas (CveNumeroSala, CveNumeroUnidad, CveDelegacion, Capacidad) values ('Z92', 'Z999', '99', 10) on conflict do nothing")
            Try
                Using dialogos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                    Dim frm As Global.IxdeVio.frmActivarPersonal = Abre(Of Global.IxdeVio.frmActivarPersonal)(main, "opcPersReingreso_Click")
                    Busca(Of TextBox)(frm, "txtCURP").Text = curp
                    ' The room chosen by key at re-hire must end up in tbl_personal.
                    Busca(Of ComboBox)(frm, "cbSala").SelectedValue = "Z92"
                    Pulsa(frm, "btnAceptar")
                    Assert.Contains("El personal fue reingresado.", dialogos.Textos)
                End Using
                Assert.Equal("Z92", Sql("select cCveNumeroSala from tbl_personal where cCurp = @p0", curp))
            Finally
                ' Room Z92 is also Cambio de Sala / Área's integration room (CveRegimen 02).
                Sql("delete from salas where CveNumeroSala = 'Z92'")
                Sql("delete from numerossala where CveNumeroSala = 'Z92'")
            End Try
        End Sub

        <Fact>
        Public Sub IndicadorHuella_SinLicencia_ElLectorNoSeHabilita_YLaHuellaIdentificadaRegistraLaMarca()
            Empleado(1)
            ' The user of the session, as log-in leaves it: frmMain hands it to the form for the log.
            BELDETOR.Framework.Util.Constants.NombreCompleto = "USUARIO " & curp
            Using dialogos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                Dim frm As Global.IxdeVio.frmIndicadorPersonal = Abre(Of Global.IxdeVio.frmIndicadorPersonal)(main, "opcPersRegistroHuella_Click")
                Assert.Equal("USUARIO " & curp, frm.snombrePersona)
                Assert.Contains("licencias", Busca(Of Label)(frm, "lblEstadoLector").Text)

                ' Behind the licence step: HuellaPersonal's status for a print identified as this person.
                Busca(Of TextBox)(frm, "txtResultadoHuella").Text = "0@Identificado@80@" & curp & "@0@0"
                ' On weekends no mark is recorded, so the name and message are checked only on
                ' weekdays. Both counts below expect 0 then.
                If Not EsFinDeSemana() Then
                    Assert.Equal("EDUCADORA PRUEBA Z", Busca(Of Label)(frm, "lblNombre").Text)
                    Assert.Equal("Entrada registrada.", Busca(Of Label)(frm, "lblMensaje").Text)
                End If
            End Using
            ' not bEsManual picks marks from a fingerprint, unlike the block marks saved with
            ' bEsManual.
            Assert.Equal(If(EsFinDeSemana(), 0L, 1L), CLng(Sql("select count(*) from tbl_indicadorpersonal where cCurp = @p0 and not bEsManual", curp)))
            Assert.Equal(If(EsFinDeSemana(), 0L, 1L), CLng(Sql("select count(*) from bitacora where NombreUsuario = @p0 and Descripcion = @p1", "USUARIO " & curp, curp)))
        End Sub

        <Fact>
        Public Sub IndicadorHuella_PersonalDadoDeBaja_NoRegistra()
            Empleado(0)
            Using dialogos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                Dim frm As Global.IxdeVio.frmIndicadorPersonal = Abre(Of Global.IxdeVio.frmIndicadorPersonal)(main, "opcPersRegistroHuella_Click")
                ' The same identified result for a departed person brings the message and writes
                ' no attendance row.
                Busca(Of TextBox)(frm, "txtResultadoHuella").Text = "0@Identificado@80@" & curp & "@0@0"
                Assert.Contains("El personal esta dado de baja", dialogos.Textos)
            End Using
            Assert.Equal(0L, CLng(Sql("select count(*) from tbl_indicadorpersonal where cCurp = @p0", curp)))
        End Sub

        ''' <summary>
        ''' Opens block attendance for DiaHabil's date and room Z91, consults, writes hora into this
        ''' person's entry cell, and saves. It returns the grid.
        ''' </summary>
        Private Function Bloque(ByVal main As Global.IxdeVio.frmMain, ByVal hora As String) As DataGridView
            Dim frm As Global.IxdeVio.frmIndicadorPersonalBloque = Abre(Of Global.IxdeVio.frmIndicadorPersonalBloque)(main, "opcPersRegistroBloque_Click")
            Busca(Of DateTimePicker)(frm, "dtFecha").Value = DiaHabil()
            Busca(Of ComboBox)(frm, "cbSala").SelectedValue = "Z91"
            Pulsa(frm, "btnConsultar")
            Dim grid As DataGridView = Busca(Of DataGridView)(frm, "dgvIndicadores")
            ' The cell is set directly. First throws if the person is not in the consulted room.
            grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells("colCURP").Value) = curp).Cells("colHoraEntrada").Value = hora
            Pulsa(frm, "btnGuardar")
            Return grid
        End Function

        <Fact>
        Public Sub IndicadorBloque_RegistraLaEntradaDelDia()
            Empleado(1)
            Using dialogos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                Bloque(main, "08:10")
                Assert.Contains("Los indicadores se registraron correctamente.", dialogos.Textos)
            End Using
            ' "08:10" is stored as "08:10:00", flagged manual, on the DiaHabil date.
            Assert.Equal("08:10:00", Sql("select cHora from tbl_indicadorpersonal where cCurp = @p0 and dFecha = @p1 and bEsManual", curp, DiaHabil()))
        End Sub

        ''' <summary>The month's attendance list (Calc): the day marked in block reads "I" and counts.</summary>
        <Fact>
        Public Sub ListaDeAsistencia_MuestraLasMarcasDelMes()
            Empleado(1)
            Using dialogos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                Bloque(main, "08:10")
                Dim frm As Global.IxdeVio.frmReportesPersonal = Abre(Of Global.IxdeVio.frmReportesPersonal)(main, "opcPersIndicadores_Click")
                Busca(Of RadioButton)(frm, "rbReporteIndAsistencia").Checked = True
                Busca(Of ComboBox)(frm, "cbSala").SelectedValue = "Z91"
                Busca(Of DateTimePicker)(frm, "dtPeriodo").Value = DiaHabil()
                Pulsa(frm, "btnAceptar")
            End Using
            ' Each line of the sheet's text is a cell reference, a tab, then the value.
            Dim lineas As String() = File.ReadAllLines(Path.Combine(salida, "rptListaIndicadorPersonal.xls.txt"))
            ' The row holding the full name gives the row number. Dropping the one-letter column
            ' from a reference such as "B12" leaves "12".
            Dim fila As String = lineas.First(Function(l) l.EndsWith(vbTab & "EDUCADORA PRUEBA Z")).Split(CChar(vbTab))(0).Substring(1)
            ' Day d is in column 8 + d (zero-based 7 + d): day 1 in I, day 19 in AA.
            Dim columna As Integer = 7 + DiaHabil().Day
            ' Below 26 it is a single letter; from 26 it is "A" plus a letter. Day 31 gives 38,
            ' which is "AM".
            Dim letras As String = If(columna >= 26, "A" & ChrW(AscW("A"c) + columna - 26), ChrW(AscW("A"c) + columna).ToString())
            Assert.Contains(letras & fila & vbTab & "I", lineas)
            ' Column AN of the same row holds the count, 1 for the single marked day.
            Assert.Contains("AN" & fila & vbTab & "1", lineas)
        End Sub

        <Fact>
        Public Sub IndicadorBloque_HoraInvalida_NoGuarda()
            Empleado(1)
            Using dialogos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                ' Text that is not a time brings a message containing "no es válida" and saves no
                ' row.
                Bloque(main, "8 y cuarto")
                Assert.Contains(dialogos.Textos, Function(t) t.Contains("no es válida"))
            End Using
            Assert.Equal(0L, CLng(Sql("select count(*) from tbl_indicadorpersonal where cCurp = @p0", curp)))
        End Sub

        <Fact>
        Public Sub ImpresionCv_ImprimeLosDatosDelPersonal()
            Empleado(1)
            Using dialogos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                Dim frm As Global.IxdeVio.frmImpresionCv = Abre(Of Global.IxdeVio.frmImpresionCv)(main, "opcPersImpresionCV_Click")
                ' The search dialog: the person picked is written into the form's txtCURP.
                dialogos.Responde = Function(f)
                                        If Not TypeOf f Is Global.IxdeVio.frmBuscaPersonalCurp Then Return False
                                        Busca(Of TextBox)(frm, "txtCURP").Text = curp
                                        f.Close()
                                        Return True
                                    End Function
                Pulsa(frm, "btnBuscaFolio")
                ' Printing must be enabled once the person is loaded through the search.
                Assert.True(Busca(Of Button)(frm, "btnImprimir").Enabled)
                Pulsa(frm, "btnImprimir")
            End Using
            ' The CV text must hold the heading with the full name and also the CURP.
            Dim texto As String = File.ReadAllText(Path.Combine(salida, "rptCurriculumVitae.doc.txt"))
            Assert.Contains("CURRICULUM VITAE DE EDUCADORA PRUEBA Z", texto)
            Assert.Contains(curp, texto)
        End Sub

        <Fact>
        Public Sub IndicadoresContratados_ImprimeElTurno()
            ' No staff row is seeded. The contracted-staff report for shift "01" must contain
            ' "MATUTINO".
            Using dialogos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                Dim frm As Global.IxdeVio.frmReportesPersonal = Abre(Of Global.IxdeVio.frmReportesPersonal)(main, "opcPersIndicadores_Click")
                Busca(Of RadioButton)(frm, "rbIndicadoresPC").Checked = True
                Busca(Of ComboBox)(frm, "cbTurno").SelectedValue = "01"
                Pulsa(frm, "btnAceptar")
            End Using
            Dim texto As String = File.ReadAllText(Path.Combine(salida, "rptMensualIndPersonalContratado.doc.txt"))
            Assert.Contains("MATUTINO", texto)
        End Sub

    End Class

End Namespace
