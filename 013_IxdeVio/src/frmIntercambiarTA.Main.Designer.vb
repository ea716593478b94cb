Partial Class frmIntercambiarTA
    Inherits IxdeVio.AbstractForm

    ''' <summary>
    ''' The form's main designer part: InitializeComponent creates the 412 controls that the other
    ''' designer files declare, sets up those they leave out (the menu grid tlpMenus, menus 38
    ''' to 40 as menu 37, the lists, combos and buttons), and runs InitializeComponentPart2 to Part7
    ''' (Part2 sets up menu 38's labels from lblNumeroMenu38's alignment on).
    ''' </summary>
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnGuardarCambiosMD = New System.Windows.Forms.Button()
        Me.btnGuardarCambiosTA = New System.Windows.Forms.Button()
        Me.btnGuardarSinIntercambio = New System.Windows.Forms.Button()
        Me.btnLimpiar = New System.Windows.Forms.Button()
        Me.btnVistaPrevia = New System.Windows.Forms.Button()
        Me.cbxRegimenes = New System.Windows.Forms.ComboBox()
        Me.cbxTiemposAlimentacion = New System.Windows.Forms.ComboBox()
        Me.dgvMinutasDesarrolladas = New System.Windows.Forms.DataGridView()
        Me.gbxMinutasDesarrolladas = New System.Windows.Forms.GroupBox()
        Me.gbxRegimenTiempoAlimentacion = New System.Windows.Forms.GroupBox()
        Me.lblC1 = New System.Windows.Forms.Label()
        Me.lblC10 = New System.Windows.Forms.Label()
        Me.lblC11 = New System.Windows.Forms.Label()
        Me.lblC12 = New System.Windows.Forms.Label()
        Me.lblC13 = New System.Windows.Forms.Label()
        Me.lblC14 = New System.Windows.Forms.Label()
        Me.lblC15 = New System.Windows.Forms.Label()
        Me.lblC16 = New System.Windows.Forms.Label()
        Me.lblC17 = New System.Windows.Forms.Label()
        Me.lblC18 = New System.Windows.Forms.Label()
        Me.lblC19 = New System.Windows.Forms.Label()
        Me.lblC2 = New System.Windows.Forms.Label()
        Me.lblC20 = New System.Windows.Forms.Label()
        Me.lblC21 = New System.Windows.Forms.Label()
        Me.lblC22 = New System.Windows.Forms.Label()
        Me.lblC23 = New System.Windows.Forms.Label()
        Me.lblC24 = New System.Windows.Forms.Label()
        Me.lblC25 = New System.Windows.Forms.Label()
        Me.lblC26 = New System.Windows.Forms.Label()
        Me.lblC27 = New System.Windows.Forms.Label()
        Me.lblC28 = New System.Windows.Forms.Label()
        Me.lblC29 = New System.Windows.Forms.Label()
        Me.lblC3 = New System.Windows.Forms.Label()
        Me.lblC30 = New System.Windows.Forms.Label()
        Me.lblC31 = New System.Windows.Forms.Label()
        Me.lblC32 = New System.Windows.Forms.Label()
        Me.lblC33 = New System.Windows.Forms.Label()
        Me.lblC34 = New System.Windows.Forms.Label()
        Me.lblC35 = New System.Windows.Forms.Label()
        Me.lblC36 = New System.Windows.Forms.Label()
        Me.lblC37 = New System.Windows.Forms.Label()
        Me.lblC38 = New System.Windows.Forms.Label()
        Me.lblC39 = New System.Windows.Forms.Label()
        Me.lblC4 = New System.Windows.Forms.Label()
        Me.lblC40 = New System.Windows.Forms.Label()
        Me.lblC5 = New System.Windows.Forms.Label()
        Me.lblC6 = New System.Windows.Forms.Label()
        Me.lblC7 = New System.Windows.Forms.Label()
        Me.lblC8 = New System.Windows.Forms.Label()
        Me.lblC9 = New System.Windows.Forms.Label()
        Me.lblD1 = New System.Windows.Forms.Label()
        Me.lblD10 = New System.Windows.Forms.Label()
        Me.lblD11 = New System.Windows.Forms.Label()
        Me.lblD12 = New System.Windows.Forms.Label()
        Me.lblD13 = New System.Windows.Forms.Label()
        Me.lblD14 = New System.Windows.Forms.Label()
        Me.lblD15 = New System.Windows.Forms.Label()
        Me.lblD16 = New System.Windows.Forms.Label()
        Me.lblD17 = New System.Windows.Forms.Label()
        Me.lblD18 = New System.Windows.Forms.Label()
        Me.lblD19 = New System.Windows.Forms.Label()
        Me.lblD2 = New System.Windows.Forms.Label()
        Me.lblD20 = New System.Windows.Forms.Label()
        Me.lblD21 = New System.Windows.Forms.Label()
        Me.lblD22 = New System.Windows.Forms.Label()
        Me.lblD23 = New System.Windows.Forms.Label()
        Me.lblD24 = New System.Windows.Forms.Label()
        Me.lblD25 = New System.Windows.Forms.Label()
        Me.lblD26 = New System.Windows.Forms.Label()
        Me.lblD27 = New System.Windows.Forms.Label()
        Me.lblD28 = New System.Windows.Forms.Label()
        Me.lblD29 = New System.Windows.Forms.Label()
        Me.lblD3 = New System.Windows.Forms.Label()
        Me.lblD30 = New System.Windows.Forms.Label()
        Me.lblD31 = New System.Windows.Forms.Label()
        Me.lblD32 = New System.Windows.Forms.Label()
        Me.lblD33 = New System.Windows.Forms.Label()
        Me.lblD34 = New System.Windows.Forms.Label()
        Me.lblD35 = New System.Windows.Forms.Label()
        Me.lblD36 = New System.Windows.Forms.Label()
        Me.lblD37 = New System.Windows.Forms.Label()
        Me.lblD38 = New System.Windows.Forms.Label()
        Me.lblD39 = New System.Windows.Forms.Label()
        Me.lblD4 = New System.Windows.Forms.Label()
        Me.lblD40 = New System.Windows.Forms.Label()
        Me.lblD5 = New System.Windows.Forms.Label()
        Me.lblD6 = New System.Windows.Forms.Label()
        Me.lblD7 = New System.Windows.Forms.Label()
        Me.lblD8 = New System.Windows.Forms.Label()
        Me.lblD9 = New System.Windows.Forms.Label()
        Me.lblIndicadores = New System.Windows.Forms.Label()
        Me.lblKilocaloriasMenu1 = New System.Windows.Forms.Label()
        Me.lblKilocaloriasMenu10 = New System.Windows.Forms.Label()
        Me.lblKilocaloriasMenu11 = New System.Windows.Forms.Label()
        Me.lblKilocaloriasMenu12 = New System.Windows.Forms.Label()
        Me.lblKilocaloriasMenu13 = New System.Windows.Forms.Label()
        Me.lblKilocaloriasMenu14 = New System.Windows.Forms.Label()
        Me.lblKilocaloriasMenu15 = New System.Windows.Forms.Label()
        Me.lblKilocaloriasMenu16 = New System.Windows.Forms.Label()
        Me.lblKilocaloriasMenu17 = New System.Windows.Forms.Label()
        Me.lblKilocaloriasMenu18 = New System.Windows.Forms.Label()
        Me.lblKilocaloriasMenu19 = New System.Windows.Forms.Label()
        Me.lblKilocaloriasMenu2 = New System.Windows.Forms.Label()
        Me.lblKilocaloriasMenu20 = New System.Windows.Forms.Label()
        Me.lblKilocaloriasMenu21 = New System.Windows.Forms.Label()
        Me.lblKilocaloriasMenu22 = New System.Windows.Forms.Label()
        Me.lblKilocaloriasMenu23 = New System.Windows.Forms.Label()
        Me.lblKilocaloriasMenu24 = New System.Windows.Forms.Label()
        Me.lblKilocaloriasMenu25 = New System.Windows.Forms.Label()
        Me.lblKilocaloriasMenu26 = New System.Windows.Forms.Label()
        Me.lblKilocaloriasMenu27 = New System.Windows.Forms.Label()
        Me.lblKilocaloriasMenu28 = New System.Windows.Forms.Label()
        Me.lblKilocaloriasMenu29 = New System.Windows.Forms.Label()
        Me.lblKilocaloriasMenu3 = New System.Windows.Forms.Label()
        Me.lblKilocaloriasMenu30 = New System.Windows.Forms.Label()
        Me.lblKilocaloriasMenu31 = New System.Windows.Forms.Label()
        Me.lblKilocaloriasMenu32 = New System.Windows.Forms.Label()
        Me.lblKilocaloriasMenu33 = New System.Windows.Forms.Label()
        Me.lblKilocaloriasMenu34 = New System.Windows.Forms.Label()
        Me.lblKilocaloriasMenu35 = New System.Windows.Forms.Label()
        Me.lblKilocaloriasMenu36 = New System.Windows.Forms.Label()
        Me.lblKilocaloriasMenu37 = New System.Windows.Forms.Label()
        Me.lblKilocaloriasMenu38 = New System.Windows.Forms.Label()
        Me.lblKilocaloriasMenu39 = New System.Windows.Forms.Label()
        Me.lblKilocaloriasMenu4 = New System.Windows.Forms.Label()
        Me.lblKilocaloriasMenu40 = New System.Windows.Forms.Label()
        Me.lblKilocaloriasMenu5 = New System.Windows.Forms.Label()
        Me.lblKilocaloriasMenu6 = New System.Windows.Forms.Label()
        Me.lblKilocaloriasMenu7 = New System.Windows.Forms.Label()
        Me.lblKilocaloriasMenu8 = New System.Windows.Forms.Label()
        Me.lblKilocaloriasMenu9 = New System.Windows.Forms.Label()
        Me.lblM1 = New System.Windows.Forms.Label()
        Me.lblM10 = New System.Windows.Forms.Label()
        Me.lblM11 = New System.Windows.Forms.Label()
        Me.lblM12 = New System.Windows.Forms.Label()
        Me.lblM13 = New System.Windows.Forms.Label()
        Me.lblM14 = New System.Windows.Forms.Label()
        Me.lblM15 = New System.Windows.Forms.Label()
        Me.lblM16 = New System.Windows.Forms.Label()
        Me.lblM17 = New System.Windows.Forms.Label()
        Me.lblM18 = New System.Windows.Forms.Label()
        Me.lblM19 = New System.Windows.Forms.Label()
        Me.lblM2 = New System.Windows.Forms.Label()
        Me.lblM20 = New System.Windows.Forms.Label()
        Me.lblM21 = New System.Windows.Forms.Label()
        Me.lblM22 = New System.Windows.Forms.Label()
        Me.lblM23 = New System.Windows.Forms.Label()
        Me.lblM24 = New System.Windows.Forms.Label()
        Me.lblM25 = New System.Windows.Forms.Label()
        Me.lblM26 = New System.Windows.Forms.Label()
        Me.lblM27 = New System.Windows.Forms.Label()
        Me.lblM28 = New System.Windows.Forms.Label()
        Me.lblM29 = New System.Windows.Forms.Label()
        Me.lblM3 = New System.Windows.Forms.Label()
        Me.lblM30 = New System.Windows.Forms.Label()
        Me.lblM31 = New System.Windows.Forms.Label()
        Me.lblM32 = New System.Windows.Forms.Label()
        Me.lblM33 = New System.Windows.Forms.Label()
        Me.lblM34 = New System.Windows.Forms.Label()
        Me.lblM35 = New System.Windows.Forms.Label()
        Me.lblM36 = New System.Windows.Forms.Label()
        Me.lblM37 = New System.Windows.Forms.Label()
        Me.lblM38 = New System.Windows.Forms.Label()
        Me.lblM39 = New System.Windows.Forms.Label()
        Me.lblM4 = New System.Windows.Forms.Label()
        Me.lblM40 = New System.Windows.Forms.Label()
        Me.lblM5 = New System.Windows.Forms.Label()
        Me.lblM6 = New System.Windows.Forms.Label()
        Me.lblM7 = New System.Windows.Forms.Label()
        Me.lblM8 = New System.Windows.Forms.Label()
        Me.lblM9 = New System.Windows.Forms.Label()
        Me.lblMIC1 = New System.Windows.Forms.Label()
        Me.lblMIC10 = New System.Windows.Forms.Label()
        Me.lblMIC11 = New System.Windows.Forms.Label()
        Me.lblMIC12 = New System.Windows.Forms.Label()
        Me.lblMIC13 = New System.Windows.Forms.Label()
        Me.lblMIC14 = New System.Windows.Forms.Label()
        Me.lblMIC15 = New System.Windows.Forms.Label()
        Me.lblMIC16 = New System.Windows.Forms.Label()
        Me.lblMIC17 = New System.Windows.Forms.Label()
        Me.lblMIC18 = New System.Windows.Forms.Label()
        Me.lblMIC19 = New System.Windows.Forms.Label()
        Me.lblMIC2 = New System.Windows.Forms.Label()
        Me.lblMIC20 = New System.Windows.Forms.Label()
        Me.lblMIC21 = New System.Windows.Forms.Label()
        Me.lblMIC22 = New System.Windows.Forms.Label()
        Me.lblMIC23 = New System.Windows.Forms.Label()
        Me.lblMIC24 = New System.Windows.Forms.Label()
        Me.lblMIC25 = New System.Windows.Forms.Label()
        Me.lblMIC26 = New System.Windows.Forms.Label()
        Me.lblMIC27 = New System.Windows.Forms.Label()
        Me.lblMIC28 = New System.Windows.Forms.Label()
        Me.lblMIC29 = New System.Windows.Forms.Label()
        Me.lblMIC3 = New System.Windows.Forms.Label()
        Me.lblMIC30 = New System.Windows.Forms.Label()
        Me.lblMIC31 = New System.Windows.Forms.Label()
        Me.lblMIC32 = New System.Windows.Forms.Label()
        Me.lblMIC33 = New System.Windows.Forms.Label()
        Me.lblMIC34 = New System.Windows.Forms.Label()
        Me.lblMIC35 = New System.Windows.Forms.Label()
        Me.lblMIC36 = New System.Windows.Forms.Label()
        Me.lblMIC37 = New System.Windows.Forms.Label()
        Me.lblMIC38 = New System.Windows.Forms.Label()
        Me.lblMIC39 = New System.Windows.Forms.Label()
        Me.lblMIC4 = New System.Windows.Forms.Label()
        Me.lblMIC40 = New System.Windows.Forms.Label()
        Me.lblMIC5 = New System.Windows.Forms.Label()
        Me.lblMIC6 = New System.Windows.Forms.Label()
        Me.lblMIC7 = New System.Windows.Forms.Label()
        Me.lblMIC8 = New System.Windows.Forms.Label()
        Me.lblMIC9 = New System.Windows.Forms.Label()
        Me.lblMID1 = New System.Windows.Forms.Label()
        Me.lblMID10 = New System.Windows.Forms.Label()
        Me.lblMID11 = New System.Windows.Forms.Label()
        Me.lblMID12 = New System.Windows.Forms.Label()
        Me.lblMID13 = New System.Windows.Forms.Label()
        Me.lblMID14 = New System.Windows.Forms.Label()
        Me.lblMID15 = New System.Windows.Forms.Label()
        Me.lblMID16 = New System.Windows.Forms.Label()
        Me.lblMID17 = New System.Windows.Forms.Label()
        Me.lblMID18 = New System.Windows.Forms.Label()
        Me.lblMID19 = New System.Windows.Forms.Label()
        Me.lblMID2 = New System.Windows.Forms.Label()
        Me.lblMID20 = New System.Windows.Forms.Label()
        Me.lblMID21 = New System.Windows.Forms.Label()
        Me.lblMID22 = New System.Windows.Forms.Label()
        Me.lblMID23 = New System.Windows.Forms.Label()
        Me.lblMID24 = New System.Windows.Forms.Label()
        Me.lblMID25 = New System.Windows.Forms.Label()
        Me.lblMID26 = New System.Windows.Forms.Label()
        Me.lblMID27 = New System.Windows.Forms.Label()
        Me.lblMID28 = New System.Windows.Forms.Label()
        Me.lblMID29 = New System.Windows.Forms.Label()
        Me.lblMID3 = New System.Windows.Forms.Label()
        Me.lblMID30 = New System.Windows.Forms.Label()
        Me.lblMID31 = New System.Windows.Forms.Label()
        Me.lblMID32 = New System.Windows.Forms.Label()
        Me.lblMID33 = New System.Windows.Forms.Label()
        Me.lblMID34 = New System.Windows.Forms.Label()
        Me.lblMID35 = New System.Windows.Forms.Label()
        Me.lblMID36 = New System.Windows.Forms.Label()
        Me.lblMID37 = New System.Windows.Forms.Label()
        Me.lblMID38 = New System.Windows.Forms.Label()
        Me.lblMID39 = New System.Windows.Forms.Label()
        Me.lblMID4 = New System.Windows.Forms.Label()
        Me.lblMID40 = New System.Windows.Forms.Label()
        Me.lblMID5 = New System.Windows.Forms.Label()
        Me.lblMID6 = New System.Windows.Forms.Label()
        Me.lblMID7 = New System.Windows.Forms.Label()
        Me.lblMID8 = New System.Windows.Forms.Label()
        Me.lblMID9 = New System.Windows.Forms.Label()
        Me.lblMIM1 = New System.Windows.Forms.Label()
        Me.lblMIM10 = New System.Windows.Forms.Label()
        Me.lblMIM11 = New System.Windows.Forms.Label()
        Me.lblMIM12 = New System.Windows.Forms.Label()
        Me.lblMIM13 = New System.Windows.Forms.Label()
        Me.lblMIM14 = New System.Windows.Forms.Label()
        Me.lblMIM15 = New System.Windows.Forms.Label()
        Me.lblMIM16 = New System.Windows.Forms.Label()
        Me.lblMIM17 = New System.Windows.Forms.Label()
        Me.lblMIM18 = New System.Windows.Forms.Label()
        Me.lblMIM19 = New System.Windows.Forms.Label()
        Me.lblMIM2 = New System.Windows.Forms.Label()
        Me.lblMIM20 = New System.Windows.Forms.Label()
        Me.lblMIM21 = New System.Windows.Forms.Label()
        Me.lblMIM22 = New System.Windows.Forms.Label()
        Me.lblMIM23 = New System.Windows.Forms.Label()
        Me.lblMIM24 = New System.Windows.Forms.Label()
        Me.lblMIM25 = New System.Windows.Forms.Label()
        Me.lblMIM26 = New System.Windows.Forms.Label()
        Me.lblMIM27 = New System.Windows.Forms.Label()
        Me.lblMIM28 = New System.Windows.Forms.Label()
        Me.lblMIM29 = New System.Windows.Forms.Label()
        Me.lblMIM3 = New System.Windows.Forms.Label()
        Me.lblMIM30 = New System.Windows.Forms.Label()
        Me.lblMIM31 = New System.Windows.Forms.Label()
        Me.lblMIM32 = New System.Windows.Forms.Label()
        Me.lblMIM33 = New System.Windows.Forms.Label()
        Me.lblMIM34 = New System.Windows.Forms.Label()
        Me.lblMIM35 = New System.Windows.Forms.Label()
        Me.lblMIM36 = New System.Windows.Forms.Label()
        Me.lblMIM37 = New System.Windows.Forms.Label()
        Me.lblMIM38 = New System.Windows.Forms.Label()
        Me.lblMIM39 = New System.Windows.Forms.Label()
        Me.lblMIM4 = New System.Windows.Forms.Label()
        Me.lblMIM40 = New System.Windows.Forms.Label()
        Me.lblMIM5 = New System.Windows.Forms.Label()
        Me.lblMIM6 = New System.Windows.Forms.Label()
        Me.lblMIM7 = New System.Windows.Forms.Label()
        Me.lblMIM8 = New System.Windows.Forms.Label()
        Me.lblMIM9 = New System.Windows.Forms.Label()
        Me.lblNumeroMenu1 = New System.Windows.Forms.Label()
        Me.lblNumeroMenu10 = New System.Windows.Forms.Label()
        Me.lblNumeroMenu11 = New System.Windows.Forms.Label()
        Me.lblNumeroMenu12 = New System.Windows.Forms.Label()
        Me.lblNumeroMenu13 = New System.Windows.Forms.Label()
        Me.lblNumeroMenu14 = New System.Windows.Forms.Label()
        Me.lblNumeroMenu15 = New System.Windows.Forms.Label()
        Me.lblNumeroMenu16 = New System.Windows.Forms.Label()
        Me.lblNumeroMenu17 = New System.Windows.Forms.Label()
        Me.lblNumeroMenu18 = New System.Windows.Forms.Label()
        Me.lblNumeroMenu19 = New System.Windows.Forms.Label()
        Me.lblNumeroMenu2 = New System.Windows.Forms.Label()
        Me.lblNumeroMenu20 = New System.Windows.Forms.Label()
        Me.lblNumeroMenu21 = New System.Windows.Forms.Label()
        Me.lblNumeroMenu22 = New System.Windows.Forms.Label()
        Me.lblNumeroMenu23 = New System.Windows.Forms.Label()
        Me.lblNumeroMenu24 = New System.Windows.Forms.Label()
        Me.lblNumeroMenu25 = New System.Windows.Forms.Label()
        Me.lblNumeroMenu26 = New System.Windows.Forms.Label()
        Me.lblNumeroMenu27 = New System.Windows.Forms.Label()
        Me.lblNumeroMenu28 = New System.Windows.Forms.Label()
        Me.lblNumeroMenu29 = New System.Windows.Forms.Label()
        Me.lblNumeroMenu3 = New System.Windows.Forms.Label()
        Me.lblNumeroMenu30 = New System.Windows.Forms.Label()
        Me.lblNumeroMenu31 = New System.Windows.Forms.Label()
        Me.lblNumeroMenu32 = New System.Windows.Forms.Label()
        Me.lblNumeroMenu33 = New System.Windows.Forms.Label()
        Me.lblNumeroMenu34 = New System.Windows.Forms.Label()
        Me.lblNumeroMenu35 = New System.Windows.Forms.Label()
        Me.lblNumeroMenu36 = New System.Windows.Forms.Label()
        Me.lblNumeroMenu37 = New System.Windows.Forms.Label()
        Me.lblNumeroMenu38 = New System.Windows.Forms.Label()
        Me.lblNumeroMenu39 = New System.Windows.Forms.Label()
        Me.lblNumeroMenu4 = New System.Windows.Forms.Label()
        Me.lblNumeroMenu40 = New System.Windows.Forms.Label()
        Me.lblNumeroMenu5 = New System.Windows.Forms.Label()
        Me.lblNumeroMenu6 = New System.Windows.Forms.Label()
        Me.lblNumeroMenu7 = New System.Windows.Forms.Label()
        Me.lblNumeroMenu8 = New System.Windows.Forms.Label()
        Me.lblNumeroMenu9 = New System.Windows.Forms.Label()
        Me.lblPlatillosMenu1 = New System.Windows.Forms.Label()
        Me.lblPlatillosMenu10 = New System.Windows.Forms.Label()
        Me.lblPlatillosMenu11 = New System.Windows.Forms.Label()
        Me.lblPlatillosMenu12 = New System.Windows.Forms.Label()
        Me.lblPlatillosMenu13 = New System.Windows.Forms.Label()
        Me.lblPlatillosMenu14 = New System.Windows.Forms.Label()
        Me.lblPlatillosMenu15 = New System.Windows.Forms.Label()
        Me.lblPlatillosMenu16 = New System.Windows.Forms.Label()
        Me.lblPlatillosMenu17 = New System.Windows.Forms.Label()
        Me.lblPlatillosMenu18 = New System.Windows.Forms.Label()
        Me.lblPlatillosMenu19 = New System.Windows.Forms.Label()
        Me.lblPlatillosMenu2 = New System.Windows.Forms.Label()
        Me.lblPlatillosMenu20 = New System.Windows.Forms.Label()
        Me.lblPlatillosMenu21 = New System.Windows.Forms.Label()
        Me.lblPlatillosMenu22 = New System.Windows.Forms.Label()
        Me.lblPlatillosMenu23 = New System.Windows.Forms.Label()
        Me.lblPlatillosMenu24 = New System.Windows.Forms.Label()
        Me.lblPlatillosMenu25 = New System.Windows.Forms.Label()
        Me.lblPlatillosMenu26 = New System.Windows.Forms.Label()
        Me.lblPlatillosMenu27 = New System.Windows.Forms.Label()
        Me.lblPlatillosMenu28 = New System.Windows.Forms.Label()
        Me.lblPlatillosMenu29 = New System.Windows.Forms.Label()
        Me.lblPlatillosMenu3 = New System.Windows.Forms.Label()
        Me.lblPlatillosMenu30 = New System.Windows.Forms.Label()
        Me.lblPlatillosMenu31 = New System.Windows.Forms.Label()
        Me.lblPlatillosMenu32 = New System.Windows.Forms.Label()
        Me.lblPlatillosMenu33 = New System.Windows.Forms.Label()
        Me.lblPlatillosMenu34 = New System.Windows.Forms.Label()
        Me.lblPlatillosMenu35 = New System.Windows.Forms.Label()
        Me.lblPlatillosMenu36 = New System.Windows.Forms.Label()
        Me.lblPlatillosMenu37 = New System.Windows.Forms.Label()
        Me.lblPlatillosMenu38 = New System.Windows.Forms.Label()
        Me.lblPlatillosMenu39 = New System.Windows.Forms.Label()
        Me.lblPlatillosMenu4 = New System.Windows.Forms.Label()
        Me.lblPlatillosMenu40 = New System.Windows.Forms.Label()
        Me.lblPlatillosMenu5 = New System.Windows.Forms.Label()
        Me.lblPlatillosMenu6 = New System.Windows.Forms.Label()
        Me.lblPlatillosMenu7 = New System.Windows.Forms.Label()
        Me.lblPlatillosMenu8 = New System.Windows.Forms.Label()
        Me.lblPlatillosMenu9 = New System.Windows.Forms.Label()
        Me.tlpMenu1 = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpMenu10 = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpMenu11 = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpMenu12 = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpMenu13 = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpMenu14 = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpMenu15 = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpMenu16 = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpMenu17 = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpMenu18 = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpMenu19 = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpMenu2 = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpMenu20 = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpMenu21 = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpMenu22 = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpMenu23 = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpMenu24 = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpMenu25 = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpMenu26 = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpMenu27 = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpMenu28 = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpMenu29 = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpMenu3 = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpMenu30 = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpMenu31 = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpMenu32 = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpMenu33 = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpMenu34 = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpMenu35 = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpMenu36 = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpMenu37 = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpMenu38 = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpMenu39 = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpMenu4 = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpMenu40 = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpMenu5 = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpMenu6 = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpMenu7 = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpMenu8 = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpMenu9 = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpMenus = New System.Windows.Forms.TableLayoutPanel()
        Me.gbxMinutasDesarrolladas.SuspendLayout()
        CType(Me.dgvMinutasDesarrolladas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxRegimenTiempoAlimentacion.SuspendLayout()
        Me.tlpMenus.SuspendLayout()
        Me.tlpMenu1.SuspendLayout()
        Me.tlpMenu2.SuspendLayout()
        Me.tlpMenu3.SuspendLayout()
        Me.tlpMenu4.SuspendLayout()
        Me.tlpMenu5.SuspendLayout()
        Me.tlpMenu6.SuspendLayout()
        Me.tlpMenu7.SuspendLayout()
        Me.tlpMenu8.SuspendLayout()
        Me.tlpMenu9.SuspendLayout()
        Me.tlpMenu10.SuspendLayout()
        Me.tlpMenu11.SuspendLayout()
        Me.tlpMenu12.SuspendLayout()
        Me.tlpMenu13.SuspendLayout()
        Me.tlpMenu14.SuspendLayout()
        Me.tlpMenu15.SuspendLayout()
        Me.tlpMenu16.SuspendLayout()
        Me.tlpMenu17.SuspendLayout()
        Me.tlpMenu18.SuspendLayout()
        Me.tlpMenu19.SuspendLayout()
        Me.tlpMenu20.SuspendLayout()
        Me.tlpMenu21.SuspendLayout()
        Me.tlpMenu22.SuspendLayout()
        Me.tlpMenu23.SuspendLayout()
        Me.tlpMenu24.SuspendLayout()
        Me.tlpMenu25.SuspendLayout()
        Me.tlpMenu26.SuspendLayout()
        Me.tlpMenu27.SuspendLayout()
        Me.tlpMenu28.SuspendLayout()
        Me.tlpMenu29.SuspendLayout()
        Me.tlpMenu30.SuspendLayout()
        Me.tlpMenu31.SuspendLayout()
        Me.tlpMenu32.SuspendLayout()
        Me.tlpMenu33.SuspendLayout()
        Me.tlpMenu34.SuspendLayout()
        Me.tlpMenu35.SuspendLayout()
        Me.tlpMenu36.SuspendLayout()
        Me.tlpMenu37.SuspendLayout()
        Me.tlpMenu38.SuspendLayout()
        Me.tlpMenu39.SuspendLayout()
        Me.tlpMenu40.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbxRegimenTiempoAlimentacion
        '
        Me.gbxRegimenTiempoAlimentacion.Controls.Add(Me.cbxRegimenes)
        Me.gbxRegimenTiempoAlimentacion.Controls.Add(Me.cbxTiemposAlimentacion)
        Me.gbxRegimenTiempoAlimentacion.Location = New System.Drawing.Point(6, 3)
        Me.gbxRegimenTiempoAlimentacion.Name = "gbxRegimenTiempoAlimentacion"
        Me.gbxRegimenTiempoAlimentacion.Size = New System.Drawing.Size(270, 72)
        Me.gbxRegimenTiempoAlimentacion.TabIndex = 0
        Me.gbxRegimenTiempoAlimentacion.TabStop = False
        Me.gbxRegimenTiempoAlimentacion.Text = "Régimen / Tiempo de Alimentación"
        '
        'cbxRegimenes
        '
        Me.cbxRegimenes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxRegimenes.Location = New System.Drawing.Point(8, 18)
        Me.cbxRegimenes.Name = "cbxRegimenes"
        Me.cbxRegimenes.Size = New System.Drawing.Size(254, 21)
        Me.cbxRegimenes.TabIndex = 0
        '
        'cbxTiemposAlimentacion
        '
        Me.cbxTiemposAlimentacion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxTiemposAlimentacion.Location = New System.Drawing.Point(8, 44)
        Me.cbxTiemposAlimentacion.Name = "cbxTiemposAlimentacion"
        Me.cbxTiemposAlimentacion.Size = New System.Drawing.Size(254, 21)
        Me.cbxTiemposAlimentacion.TabIndex = 1
        '
        'gbxMinutasDesarrolladas
        '
        Me.gbxMinutasDesarrolladas.Controls.Add(Me.dgvMinutasDesarrolladas)
        Me.gbxMinutasDesarrolladas.Location = New System.Drawing.Point(6, 78)
        Me.gbxMinutasDesarrolladas.Name = "gbxMinutasDesarrolladas"
        Me.gbxMinutasDesarrolladas.Size = New System.Drawing.Size(270, 370)
        Me.gbxMinutasDesarrolladas.TabIndex = 1
        Me.gbxMinutasDesarrolladas.TabStop = False
        Me.gbxMinutasDesarrolladas.Text = "Minutas Desarrolladas"
        '
        'dgvMinutasDesarrolladas
        '
        Me.dgvMinutasDesarrolladas.AllowUserToAddRows = False
        Me.dgvMinutasDesarrolladas.AllowUserToDeleteRows = False
        Me.dgvMinutasDesarrolladas.AllowUserToResizeRows = False
        Me.dgvMinutasDesarrolladas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvMinutasDesarrolladas.MultiSelect = False
        Me.dgvMinutasDesarrolladas.Name = "dgvMinutasDesarrolladas"
        Me.dgvMinutasDesarrolladas.ReadOnly = True
        Me.dgvMinutasDesarrolladas.RowHeadersVisible = False
        Me.dgvMinutasDesarrolladas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvMinutasDesarrolladas.TabIndex = 0
        '
        'lblIndicadores
        '
        Me.lblIndicadores.Location = New System.Drawing.Point(6, 452)
        Me.lblIndicadores.Name = "lblIndicadores"
        Me.lblIndicadores.Size = New System.Drawing.Size(270, 30)
        Me.lblIndicadores.Text = "D: Desayuno  C: Comida  M: Merienda" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(número): menú intercambiado"
        '
        'btnGuardarSinIntercambio
        '
        Me.btnGuardarSinIntercambio.Location = New System.Drawing.Point(290, 490)
        Me.btnGuardarSinIntercambio.Name = "btnGuardarSinIntercambio"
        Me.btnGuardarSinIntercambio.Size = New System.Drawing.Size(150, 25)
        Me.btnGuardarSinIntercambio.TabIndex = 3
        Me.btnGuardarSinIntercambio.Text = "Guardar sin Intercambio"
        '
        'btnGuardarCambiosTA
        '
        Me.btnGuardarCambiosTA.Location = New System.Drawing.Point(446, 490)
        Me.btnGuardarCambiosTA.Name = "btnGuardarCambiosTA"
        Me.btnGuardarCambiosTA.Size = New System.Drawing.Size(150, 25)
        Me.btnGuardarCambiosTA.TabIndex = 4
        Me.btnGuardarCambiosTA.Text = "Guardar Cambio T.A."
        '
        'btnLimpiar
        '
        Me.btnLimpiar.Location = New System.Drawing.Point(602, 490)
        Me.btnLimpiar.Name = "btnLimpiar"
        Me.btnLimpiar.Size = New System.Drawing.Size(150, 25)
        Me.btnLimpiar.TabIndex = 5
        Me.btnLimpiar.Text = "Limpiar"
        '
        'btnVistaPrevia
        '
        Me.btnVistaPrevia.Location = New System.Drawing.Point(758, 490)
        Me.btnVistaPrevia.Name = "btnVistaPrevia"
        Me.btnVistaPrevia.Size = New System.Drawing.Size(150, 25)
        Me.btnVistaPrevia.TabIndex = 6
        Me.btnVistaPrevia.Text = "Vista Previa"
        '
        'btnGuardarCambiosMD
        '
        Me.btnGuardarCambiosMD.Location = New System.Drawing.Point(914, 490)
        Me.btnGuardarCambiosMD.Name = "btnGuardarCambiosMD"
        Me.btnGuardarCambiosMD.Size = New System.Drawing.Size(190, 25)
        Me.btnGuardarCambiosMD.TabIndex = 7
        Me.btnGuardarCambiosMD.Text = "Guardar Cambios Minuta Desarrollada"
        '
        'tlpMenus
        '
        Me.tlpMenus.AutoScroll = True
        Me.tlpMenus.ColumnCount = 5
        Me.tlpMenus.Location = New System.Drawing.Point(282, 6)
        Me.tlpMenus.Name = "tlpMenus"
        Me.tlpMenus.RowCount = 8
        Me.tlpMenus.Size = New System.Drawing.Size(836, 476)
        Me.tlpMenus.TabIndex = 2
        Me.tlpMenus.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 164.0!))
        Me.tlpMenus.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 164.0!))
        Me.tlpMenus.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 164.0!))
        Me.tlpMenus.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 164.0!))
        Me.tlpMenus.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 164.0!))
        Me.tlpMenus.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 119.0!))
        Me.tlpMenus.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 119.0!))
        Me.tlpMenus.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 119.0!))
        Me.tlpMenus.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 119.0!))
        Me.tlpMenus.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 119.0!))
        Me.tlpMenus.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 119.0!))
        Me.tlpMenus.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 119.0!))
        Me.tlpMenus.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 119.0!))
        Me.tlpMenus.Controls.Add(Me.tlpMenu1, 0, 0)
        Me.tlpMenus.Controls.Add(Me.tlpMenu2, 1, 0)
        Me.tlpMenus.Controls.Add(Me.tlpMenu3, 2, 0)
        Me.tlpMenus.Controls.Add(Me.tlpMenu4, 3, 0)
        Me.tlpMenus.Controls.Add(Me.tlpMenu5, 4, 0)
        Me.tlpMenus.Controls.Add(Me.tlpMenu6, 0, 1)
        Me.tlpMenus.Controls.Add(Me.tlpMenu7, 1, 1)
        Me.tlpMenus.Controls.Add(Me.tlpMenu8, 2, 1)
        Me.tlpMenus.Controls.Add(Me.tlpMenu9, 3, 1)
        Me.tlpMenus.Controls.Add(Me.tlpMenu10, 4, 1)
        Me.tlpMenus.Controls.Add(Me.tlpMenu11, 0, 2)
        Me.tlpMenus.Controls.Add(Me.tlpMenu12, 1, 2)
        Me.tlpMenus.Controls.Add(Me.tlpMenu13, 2, 2)
        Me.tlpMenus.Controls.Add(Me.tlpMenu14, 3, 2)
        Me.tlpMenus.Controls.Add(Me.tlpMenu15, 4, 2)
        Me.tlpMenus.Controls.Add(Me.tlpMenu16, 0, 3)
        Me.tlpMenus.Controls.Add(Me.tlpMenu17, 1, 3)
        Me.tlpMenus.Controls.Add(Me.tlpMenu18, 2, 3)
        Me.tlpMenus.Controls.Add(Me.tlpMenu19, 3, 3)
        Me.tlpMenus.Controls.Add(Me.tlpMenu20, 4, 3)
        Me.tlpMenus.Controls.Add(Me.tlpMenu21, 0, 4)
        Me.tlpMenus.Controls.Add(Me.tlpMenu22, 1, 4)
        Me.tlpMenus.Controls.Add(Me.tlpMenu23, 2, 4)
        Me.tlpMenus.Controls.Add(Me.tlpMenu24, 3, 4)
        Me.tlpMenus.Controls.Add(Me.tlpMenu25, 4, 4)
        Me.tlpMenus.Controls.Add(Me.tlpMenu26, 0, 5)
        Me.tlpMenus.Controls.Add(Me.tlpMenu27, 1, 5)
        Me.tlpMenus.Controls.Add(Me.tlpMenu28, 2, 5)
        Me.tlpMenus.Controls.Add(Me.tlpMenu29, 3, 5)
        Me.tlpMenus.Controls.Add(Me.tlpMenu30, 4, 5)
        Me.tlpMenus.Controls.Add(Me.tlpMenu31, 0, 6)
        Me.tlpMenus.Controls.Add(Me.tlpMenu32, 1, 6)
        Me.tlpMenus.Controls.Add(Me.tlpMenu33, 2, 6)
        Me.tlpMenus.Controls.Add(Me.tlpMenu34, 3, 6)
        Me.tlpMenus.Controls.Add(Me.tlpMenu35, 4, 6)
        Me.tlpMenus.Controls.Add(Me.tlpMenu36, 0, 7)
        Me.tlpMenus.Controls.Add(Me.tlpMenu37, 1, 7)
        Me.tlpMenus.Controls.Add(Me.tlpMenu38, 2, 7)
        Me.tlpMenus.Controls.Add(Me.tlpMenu39, 3, 7)
        Me.tlpMenus.Controls.Add(Me.tlpMenu40, 4, 7)
        '
        'tlpMenu38
        '
        Me.tlpMenu38.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpMenu38.ColumnCount = 3
        Me.tlpMenu38.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tlpMenu38.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.tlpMenu38.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tlpMenu38.Controls.Add(Me.lblNumeroMenu38, 0, 0)
        Me.tlpMenu38.Controls.Add(Me.lblKilocaloriasMenu38, 0, 4)
        Me.tlpMenu38.Controls.Add(Me.lblPlatillosMenu38, 0, 1)
        Me.tlpMenu38.Controls.Add(Me.lblD38, 1, 1)
        Me.tlpMenu38.Controls.Add(Me.lblC38, 1, 2)
        Me.tlpMenu38.Controls.Add(Me.lblM38, 1, 3)
        Me.tlpMenu38.Controls.Add(Me.lblMID38, 2, 1)
        Me.tlpMenu38.Controls.Add(Me.lblMIC38, 2, 2)
        Me.tlpMenu38.Controls.Add(Me.lblMIM38, 2, 3)
        Me.tlpMenu38.Location = New System.Drawing.Point(328, 833)
        Me.tlpMenu38.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMenu38.Name = "tlpMenu38"
        Me.tlpMenu38.RowCount = 5
        Me.tlpMenu38.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu38.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu38.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu38.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu38.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu38.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMenu38.Size = New System.Drawing.Size(164, 119)
        Me.tlpMenu38.TabIndex = 37
        '
        'lblNumeroMenu38
        '
        Me.lblNumeroMenu38.AutoSize = True
        Me.tlpMenu38.SetColumnSpan(Me.lblNumeroMenu38, 3)
        Me.lblNumeroMenu38.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumeroMenu38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroMenu38.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNumeroMenu38.Location = New System.Drawing.Point(1, 1)
        Me.lblNumeroMenu38.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNumeroMenu38.Name = "lblNumeroMenu38"
        Me.lblNumeroMenu38.Size = New System.Drawing.Size(162, 13)
        Me.lblNumeroMenu38.TabIndex = 0
        Me.lblNumeroMenu38.Text = "Menú 37"
        '
        'tlpMenu39
        '
        Me.tlpMenu39.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpMenu39.ColumnCount = 3
        Me.tlpMenu39.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tlpMenu39.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.tlpMenu39.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tlpMenu39.Controls.Add(Me.lblNumeroMenu39, 0, 0)
        Me.tlpMenu39.Controls.Add(Me.lblKilocaloriasMenu39, 0, 4)
        Me.tlpMenu39.Controls.Add(Me.lblPlatillosMenu39, 0, 1)
        Me.tlpMenu39.Controls.Add(Me.lblD39, 1, 1)
        Me.tlpMenu39.Controls.Add(Me.lblC39, 1, 2)
        Me.tlpMenu39.Controls.Add(Me.lblM39, 1, 3)
        Me.tlpMenu39.Controls.Add(Me.lblMID39, 2, 1)
        Me.tlpMenu39.Controls.Add(Me.lblMIC39, 2, 2)
        Me.tlpMenu39.Controls.Add(Me.lblMIM39, 2, 3)
        Me.tlpMenu39.Location = New System.Drawing.Point(492, 833)
        Me.tlpMenu39.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMenu39.Name = "tlpMenu39"
        Me.tlpMenu39.RowCount = 5
        Me.tlpMenu39.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu39.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu39.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu39.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu39.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu39.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMenu39.Size = New System.Drawing.Size(164, 119)
        Me.tlpMenu39.TabIndex = 38
        '
        'lblNumeroMenu39
        '
        Me.lblNumeroMenu39.AutoSize = True
        Me.tlpMenu39.SetColumnSpan(Me.lblNumeroMenu39, 3)
        Me.lblNumeroMenu39.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumeroMenu39.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroMenu39.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNumeroMenu39.Location = New System.Drawing.Point(1, 1)
        Me.lblNumeroMenu39.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNumeroMenu39.Name = "lblNumeroMenu39"
        Me.lblNumeroMenu39.Size = New System.Drawing.Size(162, 13)
        Me.lblNumeroMenu39.TabIndex = 0
        Me.lblNumeroMenu39.Text = "Menú 37"
        Me.lblNumeroMenu39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKilocaloriasMenu39
        '
        Me.lblKilocaloriasMenu39.AutoSize = True
        Me.tlpMenu39.SetColumnSpan(Me.lblKilocaloriasMenu39, 3)
        Me.lblKilocaloriasMenu39.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKilocaloriasMenu39.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKilocaloriasMenu39.Location = New System.Drawing.Point(1, 102)
        Me.lblKilocaloriasMenu39.Margin = New System.Windows.Forms.Padding(0)
        Me.lblKilocaloriasMenu39.Name = "lblKilocaloriasMenu39"
        Me.lblKilocaloriasMenu39.Size = New System.Drawing.Size(162, 16)
        Me.lblKilocaloriasMenu39.TabIndex = 1
        Me.lblKilocaloriasMenu39.Text = "Kilocalorías: 0"
        Me.lblKilocaloriasMenu39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlatillosMenu39
        '
        Me.lblPlatillosMenu39.AutoSize = True
        Me.lblPlatillosMenu39.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPlatillosMenu39.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPlatillosMenu39.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblPlatillosMenu39.Location = New System.Drawing.Point(1, 15)
        Me.lblPlatillosMenu39.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPlatillosMenu39.Name = "lblPlatillosMenu39"
        Me.tlpMenu39.SetRowSpan(Me.lblPlatillosMenu39, 3)
        Me.lblPlatillosMenu39.Size = New System.Drawing.Size(112, 86)
        Me.lblPlatillosMenu39.TabIndex = 2
        Me.lblPlatillosMenu39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblD39
        '
        Me.lblD39.AutoSize = True
        Me.lblD39.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD39.Location = New System.Drawing.Point(114, 15)
        Me.lblD39.Margin = New System.Windows.Forms.Padding(0)
        Me.lblD39.Name = "lblD39"
        Me.lblD39.Size = New System.Drawing.Size(19, 28)
        Me.lblD39.TabIndex = 3
        Me.lblD39.Text = "D"
        Me.lblD39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblC39
        '
        Me.lblC39.AutoSize = True
        Me.lblC39.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblC39.Location = New System.Drawing.Point(114, 44)
        Me.lblC39.Margin = New System.Windows.Forms.Padding(0)
        Me.lblC39.Name = "lblC39"
        Me.lblC39.Size = New System.Drawing.Size(19, 28)
        Me.lblC39.TabIndex = 4
        Me.lblC39.Text = "C"
        Me.lblC39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblM39
        '
        Me.lblM39.AutoSize = True
        Me.lblM39.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblM39.Location = New System.Drawing.Point(114, 73)
        Me.lblM39.Margin = New System.Windows.Forms.Padding(0)
        Me.lblM39.Name = "lblM39"
        Me.lblM39.Size = New System.Drawing.Size(19, 28)
        Me.lblM39.TabIndex = 5
        Me.lblM39.Text = "M"
        Me.lblM39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMID39
        '
        Me.lblMID39.AutoSize = True
        Me.lblMID39.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMID39.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMID39.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMID39.Location = New System.Drawing.Point(134, 15)
        Me.lblMID39.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMID39.Name = "lblMID39"
        Me.lblMID39.Size = New System.Drawing.Size(29, 28)
        Me.lblMID39.TabIndex = 6
        Me.lblMID39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIC39
        '
        Me.lblMIC39.AutoSize = True
        Me.lblMIC39.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIC39.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIC39.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIC39.Location = New System.Drawing.Point(134, 44)
        Me.lblMIC39.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIC39.Name = "lblMIC39"
        Me.lblMIC39.Size = New System.Drawing.Size(29, 28)
        Me.lblMIC39.TabIndex = 7
        Me.lblMIC39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIM39
        '
        Me.lblMIM39.AutoSize = True
        Me.lblMIM39.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIM39.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIM39.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIM39.Location = New System.Drawing.Point(134, 73)
        Me.lblMIM39.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIM39.Name = "lblMIM39"
        Me.lblMIM39.Size = New System.Drawing.Size(29, 28)
        Me.lblMIM39.TabIndex = 8
        Me.lblMIM39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpMenu40
        '
        Me.tlpMenu40.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpMenu40.ColumnCount = 3
        Me.tlpMenu40.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tlpMenu40.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.tlpMenu40.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tlpMenu40.Controls.Add(Me.lblNumeroMenu40, 0, 0)
        Me.tlpMenu40.Controls.Add(Me.lblKilocaloriasMenu40, 0, 4)
        Me.tlpMenu40.Controls.Add(Me.lblPlatillosMenu40, 0, 1)
        Me.tlpMenu40.Controls.Add(Me.lblD40, 1, 1)
        Me.tlpMenu40.Controls.Add(Me.lblC40, 1, 2)
        Me.tlpMenu40.Controls.Add(Me.lblM40, 1, 3)
        Me.tlpMenu40.Controls.Add(Me.lblMID40, 2, 1)
        Me.tlpMenu40.Controls.Add(Me.lblMIC40, 2, 2)
        Me.tlpMenu40.Controls.Add(Me.lblMIM40, 2, 3)
        Me.tlpMenu40.Location = New System.Drawing.Point(656, 833)
        Me.tlpMenu40.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMenu40.Name = "tlpMenu40"
        Me.tlpMenu40.RowCount = 5
        Me.tlpMenu40.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu40.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu40.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu40.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu40.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu40.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMenu40.Size = New System.Drawing.Size(164, 119)
        Me.tlpMenu40.TabIndex = 39
        '
        'lblNumeroMenu40
        '
        Me.lblNumeroMenu40.AutoSize = True
        Me.tlpMenu40.SetColumnSpan(Me.lblNumeroMenu40, 3)
        Me.lblNumeroMenu40.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumeroMenu40.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroMenu40.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNumeroMenu40.Location = New System.Drawing.Point(1, 1)
        Me.lblNumeroMenu40.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNumeroMenu40.Name = "lblNumeroMenu40"
        Me.lblNumeroMenu40.Size = New System.Drawing.Size(162, 13)
        Me.lblNumeroMenu40.TabIndex = 0
        Me.lblNumeroMenu40.Text = "Menú 37"
        Me.lblNumeroMenu40.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKilocaloriasMenu40
        '
        Me.lblKilocaloriasMenu40.AutoSize = True
        Me.tlpMenu40.SetColumnSpan(Me.lblKilocaloriasMenu40, 3)
        Me.lblKilocaloriasMenu40.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKilocaloriasMenu40.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKilocaloriasMenu40.Location = New System.Drawing.Point(1, 102)
        Me.lblKilocaloriasMenu40.Margin = New System.Windows.Forms.Padding(0)
        Me.lblKilocaloriasMenu40.Name = "lblKilocaloriasMenu40"
        Me.lblKilocaloriasMenu40.Size = New System.Drawing.Size(162, 16)
        Me.lblKilocaloriasMenu40.TabIndex = 1
        Me.lblKilocaloriasMenu40.Text = "Kilocalorías: 0"
        Me.lblKilocaloriasMenu40.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlatillosMenu40
        '
        Me.lblPlatillosMenu40.AutoSize = True
        Me.lblPlatillosMenu40.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPlatillosMenu40.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPlatillosMenu40.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblPlatillosMenu40.Location = New System.Drawing.Point(1, 15)
        Me.lblPlatillosMenu40.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPlatillosMenu40.Name = "lblPlatillosMenu40"
        Me.tlpMenu40.SetRowSpan(Me.lblPlatillosMenu40, 3)
        Me.lblPlatillosMenu40.Size = New System.Drawing.Size(112, 86)
        Me.lblPlatillosMenu40.TabIndex = 2
        Me.lblPlatillosMenu40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblD40
        '
        Me.lblD40.AutoSize = True
        Me.lblD40.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD40.Location = New System.Drawing.Point(114, 15)
        Me.lblD40.Margin = New System.Windows.Forms.Padding(0)
        Me.lblD40.Name = "lblD40"
        Me.lblD40.Size = New System.Drawing.Size(19, 28)
        Me.lblD40.TabIndex = 3
        Me.lblD40.Text = "D"
        Me.lblD40.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblC40
        '
        Me.lblC40.AutoSize = True
        Me.lblC40.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblC40.Location = New System.Drawing.Point(114, 44)
        Me.lblC40.Margin = New System.Windows.Forms.Padding(0)
        Me.lblC40.Name = "lblC40"
        Me.lblC40.Size = New System.Drawing.Size(19, 28)
        Me.lblC40.TabIndex = 4
        Me.lblC40.Text = "C"
        Me.lblC40.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblM40
        '
        Me.lblM40.AutoSize = True
        Me.lblM40.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblM40.Location = New System.Drawing.Point(114, 73)
        Me.lblM40.Margin = New System.Windows.Forms.Padding(0)
        Me.lblM40.Name = "lblM40"
        Me.lblM40.Size = New System.Drawing.Size(19, 28)
        Me.lblM40.TabIndex = 5
        Me.lblM40.Text = "M"
        Me.lblM40.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMID40
        '
        Me.lblMID40.AutoSize = True
        Me.lblMID40.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMID40.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMID40.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMID40.Location = New System.Drawing.Point(134, 15)
        Me.lblMID40.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMID40.Name = "lblMID40"
        Me.lblMID40.Size = New System.Drawing.Size(29, 28)
        Me.lblMID40.TabIndex = 6
        Me.lblMID40.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIC40
        '
        Me.lblMIC40.AutoSize = True
        Me.lblMIC40.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIC40.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIC40.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIC40.Location = New System.Drawing.Point(134, 44)
        Me.lblMIC40.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIC40.Name = "lblMIC40"
        Me.lblMIC40.Size = New System.Drawing.Size(29, 28)
        Me.lblMIC40.TabIndex = 7
        Me.lblMIC40.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIM40
        '
        Me.lblMIM40.AutoSize = True
        Me.lblMIM40.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIM40.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIM40.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIM40.Location = New System.Drawing.Point(134, 73)
        Me.lblMIM40.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIM40.Name = "lblMIM40"
        Me.lblMIM40.Size = New System.Drawing.Size(29, 28)
        Me.lblMIM40.TabIndex = 8
        Me.lblMIM40.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
        InitializeComponentPart6()
        InitializeComponentPart7()
    End Sub

End Class
