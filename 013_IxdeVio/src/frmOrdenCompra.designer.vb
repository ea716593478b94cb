<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOrdenCompra
    Inherits AbstractForm

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnSalirTab2 As System.Windows.Forms.Button

    Friend WithEvents btnGenerarOrdenCompra As System.Windows.Forms.Button

    Friend WithEvents tbcOrdenesCompra As System.Windows.Forms.TabControl

    Friend WithEvents tbpGenerarOrdenesCompra As System.Windows.Forms.TabPage

    Friend WithEvents gpbMinutasRDS As System.Windows.Forms.GroupBox

    Friend WithEvents gpbOpcionesSurtido As System.Windows.Forms.GroupBox

    Friend WithEvents rdbOpcionSurtido2 As System.Windows.Forms.RadioButton

    Friend WithEvents rdbOpcionSurtido3 As System.Windows.Forms.RadioButton

    Friend WithEvents rdbOpcionSurtido1 As System.Windows.Forms.RadioButton

    Friend WithEvents tbpCerrarOrdenesCompra As System.Windows.Forms.TabPage

    Friend WithEvents btnCerarOrdenCompra As System.Windows.Forms.Button

    Friend WithEvents gpbGruposAlimenticios As System.Windows.Forms.GroupBox

    Friend WithEvents gpbOrdenesCompra As System.Windows.Forms.GroupBox

    Friend WithEvents gpbPeriodoOrdenesCompra As System.Windows.Forms.GroupBox

    Friend WithEvents dtpFechaInicioOC As System.Windows.Forms.DateTimePicker

    Friend WithEvents dtpFechaFinOC As System.Windows.Forms.DateTimePicker

    Friend WithEvents gpbInformacionOrdenCompra As System.Windows.Forms.GroupBox

    Friend WithEvents dgvGruposAlimenticios As System.Windows.Forms.DataGridView

    Friend WithEvents btnGuardarDatos As System.Windows.Forms.Button

    Friend WithEvents dgvOrdenesCompra As System.Windows.Forms.DataGridView

    Friend WithEvents btnIniciarEdicionCantidades As System.Windows.Forms.Button

    Friend WithEvents btnCancelarEdicion As System.Windows.Forms.Button

    Friend WithEvents gpbPeriodoMinutasDesarrolladas As System.Windows.Forms.GroupBox

    Friend WithEvents dtpFechaInicioMinutas As System.Windows.Forms.DateTimePicker

    Friend WithEvents dtpFechaFinMinutas As System.Windows.Forms.DateTimePicker

    Friend WithEvents lblEt1 As System.Windows.Forms.Label

    Friend WithEvents Label2 As System.Windows.Forms.Label

    Friend WithEvents lblEt2 As System.Windows.Forms.Label

    Friend WithEvents Label1 As System.Windows.Forms.Label

    Friend WithEvents dgvMinutasDesarrolladas As System.Windows.Forms.DataGridView

    Friend WithEvents TabPage As System.Windows.Forms.TabPage

    Friend WithEvents gpbInformacionProveedor As System.Windows.Forms.GroupBox

    Friend WithEvents lblGiro As System.Windows.Forms.Label

    Friend WithEvents lblCedEmpadronamiento As System.Windows.Forms.Label

    Friend WithEvents lblRFC As System.Windows.Forms.Label

    Friend WithEvents lblDomicilio As System.Windows.Forms.Label

    Friend WithEvents lblEtRepresentante As System.Windows.Forms.Label

    Friend WithEvents lblETEmpresa As System.Windows.Forms.Label

    Friend WithEvents lblTotalImporte As System.Windows.Forms.Label

    Friend WithEvents lblEtiquetaTotal As System.Windows.Forms.Label

    Friend WithEvents dgvDetalleOrdenCompra As System.Windows.Forms.DataGridView

    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn

    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn

    Friend WithEvents gpbAccionProveedor As System.Windows.Forms.GroupBox

    Friend WithEvents btnAgregarProveedor As System.Windows.Forms.Button

    Friend WithEvents btnModificarProveedor As System.Windows.Forms.Button

    Friend WithEvents btnConsultarProveedor As System.Windows.Forms.Button

    Friend WithEvents gpbProveedores As System.Windows.Forms.GroupBox

    Friend WithEvents dgvProveedores As System.Windows.Forms.DataGridView

    Friend WithEvents btnEliminarProveedor As System.Windows.Forms.Button

    Friend WithEvents lblEmpresaBuscada As System.Windows.Forms.Label

    Friend WithEvents gpbBuscadorProveedores As System.Windows.Forms.GroupBox

    Friend WithEvents btnBuscaProvvedor As System.Windows.Forms.Button

    Friend WithEvents txtDomicilio As TextValidator

    Friend WithEvents txtGiro As TextValidator

    Friend WithEvents txtRepresentante As TextValidator

    Friend WithEvents txtEmpresa As TextValidator

    Friend WithEvents txtRFC As TextValidator

    Friend WithEvents txtCedEmpadronamiento As TextValidator

    Friend WithEvents btnSalirTab1 As System.Windows.Forms.Button

    Friend WithEvents btnLimpiarCamposProveedor As System.Windows.Forms.Button

    Friend WithEvents btnSalirTab3 As System.Windows.Forms.Button

    Friend WithEvents btnAceptarProveedor As System.Windows.Forms.Button

    Friend WithEvents txtBuscadorRFC As TextValidator

    Friend WithEvents IdOrdenCompraDetalleColumn As System.Windows.Forms.DataGridViewTextBoxColumn

    Friend WithEvents IngredienteColumn As System.Windows.Forms.DataGridViewTextBoxColumn

    Friend WithEvents UnidadMedidaColumn As System.Windows.Forms.DataGridViewTextBoxColumn

    Friend WithEvents CantUtilizarLunesColumn As System.Windows.Forms.DataGridViewTextBoxColumn

    Friend WithEvents CantUtilizarMartesColumn As System.Windows.Forms.DataGridViewTextBoxColumn

    Friend WithEvents CantUtilizarMiércolesColumn As System.Windows.Forms.DataGridViewTextBoxColumn

    Friend WithEvents CantUtilizarJuevesColumn As System.Windows.Forms.DataGridViewTextBoxColumn

    Friend WithEvents CantUtilizarViernesColumn As System.Windows.Forms.DataGridViewTextBoxColumn

    Friend WithEvents CantTotalColumn As System.Windows.Forms.DataGridViewTextBoxColumn

    Friend WithEvents CantPresentaciónColumn As System.Windows.Forms.DataGridViewTextBoxColumn

    Friend WithEvents CantSurtidaColumn As System.Windows.Forms.DataGridViewTextBoxColumn

    Friend WithEvents CantRecibidaColumn As System.Windows.Forms.DataGridViewTextBoxColumn

    Friend WithEvents CostoUnitarioPresentacionColumn As System.Windows.Forms.DataGridViewTextBoxColumn

    Friend WithEvents CostoTotalColumn As System.Windows.Forms.DataGridViewTextBoxColumn

    Friend WithEvents ObservacionesColumn As System.Windows.Forms.DataGridViewTextBoxColumn

    Friend WithEvents ProveedorColumn As System.Windows.Forms.DataGridViewComboBoxColumn

    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn

    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn

    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn

    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn

    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewCheckBoxColumn

    Friend WithEvents lblNoAplica As System.Windows.Forms.Label

    Friend WithEvents lblAplicado As System.Windows.Forms.Label

    Friend WithEvents lblColorOrange As System.Windows.Forms.Label

    Friend WithEvents lblColorGreen As System.Windows.Forms.Label
End Class
