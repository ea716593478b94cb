Imports System.IO
Imports System.Windows.Forms
Imports Xunit

Namespace Reportes

    ''' <summary>
    ''' frmReportes, opened from Expediente › Reportes and Control de Población › Reportes: each
    ''' report its radio buttons offer, printed on the OpenOffice stand-in (the path the program takes
    ''' when OpenOffice is there) and on the Office stand-in (the other path), against the SQL Server
    ''' stand-in and the database.
    ''' </summary>
    Public Class ReportesTests
        Implements IDisposable

        Private Const NSS As String = "99887766553"
        Private Const CURP As String = "PRUR200101HDFRRL07"
        ''' <summary>Two more children and their tutors (a DRARONO father the second).</summary>
        Private Const CURP2 As String = "PRRE200101HDFRRL01"
        Private Const CURP3 As String = "PRRE200101MDFRRL02"
        Private Const NSS2 As String = "99887766561"
        Private Const NSS3 As String = "99887766562"
        Private ReadOnly carpeta As String = Path.Combine(Path.GetTempPath(), "vbtests_reportes_" & Guid.NewGuid().ToString("N"))

        Public Sub New()
            ConexionBd()
            Directory.CreateDirectory(carpeta)
            Environment.SetEnvironmentVariable("OPENOFFICE_OUTPUT_DIR", carpeta)
            Environment.SetEnvironmentVariable("OFFICE_OUTPUT_DIR", carpeta)
            Borra()
            ' A tutor with no insurance of its own (tipo de tutor 2) and an enrolled child.
            Ejecuta("insert into asegurados (NSS, Nombre, ApellidoPaterno, ApellidoMaterno, CURP, Adscripcion, iIdCatTipoTutor, Genero) values (@nss, 'EVA', 'PRUEBA', 'REPORTE', 'PURE900101MDFRLV02', 'OFICINA', 2, 'M')",
                    "insert into ninos (CURPNino, Nombre, ApellidoPaterno, ApellidoMaterno, FechaNacimiento, NSS, CveEstatus) values (@curp, 'JUAN', 'PRUEBA', 'REPORTE', '2020-01-01', @nss, 3)")
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If unidad IsNot Nothing Then
                Ejecuta(limpiaSala)
                BELDETOR.Framework.Util.Constants.gsCveNumeroUnidad = unidad
                BELDETOR.Framework.Util.Constants.gsCveDelegacion = delegacion
            End If
            Borra()
            Directory.Delete(carpeta, True)
        End Sub

        Private Shared Sub Borra()
            Ejecuta("delete from ninos where CURPNino in (@curp, @curp2, @curp3)", "delete from asegurados where NSS in (@nss, @nss2, @nss3)")
        End Sub

        Private Shared Sub Ejecuta(ParamArray sqls As String())
            AyudaMain.Ejecuta(sqls, "@nss", NSS, "@curp", CURP, "@nss2", NSS2, "@curp2", CURP2, "@nss3", NSS3, "@curp3", CURP3)
        End Sub

        Private Function Salida(ByVal plantilla As String) As String
            Return File.ReadAllText(Path.Combine(carpeta, plantilla & ".txt"))
        End Function

        ''' <summary>frmReportes as the menu item opens it.</summary>
        Private Shared Function AbreReportes(ByVal frm As Global.IxdeVio.frmMain) As Form
            Llama(frm, "opcExpReportes_Click")
            Return frm.MdiChildren.Single(Function(f) TypeOf f Is Global.IxdeVio.frmReportes)
        End Function

        <Fact>
        Public Sub SinTipoDeReporte_LoPide()
            Using dialogos As New Dialogos(), frm As Global.IxdeVio.frmMain = MainIniciado()
                Dim reportes As Form = AbreReportes(frm)
                Busca(Of Button)(reportes, "btnImprimir").PerformClick()
                Assert.Contains("Falta seleccionar tipo de reporte", dialogos.Textos)
            End Using
        End Sub

        ''' <summary>The enrolled children of two more tutors: a mother and a DRARONO father.</summary>
        Private Shared Sub OtrosNinos()
            Ejecuta("insert into asegurados (NSS, Nombre, ApellidoPaterno, ApellidoMaterno, Genero, iIdCatTipoTutor) values (@nss2, 'ANA', 'PRUEBA', 'DOS', 'M', 1), (@nss3, 'LUIS', 'PRUEBA', 'TRES', 'H', 3)",
                    "insert into ninos (CURPNino, Nombre, ApellidoPaterno, ApellidoMaterno, FechaNacimiento, FechaInscripcion, NSS, Genero, CveEstatus) values " &
                    "(@curp2, 'PEDRO', 'PRUEBA', 'DOS', '2020-01-01', '2025-01-01', @nss2, 'H', 3), (@curp3, 'ROSA', 'PRUEBA', 'TRES', '2020-01-01', '2025-01-01', @nss3, 'M', 3)")
        End Sub

        <Fact>
        Public Sub MadresDRARONO_EnOpenOfficeYEnWord()
            OtrosNinos()
            Using dialogos As New Dialogos(), frm As Global.IxdeVio.frmMain = MainIniciado()
                Dim reportes As Form = AbreReportes(frm)
                Busca(Of RadioButton)(reportes, "rbMadresDRARONO").Checked = True
                Busca(Of Button)(reportes, "btnImprimir").PerformClick()
                Dim oo As String = Salida("rptMadresDRARONO.doc")
                Assert.Contains("A2" & vbTab & NSS, oo)
                Assert.Contains("B2" & vbTab & "PRUEBA REPORTE EVA", oo)
                Assert.DoesNotContain(NSS3, oo)

                File.Delete(Path.Combine(carpeta, "rptMadresDRARONO.doc.txt"))
                Assert.True(CBool(Invoca(reportes, "ReporteMadresDRARONO")))
                Dim word As String = Salida("rptMadresDRARONO.doc")
                Assert.Contains("A2" & vbTab & NSS, word)
                Assert.Contains("E2" & vbTab & "OFICINA", word)
                Assert.Empty(dialogos.Textos)
            End Using
        End Sub

        <Fact>
        Public Sub RecogenNinos_EnOpenOfficeYEnWord()
            Using dialogos As New Dialogos(), frm As Global.IxdeVio.frmMain = MainIniciado()
                Dim reportes As Form = AbreReportes(frm)
                Busca(Of RadioButton)(reportes, "rbRecogenNinos").Checked = True
                Busca(Of Button)(reportes, "btnImprimir").PerformClick()
                Dim oo As String = Salida("rptRecogenNinos.doc")
                Assert.Contains(CURP, oo)
                Assert.Contains("EVA PRUEBA REPORTE", oo)

                File.Delete(Path.Combine(carpeta, "rptRecogenNinos.doc.txt"))
                Assert.True(CBool(Invoca(reportes, "ReporteRecogenNinos")))
                Assert.Contains(CURP, Salida("rptRecogenNinos.doc"))
                Assert.Empty(dialogos.Textos)

                ' Pick-ups hide the period; attendance, picked next, shows its month again.
                Busca(Of RadioButton)(reportes, "rbAsistencia").Checked = True
                Assert.True(Busca(Of GroupBox)(reportes, "gbPeriodo").Visible)
            End Using
        End Sub

        Private Shared ReadOnly limpiaSala As String() = {"delete from salasnino where CURPNino in (@curp, @curp2, @curp3)", "delete from asistencias where CURPNino in (@curp, @curp2, @curp3)",
                                                         "delete from salas where CveNumeroSala in ('P924', 'P925')", "delete from numerossala where CveNumeroSala in ('P924', 'P925')",
                                                         "delete from turno where CveTurno = 'P9'", "delete from unidad where CveNumeroUnidad = '9924'", "delete from salas where CveNumeroUnidad = '9924'"}

        ''' <summary>
        ''' The child in room P924 (shift P9) of unit 99-9924 this month, enrolled on the given date,
        ''' present today; the unit's keys are the program's (Constants) until Dispose puts them back.
        ''' </summary>
        Private Sub NinoEnSala(ByVal inscripcion As String)
            unidad = BELDETOR.Framework.Util.Constants.gsCveNumeroUnidad
            delegacion = BELDETOR.Framework.Util.Constants.gsCveDelegacion
            BELDETOR.Framework.Util.Constants.gsCveNumeroUnidad = "9924"
            BELDETOR.Framework.Util.Constants.gsCveDelegacion = "99"
            Ejecuta(limpiaSala)
            Ejecuta("insert into numerossala (CveNumeroSala, Descripcion) values ('P924', 'SALA PRUEBA')",
                    "insert into salas (CveNumeroSala, CveNumeroUnidad, CveDelegacion, Capacidad) values ('P924', '9924', '99', 10)",
                    "insert into turno (CveTurno, Descripcion) values ('P9', 'TURNO PRUEBA')",
                    "update ninos set FechaInscripcion = " & inscripcion & " where CURPNino = @curp",
                    "insert into salasnino (CURPNino, MesIngreso, CveTurno, CveNumeroSala, CveNumeroUnidad, CveDelegacion) values (@curp, to_char(now(), 'YYYYMM'), 'P9', 'P924', '9924', '99')",
                    "insert into asistencias (Consecutivo, Fecha, MesIngreso, CURPNino, EsManual, Hora, CveTipoPersona) values (1, now()::date, to_char(now(), 'YYYYMM'), @curp, 0, '08:00', 1)")
        End Sub

        Private unidad As String = Nothing
        Private delegacion As String

        ''' <summary>
        ''' The unit 99-9924 (GUARDERIA PRUEBA, as its configuration leaves it) with the child in room
        ''' P924 (capacity 10, one attendance today) and two more in room P925 (capacity 20): four
        ''' attendances there over the first three days of the month.
        ''' </summary>
        Private Sub DosSalas()
            NinoEnSala("'2025-01-01'")
            OtrosNinos()
            Ejecuta("insert into unidad (CveNumeroUnidad, CveDelegacion, CveEsquema, Nombre, Capacidad) values ('9924', '99', 'G', 'GUARDERIA PRUEBA', 30)",
                    "insert into numerossala (CveNumeroSala, Descripcion) values ('P925', 'SALA PRUEBA DOS')",
                    "insert into salas (CveNumeroSala, CveNumeroUnidad, CveDelegacion, Capacidad) values ('P925', '9924', '99', 20)",
                    "insert into salasnino (CURPNino, MesIngreso, CveTurno, CveNumeroSala, CveNumeroUnidad, CveDelegacion) select c, to_char(now(), 'YYYYMM'), 'P9', 'P925', '9924', '99' from unnest(array[@curp2, @curp3]) c",
                    "insert into asistencias (Consecutivo, Fecha, MesIngreso, CURPNino, EsManual, Hora, CveTipoPersona) " &
                    "select 1, date_trunc('month', now()) + d * interval '1 day', to_char(now(), 'YYYYMM'), c, 0, '08:00', 1 from (values (@curp2, 0), (@curp2, 1), (@curp2, 2), (@curp3, 0)) v(c, d)")
        End Sub

        ''' <summary>
        ''' The month's statistics on the OpenOffice path: the two rooms (rows 19 and 20) and no totals
        ''' rows among them, then their totals (row 22), under the unit's name.
        ''' </summary>
        <Fact>
        Public Sub Estadistico_DosSalas_SumaCadaCifraUnaVez()
            DosSalas()
            Using dialogos As New Dialogos(), frm As Global.IxdeVio.frmMain = MainIniciado()
                Dim reportes As Form = AbreReportes(frm)
                Busca(Of RadioButton)(reportes, "rbEstadistico").Checked = True
                Busca(Of Button)(reportes, "btnImprimir").PerformClick()
                Dim oo As String = Salida("dnEstadisticoMensual.xls")
                Assert.Contains("A20" & vbTab & "SALA PRUEBA DOS", oo)
                Assert.DoesNotContain("A21" & vbTab, oo)
                Assert.Contains("B22" & vbTab & "30" & vbLf, oo)
                Assert.Contains("N22" & vbTab & "3" & vbLf, oo)
                Assert.Contains("P22" & vbTab & "5" & vbLf, oo)
                Assert.DoesNotContain("TOTAL", dialogos.Textos.Single())
                Assert.Contains("9924 GUARDERIA PRUEBA", oo)
            End Using
        End Sub

        ''' <summary>
        ''' The unit 99-9924 with the eleven rooms by age (101 to 111) and the special rooms 114 and 115:
        ''' the child in room 103 and another in room 114, both present every working day of the month.
        ''' </summary>
        Private Sub SalasConEspeciales()
            NinoEnSala("'2025-01-01'")
            OtrosNinos()
            Ejecuta("delete from asistencias where CURPNino = @curp", "update salasnino set CveNumeroSala = '103' where CURPNino = @curp",
                    "insert into unidad (CveNumeroUnidad, CveDelegacion, CveEsquema, Nombre, Capacidad) values ('9924', '99', 'G', 'GUARDERIA PRUEBA', 130)",
                    "delete from salas where CveNumeroUnidad = '9924'",
                    "insert into salas (CveNumeroSala, CveNumeroUnidad, CveDelegacion, Capacidad) select CveNumeroSala, '9924', '99', 10 from numerossala where CveNumeroSala between '101' and '115' and CveNumeroSala not in ('112', '113')",
                    "insert into salasnino (CURPNino, MesIngreso, CveTurno, CveNumeroSala, CveNumeroUnidad, CveDelegacion) values (@curp2, to_char(now(), 'YYYYMM'), 'P9', '114', '9924', '99')",
                    "insert into asistencias (Consecutivo, Fecha, MesIngreso, CURPNino, EsManual, Hora, CveTipoPersona) " &
                    "select 1, d, to_char(now(), 'YYYYMM'), c, 0, '08:00', 1 from generate_series(date_trunc('month', now()), date_trunc('month', now()) + interval '1 month - 1 day', interval '1 day') d, " &
                    "unnest(array[@curp, @curp2]) c where rpt_dias_laborados(d::date, d::date) = 1")
        End Sub

        ''' <summary>
        ''' A unit with its eleven rooms by age and special rooms: the statistics take every room (rows 19
        ''' to 31), each room's daily average once in its own column (Q; 103 on row 21, the special 114
        ''' on row 30), then the totals (row 33) and the date; the basic indicators, in Calc and in
        ''' Excel, count the days the unit worked (J36 the month, J37 the year).
        ''' </summary>
        <Fact>
        Public Sub Estadistico_SalaEspecial_TodasLasSalasYDiasLaborados()
            SalasConEspeciales()
            Dim dias As String = CStr(Sql("select rpt_dias_laborados(date_trunc('month', now())::date, (date_trunc('month', now()) + interval '1 month - 1 day')::date)"))
            Using dialogos As New Dialogos(), frm As Global.IxdeVio.frmMain = MainIniciado()
                Dim reportes As Form = AbreReportes(frm)
                Busca(Of RadioButton)(reportes, "rbEstadistico").Checked = True
                Busca(Of Button)(reportes, "btnImprimir").PerformClick()
                Dim oo As String = Salida("dnEstadisticoMensual.xls")
                Assert.Contains("A31" & vbTab & "ESPECIAL MIXTA", oo)
                Assert.Contains("Q21" & vbTab & "1" & vbLf, oo)
                Assert.Contains("R21" & vbTab & "0" & vbLf, oo)
                Assert.Contains("Q30" & vbTab & "1" & vbLf, oo)
                Assert.Contains("Q33" & vbTab & "2" & vbLf, oo)
                Assert.Contains("D36" & vbTab, oo)
                Assert.Contains("Datos correctos.", dialogos.Textos.Single())

                Busca(Of RadioButton)(reportes, "rbIndicadores").Checked = True
                Busca(Of Button)(reportes, "btnImprimir").PerformClick()
                Dim indicadores As String = Salida("rptIndicadoresBasicos_OO.xls")
                Assert.Contains("J36" & vbTab & dias & vbLf, indicadores)
                Assert.Contains("J37" & vbTab & dias & vbLf, indicadores)
                File.Delete(Path.Combine(carpeta, "rptIndicadoresBasicos_OO.xls.txt"))
                Invoca(reportes, "ReporteIndicadores")
                Assert.Contains("J36" & vbTab & dias & vbLf, Salida("rptIndicadoresBasicos_OO.xls"))
                Assert.Single(dialogos.Textos)
            End Using
        End Sub

        ''' <summary>
        ''' The month-end statistics (ReporteEstadisticoCierre_OO) of the unit with thirteen rooms: every
        ''' room and no totals rows among them (rows 19 to 31), each room's own daily average (Q), then
        ''' the totals (row 33).
        ''' </summary>
        <Fact>
        Public Sub EstadisticoCierre_TreceSalas_TodasLasSalasSinTotales()
            SalasConEspeciales()
            Using dialogos As New Dialogos(), frm As Global.IxdeVio.frmMain = MainIniciado()
                Dim reportes As Global.IxdeVio.frmReportes = CType(AbreReportes(frm), Global.IxdeVio.frmReportes)
                reportes.yearC = Date.Today.Year
                reportes.mesC = Date.Today.Month
                reportes.ReporteEstadisticoCierre_OO()
                Dim oo As String = Salida("dnEstadisticoMensual.xls")
                Assert.Contains("A31" & vbTab & "ESPECIAL MIXTA", oo)
                Assert.Contains("Q30" & vbTab & "1" & vbLf, oo)
                Assert.Contains("P33" & vbTab, oo)
                Assert.DoesNotContain("TOTAL", oo)
            End Using
        End Sub

        ''' <summary>
        ''' The basic indicators on the OpenOffice path: room P925's average attendance is its own
        ''' four over its three days (row 15), and the year's attendances are the unit's (row 26).
        ''' </summary>
        <Fact>
        Public Sub Indicadores_PromedioDeLaSalaYAcumuladoDeLaUnidad()
            DosSalas()
            Using dialogos As New Dialogos(), frm As Global.IxdeVio.frmMain = MainIniciado()
                Dim reportes As Form = AbreReportes(frm)
                Busca(Of RadioButton)(reportes, "rbIndicadores").Checked = True
                Busca(Of Button)(reportes, "btnImprimir").PerformClick()
                Dim oo As String = Salida("rptIndicadoresBasicos_OO.xls")
                Assert.Contains("G15" & vbTab & "1.333", oo)
                Assert.Contains("L26" & vbTab & "5", oo)
                Assert.Empty(dialogos.Textos)
            End Using
        End Sub

        ''' <summary>
        ''' The month's attendance list of a room and shift: the child's row, in Calc and in Excel
        ''' (whose sheets GenerarHojaAsync fills).
        ''' </summary>
        <Fact>
        Public Sub Asistencia_EnOpenOfficeYEnExcel()
            NinoEnSala("'2025-01-01'")
            Using dialogos As New Dialogos(), frm As Global.IxdeVio.frmMain = MainIniciado()
                Dim reportes As Form = AbreReportes(frm)
                Busca(Of RadioButton)(reportes, "rbAsistencia").Checked = True
                Busca(Of ComboBox)(reportes, "cbSala").SelectedValue = "P924"
                Busca(Of ComboBox)(reportes, "cbturno").SelectedValue = "P9"
                Busca(Of Button)(reportes, "btnImprimir").PerformClick()
                Dim oo As String = Salida("rptListaAsistencias.xls")
                Assert.Contains("D13" & vbTab & "PRUEBA REPORTE JUAN", oo)
                Assert.Contains("AB6" & vbTab & "SALA PRUEBA", oo)

                File.Delete(Path.Combine(carpeta, "rptListaAsistencias.xls.txt"))
                Invoca(reportes, "ReporteAsistencia")
                Dim excel As String = Salida("rptListaAsistencias.xls")
                Assert.Contains("D13" & vbTab & "PRUEBA REPORTE JUAN", excel)
                Assert.Empty(dialogos.Textos)
            End Using
        End Sub

        ''' <summary>
        ''' The week's new enrolments of a room, from the week picker's day, in Writer and in Word.
        ''' </summary>
        <Fact>
        Public Sub NuevoIngreso_EnOpenOfficeYEnWord()
            NinoEnSala("now()::date")
            Using dialogos As New Dialogos(), frm As Global.IxdeVio.frmMain = MainIniciado()
                Dim reportes As Form = AbreReportes(frm)
                Busca(Of RadioButton)(reportes, "rbNuevoIngreso").Checked = True
                Busca(Of DateTimePicker)(reportes, "dtSemana").Value = Date.Today
                Busca(Of ComboBox)(reportes, "cbSala").SelectedValue = "P924"
                Busca(Of Button)(reportes, "btnImprimir").PerformClick()
                Dim oo As String = Salida("rptRelacionSemanalNinosReingreso.doc")
                Assert.Contains("B2" & vbTab & "JUAN PRUEBA REPORTE", oo)
                Assert.Contains("D2" & vbTab & "SALA PRUEBA", oo)

                File.Delete(Path.Combine(carpeta, "rptRelacionSemanalNinosReingreso.doc.txt"))
                Invoca(reportes, "ReporteNuevoIngreso")
                Dim word As String = Salida("rptRelacionSemanalNinosReingreso.doc")
                Assert.Contains("B2" & vbTab & "JUAN PRUEBA REPORTE", word)
                Assert.Contains("bookmark" & vbTab & "diaInicial" & vbTab & Date.Today.Day.ToString(), word)
                Assert.Empty(dialogos.Textos)
            End Using
        End Sub

    End Class

End Namespace
