Imports System.Linq
Imports System.Windows.Forms
Imports Xunit

Namespace Solicitudes

    ''' <summary>
    ''' frmAcciones as frmMain opens it from Solicitudes Pendientes › Registro: registering a
    ''' request, moving it on (pending to in process) and the tutor's rights validity, against the
    ''' SQL Server and central stand-ins.
    ''' </summary>
    Public Class AccionesTests
        Implements IDisposable

        ''' <summary>Whether Catalogos added the unit row (removed after: the tests that follow add their own).</summary>
        Private unidadNueva As Boolean

        Public Sub Dispose() Implements IDisposable.Dispose
            If unidadNueva Then Sql("delete from unidad")
        End Sub

        ''' <summary>A CURP that passes the field's check (birth date 200101, sex H).</summary>
        Private Shared Function Curp(ByVal inicio As String) As String
            Dim r As New Random()
            Return inicio & "200101H" & New String(Enumerable.Range(0, 5).Select(Function(i) ChrW(AscW("A"c) + r.Next(26))).ToArray()) & "0" & r.Next(10).ToString()
        End Function

        Private Shared ReadOnly Nacimiento As Date = Date.Today.AddMonths(-20)

        Private Shared Sub Texto(ByVal frm As Form, ByVal nombre As String, ByVal valor As String)
            Busca(Of TextBox)(frm, nombre).Text = valor
        End Sub

        ''' <summary>The request's fields that the form requires, all valid.</summary>
        Private Shared Sub LlenaSolicitud(ByVal frm As Form, ByVal curpNino As String, ByVal nss As String)
            Texto(frm, "txtNCURP", curpNino)
            Texto(frm, "txtNNombre", "NINO")
            Texto(frm, "txtNApellidoPaterno", "SOLICITUD")
            Busca(Of DateTimePicker)(frm, "dtNFechaNacimiento").Value = Nacimiento
            Texto(frm, "txtANSS", nss)
            Texto(frm, "txtANombre", "TUTORA")
            Texto(frm, "txtAApellidoPaterno", "SOLICITUD")
            Texto(frm, "txtACURP", Curp("TUSA"))
            Texto(frm, "txtAEmail", "tutora@prueba.mx")
            Texto(frm, "txtATelefono", "5555555555")
            Texto(frm, "txtACalle", "CALLE")
            Texto(frm, "txtANumeroExterior", "1")
            Texto(frm, "txtAColonia", "CENTRO")
            Texto(frm, "txtACodigoPostal", "06000")
            Texto(frm, "txtERazonSocial", "EMPRESA")
            Texto(frm, "txtERegistroPatronal", "15412345108")
            Texto(frm, "txtECalle", "CALLE")
            Texto(frm, "txtENumeroExterior", "2")
            Texto(frm, "txtEColonia", "CENTRO")
            Texto(frm, "txtECodigoPostal", "06000")
            Texto(frm, "txtETelefono", "5555555556")
        End Sub

        ''' <summary>The catalogues the form's combos load (a fresh unit gets them from central).</summary>
        Private Sub Catalogos()
            Unidad()
            unidadNueva = FilaUnidad()
            Parentescos()
            Sql("insert into estadocivil (CveEstadoCivil, Descripcion) select '1', 'SOLTERO' where not exists (select 1 from estadocivil)")
            Sql("insert into delegacion (CveDelegacion, Descripcion, DescripcionCorta) select '99', 'DELEGACION PRUEBA', 'PRUEBA' where not exists (select 1 from delegacion where CveDelegacion = '99')")
            Sql("insert into unidadmedica (CveDelegacion, CveUnidadMedica, Nombre) select '99', '001', 'UMF 1' where not exists (select 1 from unidadmedica where CveDelegacion = '99')")
            Sql("insert into municipio (CveEntidadFederativa, CveMunicipio, Descripcion) select 1, 1, 'AGUASCALIENTES' where not exists (select 1 from municipio where CveEntidadFederativa = 1)")
            Sql("insert into modalidadaseguramiento (CveModalidad, Descripcion) select '10', 'ORDINARIO' where not exists (select 1 from modalidadaseguramiento where CveModalidad = '10')")
            Sql("insert into tbl_catmotivocancelacion (iIdMotivoCancelacion, cNombre, bActivo) select 1, 'A PETICION DEL TUTOR', true where not exists (select 1 from tbl_catmotivocancelacion)")
        End Sub

        Private Shared Function NssValido() As String
            Dim diez As String = "8" & New Random().Next(100000000, 999999999).ToString()
            Return diez & DigitoNss(diez)
        End Function

        <Fact>
        Public Sub Registro_AgregaLaSolicitudPendiente_DesdeElMenu()
            Catalogos()
            Dim curpNino As String = Curp("SOLA")
            Dim nss As String = NssValido()
            Try
                Using avisos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmAcciones = AbreDesdeMenu(Of Global.IxdeVio.frmAcciones)(main, "opcSolPenRegistro_Click")
                    Pulsa(frm, "btnAgregar")
                    LlenaSolicitud(frm, curpNino, nss)
                    Pulsa(frm, "btnAceptar")
                    Assert.Contains("La solicitud se registró correctamente.", avisos.Textos)
                End Using
                Assert.Equal(1, CInt(Sql("select CveEstatus from solicitudes where CURPNino = @p0", curpNino)))
                Assert.Equal(nss, CStr(Sql("select NSS from ninos where CURPNino = @p0", curpNino)))
            Finally
                Sql("delete from solicitudes where CURPNino = @p0", curpNino)
                Sql("delete from ninos where CURPNino = @p0", curpNino)
                Sql("delete from empresaasegurado where NSS = @p0", nss)
                Sql("delete from asegurados where NSS = @p0", nss)
            End Try
        End Sub

        <Fact>
        Public Sub Registro_SinCurpDelNino_NoSeGuarda()
            Catalogos()
            Dim nss As String = NssValido()
            Using avisos As New Avisos(), main As New Global.IxdeVio.frmMain()
                Dim frm As Global.IxdeVio.frmAcciones = AbreDesdeMenu(Of Global.IxdeVio.frmAcciones)(main, "opcSolPenRegistro_Click")
                Pulsa(frm, "btnAgregar")
                LlenaSolicitud(frm, "", nss)
                Pulsa(frm, "btnAceptar")
                Assert.DoesNotContain("La solicitud se registró correctamente.", avisos.Textos)
            End Using
            Assert.Equal(0, CInt(Sql("select count(*) from asegurados where NSS = @p0", nss)))
        End Sub

        ''' <summary>A pending request (status 1) of this year with its child and tutor; its folio as the form takes it.</summary>
        Private Shared Function Pendiente(ByVal folio As Integer, ByVal curpNino As String, ByVal nss As String) As String
            Sql("insert into asegurados (NSS, Nombre, ApellidoPaterno, ApellidoMaterno, Genero, CveEstatus, CveDelegacion, CveUnidadMedica, CURP, CorreoElectronico) " &
                "values (@p0, 'TUTORA', 'PENDIENTE', 'Z', 'M', 1, '99', '001', @p1, 'tutora@prueba.mx')", nss, Curp("TUPE"))
            Sql("insert into ninos (CURPNino, Nombre, ApellidoPaterno, ApellidoMaterno, FechaNacimiento, NSS, Genero, CveEstatus) values (@p0, 'NINO', 'PENDIENTE', 'Z', @p1, @p2, 'H', 1)",
                curpNino, Date.Today.AddMonths(-20), nss)
            Sql("insert into empresaasegurado (NSS, RegistroPatronal, RazonSocial, CveModalidad) values (@p0, '15412345108', 'EMPRESA', '10')", nss)
            Sql("insert into solicitudes (Anio, Folio, CURPNino, CveEstatus, FechaEmision) values (@p0, @p1, @p2, 1, now())", CShort(Date.Today.Year), folio, curpNino)
            Return "99Z999" & (Date.Today.Year Mod 100).ToString("00") & folio.ToString("0000")
        End Function

        Private Shared Sub BorraPendiente(ByVal curpNino As String, ByVal nss As String)
            Sql("delete from solicitudes where CURPNino = @p0", curpNino)
            Sql("delete from ninos where CURPNino = @p0", curpNino)
            Sql("delete from empresaasegurado where NSS = @p0", nss)
            Sql("delete from asegurados where NSS = @p0", nss)
        End Sub

        ''' <summary>Clicks a button as the user does: its tab shown first.</summary>
        Private Shared Sub Clic(ByVal frm As Form, ByVal boton As String)
            Dim b As Button = Busca(Of Button)(frm, boton)
            Dim c As Control = b.Parent
            Do Until c Is Nothing
                If TypeOf c Is TabPage Then CType(c.Parent, TabControl).SelectedTab = CType(c, TabPage)
                c = c.Parent
            Loop
            b.PerformClick()
        End Sub

        <Fact>
        Public Sub Tramitar_LaSolicitudPendientePasaAEnTramite()
            Catalogos()
            Dim curpNino As String = Curp("TRAA")
            Dim nss As String = NssValido()
            Dim folio As String = Pendiente(9302, curpNino, nss)
            Try
                Using avisos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmAcciones = AbreDesdeMenu(Of Global.IxdeVio.frmAcciones)(main, "opcSolPenRegistro_Click")
                    Texto(frm, "txtFolio", folio)
                    Clic(frm, "btnCambioEstado")
                    LlenaSolicitud(frm, curpNino, nss)
                    Clic(frm, "btnAceptar")
                    Assert.True(avisos.Textos.Contains("La solicitud se guardó correctamente."), String.Join(" | ", avisos.Textos))
                End Using
                Assert.Equal(2, CInt(Sql("select CveEstatus from solicitudes where CURPNino = @p0", curpNino)))
                Assert.NotNull(Sql("select FechaTramite from solicitudes where CURPNino = @p0", curpNino))
            Finally
                BorraPendiente(curpNino, nss)
            End Try
        End Sub

        <Fact>
        Public Sub Requisitos_SeImprimenConLosDatosDeLaSolicitud()
            Catalogos()
            Dim carpeta As String = IO.Path.Combine(IO.Path.GetTempPath(), "h22_req_" & Guid.NewGuid().ToString("N"))
            IO.Directory.CreateDirectory(carpeta)
            Environment.SetEnvironmentVariable("OFFICE_OUTPUT_DIR", carpeta)
            Environment.SetEnvironmentVariable("OPENOFFICE_OUTPUT_DIR", carpeta)
            Dim curpNino As String = Curp("REQA")
            Dim nss As String = NssValido()
            Dim folio As String = Pendiente(9304, curpNino, nss)
            Try
                Using avisos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmAcciones = AbreDesdeMenu(Of Global.IxdeVio.frmAcciones)(main, "opcSolPenRegistro_Click")
                    Texto(frm, "txtFolio", folio)
                    Clic(frm, "btnNSolicitudInsc")
                    Assert.True(avisos.Textos.Count = 0, String.Join(" | ", avisos.Textos))
                End Using
                Dim archivos As String() = IO.Directory.GetFiles(carpeta, "rptRequisitos*.txt")
                Assert.Single(archivos)
                Dim salida As String = IO.File.ReadAllText(archivos(0))
                Assert.Contains("bookmark" & vbTab & "CURPNino" & vbTab & curpNino, salida)
                Assert.Contains("bookmark" & vbTab & "NSS" & vbTab & nss, salida)
            Finally
                BorraPendiente(curpNino, nss)
            End Try
        End Sub

        <Fact>
        Public Sub ExamenMedico_MuestraAlNinoYPideLosDatosDelMedico()
            Catalogos()
            Dim curpNino As String = Curp("EXAA")
            Dim nss As String = NssValido()
            Pendiente(9303, curpNino, nss)
            Try
                Using avisos As New Avisos(), frm As New Global.IxdeVio.frmExamenMedico()
                    Texto(frm, "txtCURPNino", curpNino)
                    frm.EstadoFormularioAcciones = "2"
                    frm.Show()
                    Assert.Equal("NINO PENDIENTE Z", Busca(Of TextBox)(frm, "txtNombreMenor").Text)
                    Assert.Equal(nss, Busca(Of TextBox)(frm, "txtNSSAsegurado").Text)

                    Clic(frm, "btnAcepatar")
                    Assert.Contains("Favor de capturar los campos obligatorios marcados con *.", avisos.Textos)
                    Assert.True(Busca(Of Label)(frm, "lblRequerido_NombreMedico").Visible)
                End Using
                Assert.Equal(0, CInt(Sql("select count(*) from examenmedico where CURPNino = @p0", curpNino)))
            Finally
                BorraPendiente(curpNino, nss)
            End Try
        End Sub

        <Fact>
        Public Sub VigenciaDeDerechos_ConsultaACentralPorNss()
            Catalogos()
            Dim proceso As Process = AyudaDBConfig.ArrancaCentral()
            ' The unit central knows (its header authorises the call).
            Sql("delete from unidad; insert into unidad (CveNumeroUnidad, CveDelegacion, CveEsquema, CveLocalidad, Nombre, Capacidad, CveSubdelegacion) values ('0001', '09', 'G', '01', 'GUARDERIA ORDINARIA 0001', 1, '01')")
            Try
                Using avisos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmAcciones = AbreDesdeMenu(Of Global.IxdeVio.frmAcciones)(main, "opcSolTramRegistro_Click")
                    Pulsa(frm, "btnAgregar")
                    Texto(frm, "txtANSS", "12345678901")
                    Clic(frm, "btnNVigenciaDerecho")
                    Assert.True(avisos.Textos.Contains("El asegurado cuenta con vigencia de derechos."), String.Join(" | ", avisos.Textos))
                    Assert.Equal("2015-03-01", Busca(Of TextBox)(frm, "txtACertificacionDerecho").Text)

                    Texto(frm, "txtANSS", "34567890123")
                    Clic(frm, "btnNVigenciaDerecho")
                    Assert.Contains("El asegurado no cuenta con vigencia de derechos.", avisos.Textos)

                    Texto(frm, "txtANSS", "123")
                    Clic(frm, "btnNVigenciaDerecho")
                    Assert.Contains("Favor de capturar el NSS del asegurado.", avisos.Textos)
                End Using
            Finally
                Sql("delete from unidad")
                If proceso IsNot Nothing Then proceso.Kill() : proceso.WaitForExit()
            End Try
        End Sub

    End Class

End Namespace
