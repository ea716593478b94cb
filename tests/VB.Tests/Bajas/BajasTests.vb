Imports System.Diagnostics
Imports System.Reflection
Imports System.Windows.Forms
Imports BELDETOR.Framework.Util
Imports Xunit

Namespace Bajas

    ''' <summary>
    ''' Bajas › Registro (frmBajaRegistro): a child's withdrawal, the director's survey it schedules
    ''' (reason 07, change of unit) with its mail record and its sync to central (the central
    ''' services stand-in), its modification, and the rules they rest on.
    ''' </summary>
    Public Class BajasTests

        ''' <summary>The child's request (status 3, enrolled), which the survey is scheduled for.</summary>
        Private Shared Function Solicitud(ByVal curp As String) As Integer
            ' Takes the next folio for year 1997 as the highest folio there plus one; coalesce
            ' turns the max of an empty year into 0, so the first request gets folio 1, and with
            ' folios 1 and 2 present the new one is 3.
            Dim folio As Integer = CInt(Sql("select coalesce(max(Folio), 0) + 1 from solicitudes where Anio = 1997"))
            ' The request is tied to the child only through CURPNino, which is how BorraSolicitud
            ' finds it again for cleanup.
            Sql("insert into solicitudes (Anio, Folio, CURPNino, CveEstatus, FechaEmision) values (1997, @p0, @p1, 3, now())", folio, curp)
            Return folio
        End Function

        ''' <summary>
        ''' Deletes from the child's requests downward.
        ''' </summary>
        Private Shared Sub BorraSolicitud(ByVal curp As String)
            ' Answers go first because they point at schedule rows through IdProgramacion, and
            ' this join needs the schedule rows and the requests still in place.
            Sql("delete from tbl_encbajarespuesta where IdProgramacion in (select p.Id from tbl_encbajaprogramacion p join solicitudes s on s.Anio = p.Anio and s.Folio = p.Folio where s.CURPNino = @p0)", curp)
            ' Schedule rows are matched by the (Anio, Folio) pair of the child's requests, so the
            ' requests themselves must be deleted last.
            Sql("delete from tbl_encbajaprogramacion where (Anio, Folio) in (select Anio, Folio from solicitudes where CURPNino = @p0)", curp)
            Sql("delete from solicitudes where CURPNino = @p0", curp)
        End Sub

        ''' <summary>
        ''' frmBajaRegistro from the menu, the child found with Buscar (frmBuscaNinoCurp, answered once
        ''' after the tick: the CURP typed, the row accepted) and Baja pressed.
        ''' </summary>
        Private Shared Function Registro(ByVal main As Global.IxdeVio.frmMain, ByVal dialogos As Avisos, ByVal curp As String) As Global.IxdeVio.frmBajaRegistro
            ' Opens the form by running the main menu's click handler, not by creating it
            ' directly.
            Dim frm As Global.IxdeVio.frmBajaRegistro = AbreDesdeMenu(Of Global.IxdeVio.frmBajaRegistro)(main, "opcBajasRegistro_Click")
            ' The flag is captured by the lambda, so the CURP is typed and accepted only the first
            ' time the search dialog is offered; later calls for it just return True.
            Dim enviado As Boolean = False
            ' The responder is asked about each form shown while Buscar runs; returning False for
            ' any other type declines that form.
            dialogos.Responde = Function(f As Form)
                                    If Not TypeOf f Is Global.IxdeVio.frmBuscaNinoCurp Then Return False
                                    If enviado Then Return True
                                    enviado = True
                                    ' BeginInvoke posts the typing and the click to the message
                                    ' loop, so they run once the search dialog is shown modally,
                                    ' and btnAceptar closes a dialog that is really open.
                                    f.BeginInvoke(New MethodInvoker(Sub()
                                                                        Busca(Of TextBox)(f, "txtCurp").Text = curp
                                                                        Pulsa(f, "btnAceptar")
                                                                    End Sub))
                                    Return True
                                End Function
            ' Buscar returns only after the search dialog has closed, so the child is loaded
            ' before the responder is cleared.
            Pulsa(frm, "btnBuscar")
            ' Clearing the responder keeps it from acting on forms opened by Baja or by the
            ' caller's later steps.
            dialogos.Responde = Nothing
            Pulsa(frm, "btnBaja")
            Return frm
        End Function

        ''' <summary>
        ''' The unit central knows (its seed, 09/0001) as the unit row and as log-in leaves it in
        ''' Constants; the shared sync proxy is made again so that its header carries it.
        ''' </summary>
        Private Shared Function UnidadCentral() As String()
            ' Saves the four log-in values in a fixed order (delegación, unidad, localidad,
            ' esquema); the Finally blocks restore them by indexes 0 to 3 in that same order.
            Dim anteriores As String() = {Constants.gsCveDelegacion, Constants.gsCveNumeroUnidad, Constants.gsCveLocalidad, Constants.gsCveEsquema}
            Constants.gsCveDelegacion = "09" : Constants.gsCveNumeroUnidad = "0001" : Constants.gsCveLocalidad = "01" : Constants.gsCveEsquema = "G"
            ' Emptying the table first leaves exactly one unit row, the one that matches the
            ' Constants just set.
            Sql("delete from unidad")
            Sql("insert into unidad (CveNumeroUnidad, CveDelegacion, CveEsquema, CveLocalidad, Nombre, Capacidad, CveSubdelegacion) values ('0001', '09', 'G', '01', 'GUARDERIA ORDINARIA 0001', 240, '01')")
            ' Must follow the change to Constants, because the proxy is rebuilt from them.
            NuevoProxy()
            Return anteriores
        End Function

        Private Shared Sub NuevoProxy()
            ' Sets the private shared field _EnvioInformacion to Nothing through reflection and
            ' drops the cached proxy, so the next use builds one from the current Constants.
            GetType(Global.IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion).GetField("_EnvioInformacion", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, Nothing)
        End Sub

        <Fact>
        Public Sub Registro_BajaPorCambioDeUnidad_ProgramaLaEncuestaYLaEnviaACentral()
            ' Swaps in the unit central knows and starts central before the child exists; the
            ' Finally undoes each step.
            Unidad()
            Dim anteriores As String() = UnidadCentral()
            ' The returned Process may be Nothing, which the Finally checks before killing it.
            Dim proceso As Process = AyudaDBConfig.ArrancaCentral()
            Dim dia As Date = DiaHabil()
            ' The child's enrolment date is two months before the withdrawal day, so the check
            ' that refuses a withdrawal dated on or before enrolment passes.
            Dim curp As String = Nino(dia.AddMonths(-2), "BAJA")
            Dim folio As Integer = Solicitud(curp)
            Try
                Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmBajaRegistro = Registro(main, dialogos, curp)
                    ' The name shown proves Buscar loaded this child.
                    Assert.Equal("BAJA PRUEBA Z", Busca(Of TextBox)(frm, "txtNombreNino").Text)
                    Busca(Of DateTimePicker)(frm, "dtBaja").Value = dia
                    Busca(Of ComboBox)(frm, "cbMotivoBaja").SelectedValue = "07"
                    Pulsa(frm, "btnAceptar")
                    ' No message at all means validation passed and the sync raised no error.
                    Assert.Empty(dialogos.Textos)
                End Using
                Assert.Equal("07", Sql("select CveMotivoBaja from bajas where CURPNino = @p0", curp))
                ' Registering the withdrawal moves the child from status 3 to status 4.
                Assert.Equal(4, CInt(Sql("select CveEstatus from ninos where CURPNino = @p0", curp)))
                ' The survey is scheduled for the child's request and sent up (no longer pending).
                Assert.False(CBool(Sql("select bEnviar from tbl_encbajaprogramacion where Anio = 1997 and Folio = @p0", folio)))
            Finally
                ' Restores Constants by the indexes they were saved under in UnidadCentral.
                Constants.gsCveDelegacion = anteriores(0) : Constants.gsCveNumeroUnidad = anteriores(1) : Constants.gsCveLocalidad = anteriores(2) : Constants.gsCveEsquema = anteriores(3)
                Sql("delete from unidad")
                ' Rebuilds the proxy after the restore, so later tests do not reuse one whose
                ' header carries unit 0001.
                NuevoProxy()
                ' The request and its survey rows go before the child.
                BorraSolicitud(curp)
                Borra(curp)
                ' In this single-line If, both Kill and WaitForExit run only when a process
                ' exists; waiting makes sure it has ended before the next test starts.
                If proceso IsNot Nothing Then proceso.Kill() : proceso.WaitForExit()
            End Try
        End Sub

        ''' <summary>
        ''' The "" case leaves the reason unchosen; the "07" case chooses a reason, but the
        ''' withdrawal day equals the enrolment day, since the child is enrolled on dia.
        ''' </summary>
        <Theory>
        <InlineData("")>
        <InlineData("07")>
        Public Sub Registro_SinMotivoOConFechaDeInscripcion_NoSeRegistra(ByVal motivo As String)
            Unidad()
            Dim dia As Date = DiaHabil()
            Dim curp As String = Nino(dia)
            Try
                Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmBajaRegistro = Registro(main, dialogos, curp)
                    Busca(Of DateTimePicker)(frm, "dtBaja").Value = dia
                    ' With "" the combo is left untouched, so no reason is selected.
                    If motivo <> "" Then Busca(Of ComboBox)(frm, "cbMotivoBaja").SelectedValue = motivo
                    Pulsa(frm, "btnAceptar")
                    ' Each case expects its own refusal message.
                    Assert.Contains(If(motivo = "", "Falta elegir el Motivo de Baja",
                                       "No se puede dar de baja al menor, ya que su fecha de inscripción es igual o posterior a la fecha de baja"), dialogos.Textos)
                End Using
                ' count(*) is compared as a Long; zero rows shows the refusal stopped the insert.
                Assert.Equal(0L, CLng(Sql("select count(*) from bajas where CURPNino = @p0", curp)))
            Finally
                Borra(curp)
            End Try
        End Sub

        ''' <summary>A withdrawal dated a working day before the child's enrolment is refused too.</summary>
        <Fact>
        Public Sub Registro_AntesDeLaInscripcion_NoSeRegistra()
            Unidad()
            Dim dia As Date = DiaHabil()
            ' Steps back to the previous working day: a Monday gives Sunday, then Saturday, and
            ' the loop settles on Friday.
            Dim antes As Date = dia.AddDays(-1)
            Do While antes.DayOfWeek = DayOfWeek.Saturday Or antes.DayOfWeek = DayOfWeek.Sunday
                antes = antes.AddDays(-1)
            Loop
            Dim curp As String = Nino(dia)
            Try
                Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmBajaRegistro = Registro(main, dialogos, curp)
                    Busca(Of DateTimePicker)(frm, "dtBaja").Value = antes
                    ' Reason 04 is valid, so the refusal can only come from the date.
                    Busca(Of ComboBox)(frm, "cbMotivoBaja").SelectedValue = "04"
                    Pulsa(frm, "btnAceptar")
                    Assert.Contains("No se puede dar de baja al menor, ya que su fecha de inscripción es igual o posterior a la fecha de baja", dialogos.Textos)
                End Using
                Assert.Equal(0L, CLng(Sql("select count(*) from bajas where CURPNino = @p0", curp)))
            Finally
                Borra(curp)
            End Try
        End Sub

        ''' <summary>
        ''' Age limit (reason 01) on a day after the 12th, with the date format the log-in loads from
        ''' the server's language (frmMain.CargaVariables): the age check gets the date as text and reads
        ''' it in that order, and the withdrawal keeps the day; the child stays in that month's room and
        ''' leaves the later months' rooms.
        ''' </summary>
        <Fact>
        Public Sub Registro_PorLimiteDeEdadUnDiaDespuesDel12_GuardaEseDia()
            Unidad()
            Dim anteriores As String() = UnidadCentral()
            ' Takes the 15th of this month, or of last month if the 15th is still ahead; for
            ' example, on the 10th it uses last month's 15th.
            Dim dia As Date = New Date(Date.Today.Year, Date.Today.Month, 15)
            If dia > Date.Today Then dia = dia.AddMonths(-1)
            ' Stepping back from a weekend 15th lands on the 14th (Saturday) or the 13th (Sunday),
            ' so the day stays after the 12th.
            Do While dia.DayOfWeek = DayOfWeek.Saturday Or dia.DayOfWeek = DayOfWeek.Sunday
                dia = dia.AddDays(-1)
            Loop
            Dim curp As String = Nino(dia.AddMonths(-2), "LIMITE")
            ' Sets the birth date seven years before the withdrawal day, which is the age the
            ' reason-01 check works on.
            Sql("update ninos set FechaNacimiento = @p1 where CURPNino = @p0", curp, dia.AddYears(-7))
            For Each mes As Date In {dia, dia.AddMonths(1)}
                ' Adds room rows keyed by "yyyyMM" text for the withdrawal month and the month
                ' after it.
                Sql("insert into salasnino (CURPNino, MesIngreso, CveTurno, CveNumeroSala, CveNumeroUnidad, CveDelegacion) values (@p0, @p1, '01', 'Z91', 'Z999', '99')", curp, mes.ToString("yyyyMM"))
            Next
            Try
                Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    ' Runs the private CargaVariables, as log-in does, so the date format comes
                    ' from the server's language before the form reads dates.
                    main.GetType().GetMethod("CargaVariables", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main, Nothing)
                    Dim frm As Global.IxdeVio.frmBajaRegistro = Registro(main, dialogos, curp)
                    Busca(Of DateTimePicker)(frm, "dtBaja").Value = dia
                    Busca(Of ComboBox)(frm, "cbMotivoBaja").SelectedValue = "01"
                    Pulsa(frm, "btnAceptar")
                    Assert.Empty(dialogos.Textos)
                End Using
                ' .Date drops the time part; a swapped day and month would change the stored day.
                Assert.Equal(dia, CDate(Sql("select FechaBaja from bajas where CURPNino = @p0 and CveMotivoBaja = '01'", curp)).Date)
                ' The enrolment month's row (not inserted here) and the withdrawal month's row
                ' remain, while the later month's row is gone; string_agg orders them by
                ' MesIngreso, so the text is fixed.
                Assert.Equal(dia.AddMonths(-2).ToString("yyyyMM") & "," & dia.ToString("yyyyMM"),
                             Sql("select string_agg(MesIngreso, ',' order by MesIngreso) from salasnino where CURPNino = @p0", curp))
            Finally
                Constants.gsCveDelegacion = anteriores(0) : Constants.gsCveNumeroUnidad = anteriores(1) : Constants.gsCveLocalidad = anteriores(2) : Constants.gsCveEsquema = anteriores(3)
                Sql("delete from unidad")
                Borra(curp)
            End Try
        End Sub

        ''' <summary>A withdrawal already held for the child (reason 07) on the day given.</summary>
        Private Shared Sub BajaRegistrada(ByVal curp As String, ByVal dia As Date)
            ' Consecutivo 1 makes this the child's first withdrawal on record.
            Sql("insert into bajas (Consecutivo, CURPNino, FechaBaja, CveTipoBaja, CveMotivoBaja) values (1, @p0, @p1, '01', '07')", curp, dia)
        End Sub

        <Fact>
        Public Sub Modificar_CambiaLaFechaDeUnaBajaProgramada()
            Unidad()
            ' Two weeks ahead, moved forward past a weekend to the next Monday.
            Dim dia As Date = Date.Today.AddDays(14)
            Do While dia.DayOfWeek = DayOfWeek.Saturday Or dia.DayOfWeek = DayOfWeek.Sunday
                dia = dia.AddDays(1)
            Loop
            Dim curp As String = Nino(Date.Today.AddMonths(-2), "MODIFICA")
            ' The existing withdrawal is 30 days ahead, still in the future, so it counts as
            ' scheduled and may be changed.
            BajaRegistrada(curp, Date.Today.AddDays(30))
            Try
                Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmBajaRegistro = Registro(main, dialogos, curp)
                    Pulsa(frm, "btnModificar")
                    ' Modificar unlocks the group of withdrawal fields.
                    Assert.True(Busca(Of GroupBox)(frm, "gbRegistroBajas").Enabled)
                    Busca(Of DateTimePicker)(frm, "dtBaja").Value = dia
                    Busca(Of ComboBox)(frm, "cbMotivoBaja").SelectedValue = "04"
                    Pulsa(frm, "btnAceptar")
                    Assert.Empty(dialogos.Textos)
                End Using
                Assert.Equal(dia, CDate(Sql("select FechaBaja from bajas where CURPNino = @p0", curp)).Date)
                Assert.Equal("04", Sql("select CveMotivoBaja from bajas where CURPNino = @p0", curp))
                ' A definitive withdrawal gets no return date, so the month's reports count the child as withdrawn.
                Assert.IsType(Of DBNull)(Sql("select FechaReingreso from bajas where CURPNino = @p0", curp))
            Finally
                Borra(curp)
            End Try
        End Sub

        ''' <summary>
        ''' With two withdrawals listed (newest first), choosing the second row loads it, and Modificar
        ''' changes that withdrawal, not the one listed first.
        ''' </summary>
        <Fact>
        Public Sub Modificar_OtraFilaDelHistorial_CambiaEsaBaja()
            Unidad()
            Dim dia As Date = Date.Today.AddDays(14)
            Do While dia.DayOfWeek = DayOfWeek.Saturday Or dia.DayOfWeek = DayOfWeek.Sunday
                dia = dia.AddDays(1)
            Loop
            Dim curp As String = Nino(Date.Today.AddMonths(-2), "HISTORIAL")
            ' Consecutivo 1 is 30 days ahead and Consecutivo 2 is 60 days ahead; listed newest
            ' first, row 1 is Consecutivo 1.
            Sql("insert into bajas (Consecutivo, CURPNino, FechaBaja, CveTipoBaja, CveMotivoBaja) values (1, @p0, @p1, '01', '04'), (2, @p0, @p2, '01', '04')",
                curp, Date.Today.AddDays(30), Date.Today.AddDays(60))
            Try
                Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmBajaRegistro = Registro(main, dialogos, curp)
                    Dim grid As DataGridView = Busca(Of DataGridView)(frm, "dgBajas")
                    ' Setting CurrentCell needs a visible cell, so the first visible cell of row 1
                    ' is used to select that row whatever the column layout.
                    grid.CurrentCell = grid.Rows(1).Cells.Cast(Of DataGridViewCell)().First(Function(c) c.Visible)
                    Pulsa(frm, "btnModificar")
                    Busca(Of DateTimePicker)(frm, "dtBaja").Value = dia
                    Busca(Of ComboBox)(frm, "cbMotivoBaja").SelectedValue = "04"
                    Pulsa(frm, "btnAceptar")
                    Assert.Empty(dialogos.Textos)
                End Using
                ' Only Consecutivo 1 took the new date; Consecutivo 2 keeps its 60-day date.
                Assert.Equal(dia, CDate(Sql("select FechaBaja from bajas where CURPNino = @p0 and Consecutivo = 1", curp)).Date)
                Assert.Equal(Date.Today.AddDays(60), CDate(Sql("select FechaBaja from bajas where CURPNino = @p0 and Consecutivo = 2", curp)).Date)
            Finally
                Borra(curp)
            End Try
        End Sub

        ''' <summary>
        ''' A withdrawal already applied (the child in status 4, as the withdrawal of a past day leaves
        ''' it) is found by Buscar, and its modification is refused.
        ''' </summary>
        <Fact>
        Public Sub Modificar_BajaPorCambioDeUnidadYaAplicada_SeEncuentraYNoSeModifica()
            Unidad()
            Dim dia As Date = DiaHabil()
            Dim curp As String = Nino(dia.AddMonths(-2), "APLICADA")
            ' A withdrawal dated today's working day, with the child already in status 4, is
            ' treated as applied.
            BajaRegistrada(curp, dia)
            Sql("update ninos set CveEstatus = 4 where CURPNino = @p0", curp)
            Try
                Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmBajaRegistro = Registro(main, dialogos, curp)
                    Assert.Equal("APLICADA PRUEBA Z", Busca(Of TextBox)(frm, "txtNombreNino").Text)
                    Pulsa(frm, "btnModificar")
                    ' A new date and reason are tried; the refusal must leave both unchanged.
                    Busca(Of DateTimePicker)(frm, "dtBaja").Value = dia.AddDays(-1)
                    Busca(Of ComboBox)(frm, "cbMotivoBaja").SelectedValue = "07"
                    Pulsa(frm, "btnAceptar")
                    Assert.Contains("No es posible modificar una baja VOLUNTARIA o por POR FALTAS CONSECUTIVAS que ya fue aplicada.", dialogos.Textos)
                End Using
                ' The stored date is still the original day.
                Assert.Equal(dia, CDate(Sql("select FechaBaja from bajas where CURPNino = @p0", curp)).Date)
            Finally
                Borra(curp)
            End Try
        End Sub

    End Class

End Namespace
