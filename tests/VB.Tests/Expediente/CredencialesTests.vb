Imports System.Linq
Imports System.Windows.Forms
Imports Xunit

Namespace Expediente

    ''' <summary>Credenciales (frmEmisionCredencial): an authorised person's credential cancelled and a new one issued in its place.</summary>
    Public Class CredencialesTests

        <Fact>
        Public Sub Credencial_AlCancelarseSeEmiteOtra_SoloConCredencialesExistentes()
            Unidad()
            Dim curp As String = Nino(Date.Today.AddMonths(-2))
            Dim cve As String = Autorizado(curp)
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
                    GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, New Object() {EventArgs.Empty})
                    Pulsa(frm, "btnCancelarCredencial")
                    Assert.Equal({"No existen credenciales para este CURP.",
                                  "Se cancelará la credencial, ¿está seguro que desea continuar?"}, dialogos.Textos.Select(Function(t) t.Trim()).ToArray())
                End Using
                ' The cancelled one stays with status 8; a new one (status 7, printable) replaces it.
                Assert.Equal("2-2-8-false,3-2-7-true", CStr(Sql("select string_agg(Folio || '-' || CveTipoPersona || '-' || CveEstatus || '-' || PuedeImprimirse, ',' order by Folio) from credenciales where CURPNino = @p0", curp)))
                Assert.Equal(cve, CStr(Sql("select CvePersonaAutorizada from credencialresponsable where CURPNino = @p0 and Folio = 3", curp)))
            Finally
                Borra(curp)
            End Try
        End Sub

    End Class

End Namespace
