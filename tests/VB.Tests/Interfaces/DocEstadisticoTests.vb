Imports System.Data
Imports System.IO
Imports System.Windows.Forms
Imports Xunit

Namespace Interfaces

    ''' <summary>
    ''' Interfaces › Documentos Estadísticos (frmDocEstadistico): the checks before a send and the
    ''' reprint of an earlier send's receipts, against the SQL Server stand-in, the database and the
    ''' report stand-ins.
    ''' </summary>
    Public Class DocEstadisticoTests
        Implements IDisposable

        Private ReadOnly carpeta As String = Path.Combine(Path.GetTempPath(), "h24_interfaces_" & Guid.NewGuid().ToString("N"))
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

        <Fact>
        Public Sub VistaPrevia_ReimprimeElReciboDeAsistencia()
            Ejecuta({"insert into bitacoraenvios (Fecha_Envio, MesInfo, TipoDocumento, Folio, Estatus) values ('2006-02-03', '200601', '01', 'EST-H24', 1)",
                     "insert into bitacoraenvios (Fecha_Envio, MesInfo, TipoDocumento, Folio, Estatus) values ('2006-02-03', '200601', '02', 'ASI-H24', 1)"})
            Using dialogos As New Dialogos(), frm As Global.IxdeVio.frmMain = MainIniciado()
                Dim doc As Global.IxdeVio.frmDocEstadistico = AbreDocEstadistico(frm)
                Dim envios As DataGridView = Busca(Of DataGridView)(doc, "dgEnvios")
                Dim fila As DataGridViewRow = envios.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(CType(r.DataBoundItem, DataRowView)("sMesInfo")) = "200601")
                envios.CurrentCell = fila.Cells(0)
                Busca(Of Button)(doc, "btnVistaPrevia").PerformClick()
                Dim recibo As String = File.ReadAllText(Path.Combine(carpeta, "ReciboAsistencia.doc.txt"))
                Assert.Contains("bookmark" & vbTab & "Recibo" & vbTab & "ASI-H24", recibo)
                Assert.Contains("Los acuses se generaron exitosamente", dialogos.Textos)

                ' The Word path, taken where OpenOffice is not installed.
                File.Delete(Path.Combine(carpeta, "ReciboAsistencia.doc.txt"))
                doc.ImpresionReporteAsistencia("ASI-H24", "03/02/2006")
                Assert.Contains("bookmark" & vbTab & "Recibo" & vbTab & "ASI-H24", File.ReadAllText(Path.Combine(carpeta, "ReciboAsistencia.doc.txt")))
            End Using
        End Sub

    End Class

End Namespace
