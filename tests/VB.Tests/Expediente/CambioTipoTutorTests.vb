Imports System.Linq
Imports System.Windows.Forms
Imports Xunit

Namespace Expediente

    ''' <summary>
    ''' Cambio Tipo Tutor (frmCambioTipoTutor, frmRealizarCambioTipoTutor, frmConfirmarFolioCambioTipoTutor)
    ''' against the central services stand-in.
    ''' </summary>
    Public Class CambioTipoTutorTests

        ''' <summary>
        ''' Accepting the change first with empty fields gives the two "Se requiere" messages. With
        ''' the data filled in, it asks for confirmation. A wrong folio is rejected, and the correct
        ''' one leads to the registration lookup, which reports that the tutor is not a becario.
        ''' </summary>
        <Fact>
        Public Sub CambioABecario_PideDatosYFolio_YConsultaCentral()
            Unidad()
            ' The flag records whether this test created the unit row, so the Finally deletes
            ' unidad only in that case.
            Dim unidadNueva As Boolean = FilaUnidad()
            Dim proceso As Process = AyudaDBConfig.ArrancaCentral()
            ' The registration service address is pointed at the local process started just above,
            ' and that process is killed in the Finally.
            BELDETOR.Framework.Util.Constants.gsServerInscripcion = "http://127.0.0.1:8090/SIAGC_WS/Inscripcion.asmx"
            Dim curp As String = Nino(Date.Today.AddMonths(-2))
            Dim nss As String = CStr(Sql("select NSS from ninos where CURPNino = @p0", curp))
            ' An employer row is added for the child's NSS.
            Sql("insert into empresaasegurado (NSS, RegistroPatronal, RazonSocial) values (@p0, 'Z1234567890', 'EMPRESA PRUEBA')", nss)
            ' Random.Next(999) returns 0 to 998, so the folio falls in 9000 to 9998.
            Dim folio As Integer = 9000 + New Random().Next(999)
            Sql("insert into solicitudes (Anio, Folio, CURPNino, CveEstatus, FechaInscripcion) values (2026, @p0, @p1, 3, @p2)", folio, curp, Date.Today.AddMonths(-2))
            ' The text form of the folio comes from the database function ins_folio. It is typed
            ' both on the main form and in the confirmation dialog.
            Dim folioTexto As String = CStr(Sql("select ins_folio(2026::smallint, @p0)", folio))
            Dim atendidas As New HashSet(Of Form)
            Try
                Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    dialogos.Responde = Function(f As Form)
                                            If Si(dialogos, f) Then Return True
                                            If atendidas.Contains(f) Then Return True
                                            If TypeOf f Is Global.IxdeVio.frmRealizarCambioTipoTutor Then
                                                atendidas.Add(f)
                                                f.BeginInvoke(New Action(Sub()
                                                                             ' The steps run in order, after the dialog has
                                                                             ' appeared: Accept while empty (both required-field
                                                                             ' messages), fill in matrícula and razón social,
                                                                             ' Accept again (the confirmation question), then
                                                                             ' Salir.
                                                                             Pulsa(f, "btnAceptar")
                                                                             Escribe(f, "txtDRMatricula", "9912345678")
                                                                             Escribe(f, "txtDRRazonSocial", "UNIVERSIDAD PRUEBA")
                                                                             Pulsa(f, "btnAceptar")
                                                                             Pulsa(f, "btnSalir")
                                                                         End Sub))
                                                Return True
                                            ElseIf TypeOf f Is Global.IxdeVio.frmConfirmarFolioCambioTipoTutor Then
                                                atendidas.Add(f)
                                                f.BeginInvoke(New Action(Sub()
                                                                             ' Twelve zeros are tried first to produce the
                                                                             ' mismatch message, and then the real folio is
                                                                             ' entered.
                                                                             Busca(Of TextBox)(f, "txtFolio").Text = "000000000000"
                                                                             Pulsa(f, "btnAceptar")
                                                                             Busca(Of TextBox)(f, "txtFolio").Text = folioTexto
                                                                             Pulsa(f, "btnAceptar")
                                                                         End Sub))
                                                Return True
                                            End If
                                            Return False
                                        End Function
                    Dim frm As Global.IxdeVio.frmCambioTipoTutor = AbreMenu(Of Global.IxdeVio.frmCambioTipoTutor)(main, "opcExpCambioTipoTutor_Click")
                    Busca(Of TextBox)(frm, "txtFolio").Text = folioTexto
                    ' Typing the folio is enough for the form to fill in the child's CURP; no
                    ' button is pressed.
                    Assert.Equal(curp, Busca(Of TextBox)(frm, "txtCurp").Text)
                    Pulsa(frm, "btnModificar")
                    ' The order of these five texts follows the steps above, and the last one
                    ' comes from the lookup at the local address.
                    Assert.Equal({"Se requiere la Matricula", "Se requiere la Razón Social", "¿Desea cambiar a Becario DRARONO?",
                                  "El Folio no coincide con el de la solicitud.",
                                  "El tutor no se encuentra registrado como becario, favor de verificar el número de matrícula."}, dialogos.Textos)
                End Using
            Finally
                Sql("delete from solicitudes where Anio = 2026 and Folio = @p0", folio)
                Sql("delete from empresaasegurado where NSS = @p0", nss)
                Borra(curp)
                If unidadNueva Then Sql("delete from unidad")
                ' WaitForExit follows Kill so the process has ended before another test starts one
                ' on the same port. The check skips this when ArrancaCentral returned Nothing.
                If proceso IsNot Nothing Then proceso.Kill() : proceso.WaitForExit()
            End Try
        End Sub

    End Class

End Namespace
