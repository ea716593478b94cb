Imports System.Linq
Imports System.Windows.Forms
Imports Xunit

Namespace Expediente

    ''' <summary>Credenciales (frmEmisionCredencial): an authorised person's credential cancelled, the tutor's issued.</summary>
    Public Class CredencialesTests

        <Fact>
        Public Sub Credencial_SeCancelaLaDelAutorizado_YSeEmiteLaDelTutor()
            Unidad()
            Dim curp As String = Nino(Date.Today.AddMonths(-2))
            Autorizado(curp)
            Try
                Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    dialogos.Responde = Function(f As Form) Si(dialogos, f)
                    Dim frm As Global.IxdeVio.frmEmisionCredencial = AbreDesdeMenu(Of Global.IxdeVio.frmEmisionCredencial)(main, "opcExpCredenciales_Click")
                    Busca(Of TextBox)(frm, "txtCurp").Text = "NOEX200101HDFZZZ09"
                    Pulsa(frm, "btnVerCredencial")
                    Busca(Of TextBox)(frm, "txtCurp").Text = curp
                    Pulsa(frm, "btnVerCredencial")
                    ' Row 0 is the tutor's (no credential yet), row 1 the authorised person's (active).
                    Dim grid As DataGridView = Busca(Of DataGridView)(frm, "dgvCredenciales")
                    grid.CurrentCell = grid(0, 1)
                    Pulsa(frm, "btnCancelarCredencial")
                    Assert.Equal(8S, CShort(Sql("select CveEstatus from credenciales where CURPNino = @p0 and Folio = 2", curp)))

                    grid.CurrentCell = grid(0, 0)
                    Pulsa(frm, "btnCrearCredencial")
                    Assert.Equal({"No existen credenciales para este CURP.",
                                  "Se cancelará la credencial, ¿está seguro que desea continuar?"}, dialogos.Textos.Take(2).Select(Function(t) t.Trim()).ToArray())
                End Using
                Assert.Equal(1L, CLng(Sql("select count(*) from credenciales where CURPNino = @p0 and CveTipoPersona = 1 and CveEstatus = 7 and PuedeImprimirse", curp)))
            Finally
                Borra(curp)
            End Try
        End Sub

    End Class

End Namespace
