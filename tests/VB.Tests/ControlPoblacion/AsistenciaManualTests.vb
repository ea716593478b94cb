Imports System.Windows.Forms
Imports Xunit

Namespace ControlPoblacion

    ''' <summary>
    ''' Registro de Asistencias › Manual/Código de Barras (frmAsistenciaManual): the credential's code
    ''' (CURP and folio) registers the child's entry, then its exit, with who brings or takes it;
    ''' Registro por Emergencia, the child chosen in frmBuscaMenor.
    ''' </summary>
    Public Class AsistenciaManualTests

        ''' <summary>The credential of the insured holder (folio 1, active) and the room of this month.</summary>
        Private Shared Sub Credencial(ByVal curp As String)
            ' Folio 1 with person type 1 is the holder's credential, active by status 6. The
            ' scanned code is the CURP followed by the folio, so Registra is given curp & "1" to
            ' reach this row.
            Sql("insert into credenciales (CURPNino, Folio, CveEstatus, CveTipoPersona) values (@p0, 1, 6, 1)", curp)
            ' Nino already wrote a room row for the month of enrolment. This adds one for the
            ' current month (yyyyMM). "on conflict do nothing" keeps it from failing when
            ' enrolment and today fall in the same month.
            Sql("insert into salasnino (CURPNino, MesIngreso, CveTurno, CveNumeroSala, CveNumeroUnidad, CveDelegacion, FechaRegistro) " &
                "values (@p0, @p1, '01', 'Z91', 'Z999', '99', now()) on conflict do nothing", curp, Date.Today.ToString("yyyyMM"))
        End Sub

        ''' <summary>
        ''' Types the code into txtCveCredencial, presses Registrar and returns lblMovimiento, whose
        ''' start ("Entrada" or "Salida") tells which movement was recorded. Any dialog text goes to
        ''' the Avisos in use, not to the return value.
        ''' </summary>
        Private Shared Function Registra(ByVal frm As Form, ByVal codigo As String) As String
            Busca(Of TextBox)(frm, "txtCveCredencial").Text = codigo
            Pulsa(frm, "btnRegistrar")
            Return Busca(Of Label)(frm, "lblMovimiento").Text
        End Function

        <Fact>
        Public Sub Manual_RegistraEntradaYSalidaConLaCredencial()
            Unidad()
            ' Enrolled two months back, so the child has a room row for that month, and Credencial
            ' adds this month's. The name "MANUAL" is shown as "MANUAL PRUEBA Z" with the surnames
            ' Nino writes.
            Dim curp As String = Nino(Date.Today.AddMonths(-2), "MANUAL")
            Credencial(curp)
            Try
                ' Confirma = True makes Avisos press Aceptar on each frmMsgConfirmaAsistencia, so
                ' both scans go through. The Using disposes the forms before the database count
                ' below runs.
                Using dialogos As New Avisos() With {.Confirma = True}, main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmAsistenciaManual = AbreDesdeMenu(Of Global.IxdeVio.frmAsistenciaManual)(main, "opcCtrlPobAsistenciaManual_Click")
                    ' The first scan of the day records the entry and the same code scanned again
                    ' records the exit, so these two asserts depend on their order.
                    Assert.StartsWith("Entrada", Registra(frm, curp & "1"))
                    Assert.Equal("MANUAL PRUEBA Z", Busca(Of Label)(frm, "lblNombreNino").Text)
                    Assert.StartsWith("Salida", Registra(frm, curp & "1"))
                    ' Only the confirmation marker may appear. Any MsgBox or frmError text here
                    ' would mean a validation or error dialog interrupted a scan.
                    Assert.DoesNotContain(dialogos.Textos, Function(t) t <> "confirma")
                End Using
                ' Both movements are stored as manual rows dated today: entry plus exit gives 2.
                Assert.Equal(2L, CLng(Sql("select count(*) from asistencias where CURPNino = @p0 and Fecha::date = current_date and EsManual = 1", curp)))
            Finally
                Borra(curp)
            End Try
        End Sub

        <Fact>
        Public Sub Manual_CredencialDeAutorizado_NombraALaPersonaAutorizada()
            Unidad()
            Dim curp As String = Nino(Date.Today.AddMonths(-2))
            Credencial(curp)
            ' Autorizado adds credential folio 2 tied to "ABUELA PRUEBA Z". The code curp & "2"
            ' therefore reaches the child through that person, and lblResponsable names her
            ' instead of the holder.
            Autorizado(curp)
            Try
                Using dialogos As New Avisos() With {.Confirma = True}, main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmAsistenciaManual = AbreDesdeMenu(Of Global.IxdeVio.frmAsistenciaManual)(main, "opcCtrlPobAsistenciaManual_Click")
                    Assert.StartsWith("Entrada", Registra(frm, curp & "2"))
                    Assert.Equal("ABUELA PRUEBA Z", Busca(Of Label)(frm, "lblResponsable").Text)
                End Using
            Finally
                Borra(curp)
            End Try
        End Sub

        <Fact>
        Public Sub Manual_CodigoIncompletoOCredencialInexistente_NoRegistra()
            Unidad()
            Dim curp As String = Nino(Date.Today.AddMonths(-2))
            Try
                ' No Confirma is set because neither scan should reach a confirmation; Avisos only
                ' closes the messages and keeps their texts.
                Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmAsistenciaManual = AbreDesdeMenu(Of Global.IxdeVio.frmAsistenciaManual)(main, "opcCtrlPobAsistenciaManual_Click")
                    ' The bare CURP lacks the folio, so the form asks for the full code. curp &
                    ' "7" then names a folio with no credenciales row, since Credencial is not
                    ' called in this test.
                    Registra(frm, curp)
                    Assert.Contains("Capture el código de la credencial: el CURP del niño seguido del folio.", dialogos.Textos)
                    Registra(frm, curp & "7")
                    Assert.Contains("La credencial no existe.", dialogos.Textos)
                End Using
                Assert.Equal(0L, CLng(Sql("select count(*) from asistencias where CURPNino = @p0", curp)))
            Finally
                Borra(curp)
            End Try
        End Sub

        <Fact>
        Public Sub Manual_NinoDadoDeBaja_NoRegistra()
            Unidad()
            Dim curp As String = Nino(Date.Today.AddMonths(-2))
            Credencial(curp)
            ' The credential and room rows stay valid, so the child's status in ninos alone makes
            ' the form refuse the scan with the withdrawn message.
            Sql("update ninos set CveEstatus = 4 where CURPNino = @p0", curp)
            Try
                Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmAsistenciaManual = AbreDesdeMenu(Of Global.IxdeVio.frmAsistenciaManual)(main, "opcCtrlPobAsistenciaManual_Click")
                    Registra(frm, curp & "1")
                    Assert.Contains("El niño se encuentra dado de baja.", dialogos.Textos)
                End Using
                Assert.Equal(0L, CLng(Sql("select count(*) from asistencias where CURPNino = @p0", curp)))
            Finally
                Borra(curp)
            End Try
        End Sub

        <Fact>
        Public Sub Emergencia_ElNinoSeEligeSinCredencial_ElDialogoSeDesecha_YSeRegistraSuEntrada()
            Unidad()
            Dim curp As String = Nino(Date.Today.AddMonths(-2), "EMERGENCIA")
            Credencial(curp)
            Try
                Using dialogos As New Avisos() With {.Confirma = True}, main As New Global.IxdeVio.frmMain()
                    ' enviado records whether frmBuscaMenor has already been handled.
                    ' dispuestoAntesDeRegistrar records whether that dialog was disposed while the
                    ' movement label was still empty.
                    Dim enviado As Boolean = False
                    Dim dispuestoAntesDeRegistrar As Boolean = False
                    ' frmBuscaMenor: the child and its holder chosen, once, after the tick.
                    dialogos.Responde = Function(f As Form)
                                            ' Any other modal form returns False, so Avisos
                                            ' handles it as usual: it keeps the text and closes or
                                            ' answers the form.
                                            If Not TypeOf f Is Global.IxdeVio.frmBuscaMenor Then Return False
                                            ' On later ticks while the dialog is still open, this
                                            ' returns True so Avisos neither closes it nor fills
                                            ' it a second time.
                                            If enviado Then Return True
                                            enviado = True
                                            ' When frmBuscaMenor is disposed, this reads the label
                                            ' of the most recently opened frmAsistenciaManual. An
                                            ' empty label means the dialog went away before the
                                            ' entry was registered.
                                            AddHandler f.Disposed, Sub() dispuestoAntesDeRegistrar = (Busca(Of Label)(Application.OpenForms.OfType(Of Global.IxdeVio.frmAsistenciaManual)().Last(), "lblMovimiento").Text = "")
                                            ' BeginInvoke posts the selection and the Aceptar
                                            ' click to the message loop, so they run after
                                            ' Responde returns, inside the dialog's modal loop.
                                            f.BeginInvoke(New MethodInvoker(Sub()
                                                                                Busca(Of ComboBox)(f, "cbNinos").SelectedValue = curp
                                                                                Pulsa(f, "btnAceptar")
                                                                            End Sub))
                                            Return True
                                        End Function
                    ' The emergency handler opens frmAsistenciaManual and shows frmBuscaMenor
                    ' modally. The handler returns only after the Avisos timer has answered that
                    ' dialog.
                    Dim frm As Global.IxdeVio.frmAsistenciaManual = AbreDesdeMenu(Of Global.IxdeVio.frmAsistenciaManual)(main, "opcCtrlPobAsistenciaEmergencia_Click")
                    ' Pumps the messages still queued when the handler returns, before the asserts
                    ' read the flags and the label.
                    Application.DoEvents()
                    Assert.True(enviado)
                    Assert.StartsWith("Entrada", Busca(Of Label)(frm, "lblMovimiento").Text)
                    Assert.True(dispuestoAntesDeRegistrar)
                End Using
                ' Only the emergency entry was made, so today's count is 1.
                Assert.Equal(1L, CLng(Sql("select count(*) from asistencias where CURPNino = @p0 and Fecha::date = current_date", curp)))
            Finally
                Borra(curp)
            End Try
        End Sub

        ''' <summary>The bitácora rows of an entry by credential and of an exit by emergency name the user of the session, as log-in leaves it.</summary>
        <Fact>
        Public Sub ManualYEmergencia_LaBitacoraNombraAlUsuarioDeLaSesion()
            Unidad()
            Dim curp As String = Nino(Date.Today.AddMonths(-2))
            Credencial(curp)
            ' Keeps the session's name so Finally can restore it, since this static field is
            ' shared by every test.
            Dim usuario As String = BELDETOR.Framework.Util.Constants.NombreCompleto
            ' A name built from the CURP is unique to this run, so the bitácora count below can
            ' match only these rows.
            BELDETOR.Framework.Util.Constants.NombreCompleto = "USUARIO " & curp
            Try
                Using dialogos As New Avisos() With {.Confirma = True}, main As New Global.IxdeVio.frmMain()
                    Assert.StartsWith("Entrada", Registra(AbreDesdeMenu(Of Global.IxdeVio.frmAsistenciaManual)(main, "opcCtrlPobAsistenciaManual_Click"), curp & "1"))
                    ' The callback chooses the same child in frmBuscaMenor. The emergency
                    ' registration then becomes the child's second movement of the day, an exit.
                    LlenaUnaVez(Of Global.IxdeVio.frmBuscaMenor)(dialogos, Sub(f)
                                                                            Busca(Of ComboBox)(f, "cbNinos").SelectedValue = curp
                                                                            Pulsa(f, "btnAceptar")
                                                                        End Sub)
                    Dim frm As Global.IxdeVio.frmAsistenciaManual = AbreDesdeMenu(Of Global.IxdeVio.frmAsistenciaManual)(main, "opcCtrlPobAsistenciaEmergencia_Click")
                    Application.DoEvents()
                    Assert.StartsWith("Salida", Busca(Of Label)(frm, "lblMovimiento").Text)
                End Using
                ' One bitácora row per movement, each with the session name and with the CURP as
                ' description, gives 2.
                Assert.Equal(2L, CLng(Sql("select count(*) from bitacora where NombreUsuario = @p0 and Descripcion = @p1", "USUARIO " & curp, curp)))
            Finally
                BELDETOR.Framework.Util.Constants.NombreCompleto = usuario
                ' Borra does not touch bitacora, so these rows are removed here by their
                ' description.
                Sql("delete from bitacora where Descripcion = @p0", curp)
                Borra(curp)
            End Try
        End Sub

    End Class

End Namespace
