Imports System.Linq
Imports System.Windows.Forms
Imports Xunit

Namespace Solicitudes

    ''' <summary>
    ''' frmAcciones as frmMain opens it from Solicitudes Pendientes › Registro: registering,
    ''' cancelling a request and moving it on, against the SQL Server stand-in.
    ''' </summary>
    Public Class AccionesTests

        ''' <summary>A CURP that passes the field's check (birth date 200101, sex H).</summary>
        Private Shared Function Curp(ByVal inicio As String) As String
            Dim r As New Random()
            Return inicio & "200101H" & New String(Enumerable.Range(0, 5).Select(Function(i) ChrW(AscW("A"c) + r.Next(26))).ToArray()) & "0" & r.Next(10).ToString()
        End Function

        Private Shared Sub Texto(ByVal frm As Form, ByVal nombre As String, ByVal valor As String)
            Busca(Of TextBox)(frm, nombre).Text = valor
        End Sub

        ''' <summary>The request's fields that the form requires, all valid.</summary>
        Private Shared Sub LlenaSolicitud(ByVal frm As Form, ByVal curpNino As String, ByVal nss As String)
            Texto(frm, "txtNCURP", curpNino)
            Texto(frm, "txtNNombre", "NINO")
            Texto(frm, "txtNApellidoPaterno", "SOLICITUD")
            Busca(Of DateTimePicker)(frm, "dtNFechaNacimiento").Value = Date.Today.AddMonths(-20)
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
            Texto(frm, "txtERegistroPatronal", "Y5412345104")
            Texto(frm, "txtECalle", "CALLE")
            Texto(frm, "txtENumeroExterior", "2")
            Texto(frm, "txtEColonia", "CENTRO")
            Texto(frm, "txtECodigoPostal", "06000")
            Texto(frm, "txtETelefono", "5555555556")
        End Sub

        Private Shared Function NssValido() As String
            Dim diez As String = "8" & New Random().Next(100000000, 999999999).ToString()
            Return diez & DigitoNss(diez)
        End Function

        <Fact>
        Public Sub Registro_AgregaLaSolicitudPendiente_DesdeElMenu()
            Unidad()
            FilaUnidad()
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
            Unidad()
            FilaUnidad()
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

    End Class

End Namespace
