Imports System.Data
Imports System.Diagnostics
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports BELDETOR.Framework.Util
Imports Xunit

Namespace Interfaces

    ''' <summary>
    ''' Interfaces › Documentos Estadísticos (frmDocEstadistico): the checks before a send and the
    ''' reprint of an earlier send's receipts, against the SQL Server stand-in, the database and the
    ''' report stand-ins.
    ''' </summary>
    Public Class DocEstadisticoTests
        Implements IDisposable

        Private ReadOnly carpeta As String = Path.Combine(Path.GetTempPath(), "vbtests_interfaces_" & Guid.NewGuid().ToString("N"))
        Private Shared ReadOnly limpia As String() = {"delete from bitacoraenvios where MesInfo = '200601'"}

        Public Sub New()
            ConexionBd()
            Directory.CreateDirectory(carpeta)
            Environment.SetEnvironmentVariable("OPENOFFICE_OUTPUT_DIR", carpeta)
            Environment.SetEnvironmentVariable("OFFICE_OUTPUT_DIR", carpeta)
            Ejecuta(limpia)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Ejecuta(limpia)
            Directory.Delete(carpeta, True)
        End Sub

        Private Shared Function AbreDocEstadistico(ByVal frm As Global.IxdeVio.frmMain) As Global.IxdeVio.frmDocEstadistico
            Llama(frm, "opcIntDocEstadisticos_Click")
            Return CType(frm.MdiChildren.Single(Function(f) TypeOf f Is Global.IxdeVio.frmDocEstadistico), Global.IxdeVio.frmDocEstadistico)
        End Function

        <Fact>
        Public Sub Envio_RfcIncompleto_NoEnvia()
            Using dialogos As New Dialogos(), frm As Global.IxdeVio.frmMain = MainIniciado()
                Dim doc As Global.IxdeVio.frmDocEstadistico = AbreDocEstadistico(frm)
                Busca(Of TextBox)(doc, "tbArchivoCertificado").Text = "unidad.cer"
                Busca(Of TextBox)(doc, "tbArchivoLlavePrivada").Text = "unidad.key"
                Busca(Of TextBox)(doc, "tbPwdCertificado").Text = "clave"
                Busca(Of TextBox)(doc, "txtRFC").Text = "ABC"
                ' btEnvia runs this on its own thread; here it runs on the window's.
                Invoca(doc, "EnvioDocumentos")
                Assert.Contains("El R.F.C. debe de ser de 12 caracteres", dialogos.Textos)
                Assert.True(Busca(Of Button)(doc, "btEnvia").Enabled)
            End Using
        End Sub

        ''' <summary>
        ''' A test certificate (.cer, DER) and its private key (.key: PKCS #8 encrypted with PBES2,
        ''' PBKDF2 and 3DES, as the unit's key files come) with the password "clave". The key's private
        ''' exponent is a byte shorter than its modulus, as about one key in a hundred has it.
        ''' </summary>
        Private Sub Certificado()
            File.WriteAllText(Path.Combine(carpeta, "llave.pem"), String.Join(vbLf,
                "-----BEGIN PRIVATE KEY-----",
                "MIICdAIBADANBgkqhkiG9w0BAQEFAASCAl4wggJaAgEAAoGBAMVHeh2OYxrJ8Hbl",
                "6XkP3dMY6i2TXCbaadNBX1nS1HlhH18UdPulZMeNdfGt6DHwFaDOdQKpzAeQkZ0g",
                "INBj4bM6V3Qj2kdZ88iam5dOJ+CG17zLKBkV5nHldpG80Wx6mSSuiZpiNMjh1XFd",
                "/eZYOGbJ+Oo8stZFa8pefG4PtoJdAgMBAAECf2EYzQG/EwgcXD4o6sCrDoLXwGqu",
                "HK0C0xMnGccb/XfAVbB2YR16Sh/tgB9zeNUbVYnQE8c7yy/t971eEsh+YJb400oB",
                "8/wxhA9mI4WdB+IcMqcm6/aRbcBigx/UvZaPFeZXaJSGHQLm3xcdUe36h0yKdgeG",
                "FAZlPsdSyN0VuAECQQDm6kmdcWG802LqfCWcRaTQoTOy2O8+SM0KH9TpKiatE21Y",
                "xjSePHgLzHm12Ror0wSgu+8LoYB1ioYm8Cr2hh9dAkEA2rXHTw+Dyta9OeCe5ZYM",
                "sfwYo1UGTrFP5v5Wisj19MndEhbbvn9a9sf3r2/h6nMKp7Gp8+WNvQuUVOE3LFK/",
                "AQJAQt4hhygoJ2gHQuPEeGZqfcfQkr/jN+QZDA9/ti1wmboAdi6fWhskoDYMIK7H",
                "t10Z//msFXAlJOSCSJBPwKfCOQJARN6q5UVwbcYTDg+iWY9XbhCBPaV/d/Yzv/xl",
                "CgzgDnYmbBTQm3sFDOLJJvBnRml1eHrklo25hUcJLXVB524jAQJBAJzXk3lE2TO4",
                "ap1qSXGrbjOR00LfRaC+7y3TS3QDMRkjBf2rxbUotH6L+Dm9CgPdjzqz/uvToRj5",
                "ZslKriMoNNM=",
                "-----END PRIVATE KEY-----", ""))
            For Each argumentos As String In {"req -x509 -key llave.pem -out cert.pem -days 30 -subj /CN=GOR010101AB1",
                                              "x509 -in cert.pem -outform DER -out unidad.cer",
                                              "pkcs8 -topk8 -in llave.pem -v2 des3 -v2prf hmacWithSHA1 -outform DER -out unidad.key -passout pass:clave"}
                Dim inicio As New ProcessStartInfo("openssl", argumentos) With {.WorkingDirectory = carpeta, .UseShellExecute = False, .RedirectStandardError = True}
                Using p As Process = Process.Start(inicio)
                    p.StandardError.ReadToEnd()
                    p.WaitForExit()
                End Using
            Next
        End Sub

        ''' <summary>
        ''' Unit 0002 as central knows it (its seed) and as log-in leaves it in Constants, with the eleven
        ''' rooms by age (101 to 111) and the special room 115, a child enrolled in 115 who came one day of
        ''' February 2006, and that month closed.
        ''' </summary>
        Private Shared Sub DatosEnvio(ByVal curp As String)
            Constants.gsCveDelegacion = "09" : Constants.gsCveNumeroUnidad = "0002" : Constants.gsCveLocalidad = "01" : Constants.gsCveEsquema = "G"
            Ejecuta({"delete from unidad", "delete from bitacoracierre where MesCierre = '200602'", "delete from bitacoraenvios where MesInfo = '200602'",
                     "insert into unidad (CveNumeroUnidad, CveDelegacion, CveEsquema, CveLocalidad, Nombre, Capacidad, CveSubdelegacion) values ('0002', '09', 'G', '01', 'GUARDERIA ORDINARIA 0002', 10, '01')",
                     "insert into salas (CveNumeroSala, CveNumeroUnidad, CveDelegacion, Capacidad) select CveNumeroSala, '0002', '09', 10 from numerossala where CveNumeroSala between '101' and '115' and CveNumeroSala not in ('112', '113', '114') on conflict do nothing",
                     "insert into turno (CveTurno, Descripcion) select '01', 'MATUTINO' where not exists (select 1 from turno where CveTurno = '01')",
                     "insert into ninos (CURPNino, Nombre, ApellidoPaterno, ApellidoMaterno, FechaNacimiento, FechaInscripcion, Genero, CveEstatus) values (@curp, 'ENVIO', 'PRUEBA', 'Z', '2004-01-05', '2006-01-02', 'H', 3)",
                     "insert into salasnino (CURPNino, MesIngreso, CveTurno, CveNumeroSala, CveNumeroUnidad, CveDelegacion, FechaRegistro) values (@curp, '200601', '01', '115', '0002', '09', '2006-01-02')",
                     "insert into asistencias (CURPNino, MesIngreso, Fecha, Hora, Consecutivo, CveTipoPersona, EsManual) values (@curp, '200601', '2006-02-06', '08:00', 1, 1, 0)",
                     "insert into bitacoracierre (MesCierre, Estatus) values ('200602', true)"}, "@curp", curp)
        End Sub

        Private Shared Sub BorraEnvio(ByVal curp As String)
            Borra(curp)
            Ejecuta({"delete from unidad", "delete from bitacoracierre where MesCierre = '200602'", "delete from bitacoraenvios where MesInfo = '200602'",
                     "delete from salas where CveNumeroUnidad = '0002'",
                     "delete from bitacora where Tipo in ('EnviaReporteEstadistico', 'EnviaListaAsistencia')"})
        End Sub

        <Fact>
        Public Sub Envio_FirmaYEnviaLosDocumentosACentral()
            Dim anteriores As String() = {Constants.gsCveDelegacion, Constants.gsCveNumeroUnidad, Constants.gsCveLocalidad, Constants.gsCveEsquema}
            Dim curp As String = "TZ" & Guid.NewGuid().ToString("N").Substring(0, 10).ToUpperInvariant() & "HDFZZZ"
            DatosEnvio(curp)
            Certificado()
            ' The send reads conn.xml beside the program, as a configured unit has it.
            Dim conn As New ConnGuardado()
            EscribeConn()
            Dim proceso As Process = AyudaDBConfig.ArrancaCentral()
            Try
                Using avisos As New Avisos(), frm As Global.IxdeVio.frmMain = MainIniciado()
                    Dim doc As Global.IxdeVio.frmDocEstadistico = AbreDocEstadistico(frm)
                    Busca(Of DateTimePicker)(doc, "dtMes").Value = New Date(2006, 2, 1)
                    Busca(Of TextBox)(doc, "tbArchivoCertificado").Text = Path.Combine(carpeta, "unidad.cer")
                    Busca(Of TextBox)(doc, "tbArchivoLlavePrivada").Text = Path.Combine(carpeta, "unidad.key")
                    Busca(Of TextBox)(doc, "tbPwdCertificado").Text = "clave"
                    Busca(Of TextBox)(doc, "txtRFC").Text = "GOR010101AB1"
                    Busca(Of Button)(doc, "btEnvia").PerformClick()
                    ' The send's thread ends by listing the sends again.
                    Dim envios As DataGridView = Busca(Of DataGridView)(doc, "dgEnvios")
                    Dim limite As Date = Date.Now.AddSeconds(120)
                    Do Until envios.Rows.Cast(Of DataGridViewRow)().Any(Function(r) CStr(r.Cells(0).Value) = "200602") OrElse Date.Now > limite
                        Application.DoEvents()
                        Threading.Thread.Sleep(50)
                    Loop
                    Assert.Contains("Los envíos se realizaron satisfactoriamente", avisos.Textos)
                End Using
                ' Central's receipt (delegación, unit, date, process number), kept for the
                ' attendance list and printed on its receipt.
                Dim folio As String = CStr(Sql("select Folio from bitacoraenvios where MesInfo = '200602' and TipoDocumento = '02' and EstatusEnvio = 1"))
                Assert.StartsWith("090002" & Date.Today.ToString("yyyyMMdd"), folio)
                Assert.Contains("bookmark" & vbTab & "Recibo" & vbTab & folio, File.ReadAllText(Path.Combine(carpeta, "ReciboAsistencia.doc.txt")))
                ' The statistics' receipt: every room of the unit (rows 19 to 30) and central's receipt under them.
                Dim recibo As String = File.ReadAllText(Path.Combine(carpeta, "dnEstadisticoMensual.xls.txt"))
                Assert.Contains("A30" & vbTab & "ESPECIAL MIXTA", recibo)
                Assert.Contains("C36" & vbTab & CStr(Sql("select Folio from bitacoraenvios where MesInfo = '200602' and TipoDocumento = '01' and EstatusEnvio = 1")), recibo)
            Finally
                Constants.gsCveDelegacion = anteriores(0) : Constants.gsCveNumeroUnidad = anteriores(1) : Constants.gsCveLocalidad = anteriores(2) : Constants.gsCveEsquema = anteriores(3)
                BorraEnvio(curp)
                conn.Dispose()
                If proceso IsNot Nothing Then proceso.Kill() : proceso.WaitForExit()
            End Try
        End Sub

        ''' <summary>
        ''' The statistics' receipt on the Excel path (taken where OpenOffice is not installed), with a
        ''' continuity request so the general sheet is filled: the child of room 115, present every
        ''' working day of February 2006, averages one a day on its row (29, after the eleven rooms by
        ''' age) and in the total (row 31 once the unused rows are removed).
        ''' </summary>
        <Fact>
        Public Sub EstadisticoExcel_PromedioDiarioDeLaSala()
            Dim anteriores As String() = {Constants.gsCveDelegacion, Constants.gsCveNumeroUnidad, Constants.gsCveLocalidad, Constants.gsCveEsquema}
            Dim curp As String = "TZ" & Guid.NewGuid().ToString("N").Substring(0, 10).ToUpperInvariant() & "HDFZZZ"
            DatosEnvio(curp)
            Ejecuta({"insert into asistencias (CURPNino, MesIngreso, Fecha, Hora, Consecutivo, CveTipoPersona, EsManual) select @curp, '200601', d, '08:00', 1, 1, 0 " &
                     "from generate_series('2006-02-01'::date, '2006-02-28'::date, interval '1 day') d where rpt_dias_laborados(d::date, d::date) = 1 and d <> '2006-02-06'",
                     "insert into solicitudes (Anio, Folio, CURPNino, CveEstatus, bContinuidad) values (2006, 9900115, @curp, 3, true)"}, "@curp", curp)
            Try
                Using dialogos As New Dialogos(), frm As Global.IxdeVio.frmMain = MainIniciado()
                    Dim doc As Global.IxdeVio.frmDocEstadistico = AbreDocEstadistico(frm)
                    Busca(Of DateTimePicker)(doc, "dtMes").Value = New Date(2006, 2, 1)
                    doc.GetType().GetMethod("ReporteEstadistico", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(doc, New Object() {"EST-200602", ""})
                    Dim general As String = File.ReadAllText(Path.Combine(carpeta, "dnEstadisticoMensual.xls.txt")).Split({"sheet" & vbTab}, StringSplitOptions.None)(2)
                    Assert.Contains("A29" & vbTab & "ESPECIAL MIXTA", general)
                    Assert.Contains("Q29" & vbTab & "1" & vbLf, general)
                    Assert.Contains("Q31" & vbTab & "1" & vbLf, general)
                End Using
            Finally
                Constants.gsCveDelegacion = anteriores(0) : Constants.gsCveNumeroUnidad = anteriores(1) : Constants.gsCveLocalidad = anteriores(2) : Constants.gsCveEsquema = anteriores(3)
                Ejecuta({"delete from solicitudes where CURPNino = @curp"}, "@curp", curp)
                BorraEnvio(curp)
            End Try
        End Sub

        ''' <summary>
        ''' The statistics' receipt on the OpenOffice path, room 101 with 3 scholarships, 4 places
        ''' authorised and 5 suggested: each total keeps its own cell of the totals row (32, after the
        ''' twelve rooms).
        ''' </summary>
        <Fact>
        Public Sub EstadisticoOpenOffice_TotalesDeBecadosYDisponibilidad()
            Dim anteriores As String() = {Constants.gsCveDelegacion, Constants.gsCveNumeroUnidad, Constants.gsCveLocalidad, Constants.gsCveEsquema}
            Dim curp As String = "TZ" & Guid.NewGuid().ToString("N").Substring(0, 10).ToUpperInvariant() & "HDFZZZ"
            DatosEnvio(curp)
            Ejecuta({"update salas set BecadosSEP = 3, DispAutorizada = 4, DispSugerida = 5 where CveNumeroUnidad = '0002' and CveNumeroSala = '101'"})
            Try
                Using dialogos As New Dialogos(), frm As Global.IxdeVio.frmMain = MainIniciado()
                    Dim doc As Global.IxdeVio.frmDocEstadistico = AbreDocEstadistico(frm)
                    Busca(Of DateTimePicker)(doc, "dtMes").Value = New Date(2006, 2, 1)
                    doc.GetType().GetMethod("ReporteEstadistico_OO", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(doc, New Object() {"EST-200602", ""})
                    Dim recibo As String = File.ReadAllText(Path.Combine(carpeta, "dnEstadisticoMensual.xls.txt"))
                    Assert.Contains("AB32" & vbTab & "3" & vbLf, recibo)
                    Assert.Contains("AC32" & vbTab & "4" & vbLf, recibo)
                    Assert.Contains("AD32" & vbTab & "5" & vbLf, recibo)
                End Using
            Finally
                Constants.gsCveDelegacion = anteriores(0) : Constants.gsCveNumeroUnidad = anteriores(1) : Constants.gsCveLocalidad = anteriores(2) : Constants.gsCveEsquema = anteriores(3)
                BorraEnvio(curp)
            End Try
        End Sub

        <Fact>
        Public Sub GenerarListasAsistencias_GuardaLasListasDelMesCerrado()
            Dim anteriores As String() = {Constants.gsCveDelegacion, Constants.gsCveNumeroUnidad, Constants.gsCveLocalidad, Constants.gsCveEsquema}
            Dim curp As String = "TZ" & Guid.NewGuid().ToString("N").Substring(0, 10).ToUpperInvariant() & "HDFZZZ"
            DatosEnvio(curp)
            Dim archivo As String = Path.Combine(carpeta, "listas.xml")
            Try
                Using avisos As New Avisos(), frm As Global.IxdeVio.frmMain = MainIniciado()
                    Dim doc As Global.IxdeVio.frmDocEstadistico = AbreDocEstadistico(frm)
                    ' March 2006 is not closed.
                    Busca(Of DateTimePicker)(doc, "dtMes").Value = New Date(2006, 3, 1)
                    Busca(Of Button)(doc, "btnGenerarListasAsistencias").PerformClick()
                    Assert.Contains("Por favor corra el proceso de Cierre de Mes para el mes que seleccionó. " & Environment.NewLine, avisos.Textos)

                    ' The save dialog: the file's name typed and the save button pressed.
                    Dim dialogo As SaveFileDialog = CType(doc.GetType().GetProperty("SFDSUA", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(doc), SaveFileDialog)
                    avisos.Responde = Function(f As Form)
                                          If f.GetType().Name <> "DialogForm" Then Return False
                                          CType(GetType(FileDialog).GetField("fileNameComboBox", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialogo), ComboBox).Text = archivo
                                          CType(GetType(FileDialog).GetField("openSaveButton", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialogo), Button).PerformClick()
                                          Return True
                                      End Function
                    Busca(Of DateTimePicker)(doc, "dtMes").Value = New Date(2006, 2, 1)
                    Busca(Of Button)(doc, "btnGenerarListasAsistencias").PerformClick()
                    Assert.Equal("Las listas de asistencias se generaron en " & archivo, Busca(Of Label)(doc, "lblMsgGenerarLA").Text)
                End Using
                ' One entry per working day of February 2006 for the child.
                Assert.Equal(20, File.ReadAllText(archivo).Split({"<sCURPNino>" & curp & "</sCURPNino>"}, StringSplitOptions.None).Length - 1)
            Finally
                Constants.gsCveDelegacion = anteriores(0) : Constants.gsCveNumeroUnidad = anteriores(1) : Constants.gsCveLocalidad = anteriores(2) : Constants.gsCveEsquema = anteriores(3)
                BorraEnvio(curp)
            End Try
        End Sub

        <Fact>
        Public Sub VistaPrevia_ReimprimeElReciboDeAsistencia()
            Ejecuta({"insert into bitacoraenvios (Fecha_Envio, MesInfo, TipoDocumento, Folio, Estatus) values ('2006-02-03', '200601', '01', 'EST-200601', 1)",
                     "insert into bitacoraenvios (Fecha_Envio, MesInfo, TipoDocumento, Folio, Estatus) values ('2006-02-03', '200601', '02', 'ASI-200601', 1)"})
            Using dialogos As New Dialogos(), frm As Global.IxdeVio.frmMain = MainIniciado()
                Dim doc As Global.IxdeVio.frmDocEstadistico = AbreDocEstadistico(frm)
                Dim envios As DataGridView = Busca(Of DataGridView)(doc, "dgEnvios")
                Dim fila As DataGridViewRow = envios.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(CType(r.DataBoundItem, DataRowView)("sMesInfo")) = "200601")
                envios.CurrentCell = fila.Cells(0)
                Busca(Of Button)(doc, "btnVistaPrevia").PerformClick()
                Dim recibo As String = File.ReadAllText(Path.Combine(carpeta, "ReciboAsistencia.doc.txt"))
                Assert.Contains("bookmark" & vbTab & "Recibo" & vbTab & "ASI-200601", recibo)
                Assert.Contains("Los acuses se generaron exitosamente", dialogos.Textos)

                ' The Word path, taken where OpenOffice is not installed.
                File.Delete(Path.Combine(carpeta, "ReciboAsistencia.doc.txt"))
                doc.ImpresionReporteAsistencia("ASI-200601", "03/02/2006")
                Assert.Contains("bookmark" & vbTab & "Recibo" & vbTab & "ASI-200601", File.ReadAllText(Path.Combine(carpeta, "ReciboAsistencia.doc.txt")))
            End Using
        End Sub

        ''' <summary>
        ''' Two months sent and the list sorted by month, oldest first: the receipt reprinted is that of
        ''' the month picked, not of the send at the same position in the unsorted list.
        ''' </summary>
        <Fact>
        Public Sub VistaPrevia_ListaOrdenada_ReimprimeElMesElegido()
            Ejecuta({"insert into bitacoraenvios (Fecha_Envio, MesInfo, TipoDocumento, Folio, Estatus) values ('2006-02-03', '200601', '01', 'EST-200601', 1)",
                     "insert into bitacoraenvios (Fecha_Envio, MesInfo, TipoDocumento, Folio, Estatus) values ('2006-02-03', '200601', '02', 'ASI-200601', 1)",
                     "insert into bitacoraenvios (Fecha_Envio, MesInfo, TipoDocumento, Folio, Estatus) values ('2006-01-04', '200512', '01', 'EST-200512', 1)",
                     "insert into bitacoraenvios (Fecha_Envio, MesInfo, TipoDocumento, Folio, Estatus) values ('2006-01-04', '200512', '02', 'ASI-200512', 1)"})
            Try
                Using dialogos As New Dialogos(), frm As Global.IxdeVio.frmMain = MainIniciado()
                    Dim doc As Global.IxdeVio.frmDocEstadistico = AbreDocEstadistico(frm)
                    Dim envios As DataGridView = Busca(Of DataGridView)(doc, "dgEnvios")
                    envios.Sort(envios.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
                    Dim fila As DataGridViewRow = envios.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(CType(r.DataBoundItem, DataRowView)("sMesInfo")) = "200601")
                    envios.CurrentCell = fila.Cells(0)
                    Busca(Of Button)(doc, "btnVistaPrevia").PerformClick()
                    Assert.Contains("bookmark" & vbTab & "Recibo" & vbTab & "ASI-200601", File.ReadAllText(Path.Combine(carpeta, "ReciboAsistencia.doc.txt")))
                End Using
            Finally
                Ejecuta({"delete from bitacoraenvios where MesInfo = '200512'"})
            End Try
        End Sub

    End Class

End Namespace
