' Lets the user pick a supplier from a grid filtered by company, RFC and business line, then
' writes the chosen row's first-column value into the owning purchase-order form's RFC box. On
' load the full list of non-deleted suppliers is shown. Each filter box change updates the shared
' _proveedorParametro and re-queries with all three filters at once, so the filters combine. Every
' query runs the command for the whole catalog and filters it in memory.
Option Compare Text
Imports BELDETOR.Command.Placa.OrdenCompra
Imports BELDETOR.Dto
Imports System.Windows.Forms
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Framework
Imports BELDETOR.Command
Public Class frmBuscaProveedorRFC
    ''' <summary>
    ''' Holds the current filter values shared by the three TextChanged handlers; an empty box is
    ''' stored as Nothing so that its filter is skipped.
    ''' </summary>
    Dim _proveedorParametro As New Pca_CatProveedorDto

    ''' <summary>
    ''' Empty strings disable every filter, so only deleted suppliers are left out.
    ''' </summary>
    Private Sub frmBuscaProveedorRFC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim lstProveedor As List(Of Pca_CatProveedorDto) = ObtenerListaProveedores("", "", "")
        LlenarDataGridViewProveedores(lstProveedor)
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' A double-click goes through the same selection path as the Accept button.
    ''' </summary>
    Private Sub dgvBuscaProveedor_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvBuscaProveedor.DoubleClick
        btnAceptar_Click(sender, e)
    End Sub

    Private Sub txtBuscadorEmpresa_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBuscadorEmpresa.TextChanged
        ' Option Compare Text makes this equality case-insensitive. If "ACME" is stored and the
        ' box holds "acme", they compare equal and no new query runs. An empty box also equals a
        ' stored Nothing.
        If Not txtBuscadorEmpresa.Text.ToLower = _proveedorParametro.cEmpresa Then
            _proveedorParametro.cEmpresa = IIf(txtBuscadorEmpresa.Text = "", Nothing, txtBuscadorEmpresa.Text.ToUpper)
            Dim lstProveedor As List(Of Pca_CatProveedorDto) = ObtenerListaProveedores(_proveedorParametro.cEmpresa, _proveedorParametro.cRFC, _proveedorParametro.cGiro)
            LlenarDataGridViewProveedores(lstProveedor)
        End If
    End Sub

    Private Sub txtBuscadorRFC_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBuscadorRFC.TextChanged
        ' Same pattern as the company filter, applied to the RFC value.
        If Not txtBuscadorRFC.Text.ToLower = _proveedorParametro.cRFC Then
            _proveedorParametro.cRFC = IIf(txtBuscadorRFC.Text = "", Nothing, txtBuscadorRFC.Text.ToUpper)
            Dim lstProveedor As List(Of Pca_CatProveedorDto) = ObtenerListaProveedores(_proveedorParametro.cEmpresa, _proveedorParametro.cRFC, _proveedorParametro.cGiro)
            LlenarDataGridViewProveedores(lstProveedor)
        End If
    End Sub

    Private Sub txtBuscadorGiro_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBuscadorGiro.TextChanged
        ' Same pattern as the company filter, applied to the business-line value.
        If Not txtBuscadorGiro.Text.ToLower = _proveedorParametro.cGiro Then
            _proveedorParametro.cGiro = IIf(txtBuscadorGiro.Text = "", Nothing, txtBuscadorGiro.Text.ToUpper)
            Dim lstProveedor As List(Of Pca_CatProveedorDto) = ObtenerListaProveedores(_proveedorParametro.cEmpresa, _proveedorParametro.cRFC, _proveedorParametro.cGiro)
            LlenarDataGridViewProveedores(lstProveedor)
        End If
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Try

            If dgvBuscaProveedor.RowCount > 0 Then
                If dgvBuscaProveedor.CurrentRow.Index >= 0 Then

                    ' Reads column 0 of the current row and converts it to Integer; a non-numeric
                    ' value throws, and the Catch rewraps that error.
                    Dim pRfc As Integer = Trim(dgvBuscaProveedor(0, dgvBuscaProveedor.CurrentRow.Index).Value)


                    ' The form must have been shown with a frmOrdenCompra as its Owner for this
                    ' assignment and the next line to work.
                    Dim frm As frmOrdenCompra = Me.Owner
                    frm.txtBuscadorRFC.Text = pRfc

                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ' Rethrows with the handler name and the full text of the original exception.
            Throw New Exception("btnAceptar :" & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Every call fetches the complete supplier catalog through the command; no filtering happens
    ''' in the command itself.
    ''' </summary>
    Private Function ObtenerListaProveedores(ByVal empresa As String, ByVal rfc As String, ByVal giro As String) As List(Of Pca_CatProveedorDto)
        Dim cmdProveedor As New PlacaObtenerProveedoresCmd
        errores = cmdProveedor.Execute
        ' On errors, shows either the error form or the validation form depending on severity,
        ' then returns Nothing, which leaves the grid with no data source.
        If errores.Count > 0 Then
            If ErrorHandler.HasFatalErrors(errores) Then
                errores.OrderBySeverity()
                RedirectToErrorForm("Búsqueda de Proveedores por Empresa, RFC o Giro", "- Ordenes de Compra :", errores)
            Else
                RedirectToValidationForm("Búsqueda de Proveedores por Empresa, RFC o Giro", "- Ordenes de Compra :", errores)
            End If
            Return Nothing
        End If
        Dim lstProveedor As List(Of Pca_CatProveedorDto) = cmdProveedor.GetResult
        ' Each non-empty filter narrows the previous result, so empresa "AC" plus rfc "X" keeps
        ' only rows matching both. Contains compares ordinally and ignores Option Compare Text,
        ' which is why the handlers pass uppercased text.
        If Not String.IsNullOrEmpty(empresa) Then lstProveedor = lstProveedor.Where(Function(p) p.cEmpresa.Contains(empresa) And
                                                                                       p.bEliminado = False).ToList
        If Not String.IsNullOrEmpty(rfc) Then lstProveedor = lstProveedor.Where(Function(p) p.cRFC.Contains(rfc) And
                                                                                       p.bEliminado = False).ToList
        If Not String.IsNullOrEmpty(giro) Then lstProveedor = lstProveedor.Where(Function(p) p.cGiro.Contains(giro) And
                                                                                       p.bEliminado = False).ToList
        ' This final pass drops deleted suppliers even when no filter was applied.
        Return lstProveedor.Where(Function(p) p.bEliminado = False).ToList
    End Function

    Private Sub LlenarDataGridViewProveedores(ByVal proveedores As List(Of Pca_CatProveedorDto))
        ' Only the columns defined in the designer are shown, so column 0 must hold the value that
        ' Accept reads.
        Me.dgvBuscaProveedor.AutoGenerateColumns = False
        Me.dgvBuscaProveedor.DataSource = proveedores
    End Sub

End Class
