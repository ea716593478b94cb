Imports System.Windows.Forms
Imports Xunit

Namespace ControlPoblacion

    ''' <summary>
    ''' Registro de Asistencias › Registro por Bloque (frmAsistenciaBloque): the children of a room
    ''' on a day, the times left empty filled in and saved at once with who brought and took them.
    ''' </summary>
    Public Class AsistenciaTests

        ''' <summary>
        ''' Sets room Z91 and shift 01 (those that Unidad and Nino create) and the day, then presses
        ''' Consultar. The filters must be set before Consultar, because the grid lists the children
        ''' of that room on that day.
        ''' </summary>
        Private Shared Function Bloque(ByVal main As Global.IxdeVio.frmMain, ByVal dia As Date) As Global.IxdeVio.frmAsistenciaBloque
            Dim frm As Global.IxdeVio.frmAsistenciaBloque = AbreDesdeMenu(Of Global.IxdeVio.frmAsistenciaBloque)(main, "opcCtrlPobAsistenciaBloque_Click")
            Busca(Of ComboBox)(frm, "cboSala").SelectedValue = "Z91"
            Busca(Of ComboBox)(frm, "cboTurno").SelectedValue = "01"
            Busca(Of DateTimePicker)(frm, "dtFecha").Value = dia
            Pulsa(frm, "btnConsultar")
            Return frm
        End Function

        <Fact>
        Public Sub Bloque_RegistraEntradaYSalida_ConQuienRecoge()
            Unidad()
            ' DiaHabil gives the last weekday before today, so saving never raises the weekend
            ' confirmation that Bloque_EnFinDeSemana_PideConfirmacion covers.
            Dim dia As Date = DiaHabil()
            ' Enrolled a month before the day, so the child already belongs to the room on that
            ' day and appears in the grid.
            Dim curp As String = Nino(dia.AddMonths(-1), "BLOQUE")
            Dim cve As String = Autorizado(curp)
            Try
                Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmAsistenciaBloque = Bloque(main, dia)
                    Dim grid As DataGridView = Busca(Of DataGridView)(frm, "dgvAsistencia")
                    Dim fila As DataGridViewRow = grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells("colCURP").Value) = curp)
                    ' Makes this row the grid's current row before its times and the cboRecoge
                    ' selection are set.
                    grid.CurrentCell = fila.Cells("colHoraEntrada")
                    fila.Cells("colHoraEntrada").Value = "08:05"
                    fila.Cells("colHoraSalida").Value = "15:30"
                    Dim recoge As ComboBox = Busca(Of ComboBox)(frm, "cboRecoge")
                    ' The key goes both to the combo and to the row's colCveRecoge cell. The
                    ' asserts below expect it saved for the exit and for the entry alike.
                    recoge.SelectedValue = cve
                    fila.Cells("colCveRecoge").Value = cve
                    Pulsa(frm, "btnGuardar")
                    Assert.Contains("La asistencia se registró correctamente.", dialogos.Textos)
                End Using
                ' Entry and exit are the child's consecutivos 1 and 2. The typed "HH:mm" comes
                ' back as a time with seconds, e.g. "08:05" becomes "08:05:00".
                Assert.Equal("08:05:00", Sql("select Hora from asistencias where CURPNino = @p0 and Consecutivo = 1", curp))
                Assert.Equal("15:30:00", Sql("select Hora from asistencias where CURPNino = @p0 and Consecutivo = 2", curp))
                Assert.Equal(cve, Sql("select CvePersonaAutorizada from asistenciaspersonasaut where CURPNino = @p0 and Consecutivo = 2", curp))
                ' The entry takes the person the combo shows (the child's only active credential).
                Assert.Equal(cve, Sql("select CvePersonaAutorizada from asistenciaspersonasaut where CURPNino = @p0 and Consecutivo = 1", curp))
            Finally
                Borra(curp)
            End Try
        End Sub

        <Fact>
        Public Sub Bloque_HoraInvalida_NoGuarda()
            Unidad()
            Dim dia As Date = DiaHabil()
            Dim curp As String = Nino(dia.AddMonths(-1))
            Try
                Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmAsistenciaBloque = Bloque(main, dia)
                    Dim grid As DataGridView = Busca(Of DataGridView)(frm, "dgvAsistencia")
                    ' The text is not a time, so Guardar must refuse with a "no es válida" message
                    ' and write nothing.
                    grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells("colCURP").Value) = curp).Cells("colHoraEntrada").Value = "8 y media"
                    Pulsa(frm, "btnGuardar")
                    Assert.Contains(dialogos.Textos, Function(t) t.Contains("no es válida"))
                End Using
                Assert.Equal(0L, CLng(Sql("select count(*) from asistencias where CURPNino = @p0", curp)))
            Finally
                Borra(curp)
            End Try
        End Sub

        <Theory>
        <InlineData(False)>
        <InlineData(True)>
        Public Sub Bloque_EnFinDeSemana_PideConfirmacion(ByVal confirma As Boolean)
            Unidad()
            ' DayOfWeek runs from Sunday 0 to Saturday 6, so (day + 1) Mod 7 is the number of days
            ' since the last Saturday. On a Wednesday (3) it is 4, giving the previous Saturday;
            ' on a Saturday (6) it is 0, giving today.
            Dim sabado As Date = Date.Today.AddDays(-((CInt(Date.Today.DayOfWeek) + 1) Mod 7))
            Dim curp As String = Nino(sabado.AddMonths(-1))
            Try
                ' The theory answers frmMsgConfirmaAsistencia once with Cancelar and once with
                ' Aceptar.
                Using dialogos As New Avisos() With {.Confirma = confirma}, main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmAsistenciaBloque = Bloque(main, sabado)
                    Dim grid As DataGridView = Busca(Of DataGridView)(frm, "dgvAsistencia")
                    grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells("colCURP").Value) = curp).Cells("colHoraEntrada").Value = "09:00"
                    Pulsa(frm, "btnGuardar")
                    Assert.Contains("confirma", dialogos.Textos)
                End Using
                ' Accepting saves the single entry and cancelling saves nothing.
                Assert.Equal(If(confirma, 1L, 0L), CLng(Sql("select count(*) from asistencias where CURPNino = @p0", curp)))
            Finally
                Borra(curp)
            End Try
        End Sub

        <Fact>
        Public Sub Bloque_NinoConBajaAnterior_SeRechaza()
            Unidad()
            Dim dia As Date = DiaHabil()
            Dim curp As String = Nino(dia.AddMonths(-1))
            ' Withdrawn before the day, enrolled until then: the block refuses a later attendance.
            Sql("insert into bajas (Consecutivo, CURPNino, FechaBaja, CveTipoBaja, CveMotivoBaja) values (1, @p0, @p1, '01', '01')", curp, dia.AddDays(1))
            Try
                Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmAsistenciaBloque = Bloque(main, dia)
                    ' The date is moved to the day before only after the grid is loaded. The check
                    ' at Guardar then finds a withdrawal earlier than the attendance day and
                    ' refuses.
                    Sql("update bajas set FechaBaja = @p1 where CURPNino = @p0", curp, dia.AddDays(-1))
                    Dim grid As DataGridView = Busca(Of DataGridView)(frm, "dgvAsistencia")
                    grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells("colCURP").Value) = curp).Cells("colHoraEntrada").Value = "08:00"
                    Pulsa(frm, "btnGuardar")
                    Assert.Contains(dialogos.Textos, Function(t) t.Contains("tiene una baja registrada"))
                End Using
                Assert.Equal(0L, CLng(Sql("select count(*) from asistencias where CURPNino = @p0", curp)))
            Finally
                Borra(curp)
            End Try
        End Sub

    End Class

End Namespace
