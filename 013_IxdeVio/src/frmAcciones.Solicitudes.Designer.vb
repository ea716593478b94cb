Partial Class frmAcciones
    Inherits IxdeVio.AbstractForm

    Friend WithEvents gbAcciones As System.Windows.Forms.GroupBox
    Friend WithEvents btnConsultar As System.Windows.Forms.Button
    Friend WithEvents btnModificar As System.Windows.Forms.Button
    Friend WithEvents btnAgregar As System.Windows.Forms.Button
    Friend WithEvents btnEliminar As System.Windows.Forms.Button
    Friend WithEvents btnCambioEstado As System.Windows.Forms.Button

    Friend WithEvents gbFolio As System.Windows.Forms.GroupBox
    Friend WithEvents txtFolio As IxdeVio.TextValidator
    Friend WithEvents btnBuscaFolio As System.Windows.Forms.Button
    Friend WithEvents lblNombreMenor As System.Windows.Forms.Label

    Friend WithEvents tcAcciones As System.Windows.Forms.TabControl
    Friend WithEvents tbSolicitudes As System.Windows.Forms.TabPage
    Friend WithEvents tbNino As System.Windows.Forms.TabPage
    Friend WithEvents tbAsegurado As System.Windows.Forms.TabPage
    Friend WithEvents tbEmpresaAsegurado As System.Windows.Forms.TabPage

    Friend WithEvents gbDgvSSolicitudes As System.Windows.Forms.GroupBox
    Friend WithEvents dgvSSolicitudes As System.Windows.Forms.DataGridView
    Friend WithEvents gbSObservaciones As System.Windows.Forms.GroupBox
    Friend WithEvents lblSFechaEmision As System.Windows.Forms.Label
    Friend WithEvents txtSFechaEmision As System.Windows.Forms.TextBox
    Friend WithEvents lblSObservaciones As System.Windows.Forms.Label
    Friend WithEvents txtSObservaciones As IxdeVio.TextValidator
    Friend WithEvents gbSFechaSolicitud As System.Windows.Forms.GroupBox
    Friend WithEvents pnSFechaNotificacion As System.Windows.Forms.Panel
    Friend WithEvents lblSFechaNotificacion As System.Windows.Forms.Label
    Friend WithEvents dtSFechaNotificacion As System.Windows.Forms.DateTimePicker
    Friend WithEvents pnSFechaLimite As System.Windows.Forms.Panel
    Friend WithEvents lblSFechaLimite As System.Windows.Forms.Label
    Friend WithEvents dtSFechaLimite As System.Windows.Forms.DateTimePicker
    Friend WithEvents pnSFechaInscripcion As System.Windows.Forms.Panel
    Friend WithEvents lblSFechaInscripcion As System.Windows.Forms.Label
    Friend WithEvents dtSFechaInscripcion As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblSFechaPlatica As System.Windows.Forms.Label
    Friend WithEvents dtSFechaPlatica As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnLimpiar As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents gbEEmpresa As System.Windows.Forms.GroupBox
    Friend WithEvents lblERegistroPatronal As System.Windows.Forms.Label
    Friend WithEvents txtERegistroPatronal As IxdeVio.TextValidator
    Friend WithEvents lblERazonSocial As System.Windows.Forms.Label
    Friend WithEvents txtERazonSocial As IxdeVio.TextValidator
    Friend WithEvents lblACveDesscripcion As System.Windows.Forms.Label
    Friend WithEvents txtECveAdscripcion As IxdeVio.TextValidator
    Friend WithEvents lblEMatricula As System.Windows.Forms.Label
    Friend WithEvents txtEMatricula As IxdeVio.TextValidator
    Friend WithEvents lblEModalidad As System.Windows.Forms.Label
    Friend WithEvents txtEModalidad As System.Windows.Forms.TextBox
    Friend WithEvents lblEPuesto As System.Windows.Forms.Label
    Friend WithEvents txtEPuesto As IxdeVio.TextValidator
    Friend WithEvents lblETelefono As System.Windows.Forms.Label
    Friend WithEvents txtETelefono As IxdeVio.TextValidator
    Friend WithEvents lblEExtension As System.Windows.Forms.Label
    Friend WithEvents txtEExtension As IxdeVio.TextValidator
    Friend WithEvents lblECalle As System.Windows.Forms.Label
    Friend WithEvents txtECalle As IxdeVio.TextValidator
    Friend WithEvents lblENumExterior As System.Windows.Forms.Label
    Friend WithEvents txtENumeroExterior As IxdeVio.TextValidator
    Friend WithEvents lblENumeroInterior As System.Windows.Forms.Label
    Friend WithEvents txtENumeroInterior As IxdeVio.TextValidator
    Friend WithEvents lblECP As System.Windows.Forms.Label
    Friend WithEvents txtECodigoPostal As IxdeVio.TextValidator
    Friend WithEvents lblEColonia As System.Windows.Forms.Label
    Friend WithEvents txtEColonia As IxdeVio.TextValidator
    Friend WithEvents lblEEntidadFederativa As System.Windows.Forms.Label
    Friend WithEvents cbEEntidadFederativa As System.Windows.Forms.ComboBox
    Friend WithEvents lblEDelegacionMunicipio As System.Windows.Forms.Label
    Friend WithEvents cbEMunicipio As System.Windows.Forms.ComboBox
    Friend WithEvents lblEHorarioTrab As System.Windows.Forms.Label
End Class
