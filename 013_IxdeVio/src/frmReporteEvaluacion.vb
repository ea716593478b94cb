<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmReporteEvaluacion
    Inherits AbstractForm

    ''' <summary>
    ''' Nothing until a value is assigned, so code that reads it must not assume a path is set.
    ''' </summary>
    Private excelPath As String
    ''' <summary>
    ''' Starts at 0 until a value is assigned.
    ''' </summary>
    Private iTipoEvaluacion As Integer
    ''' <summary>
    ''' Created with the form, so the list starts empty rather than Nothing.
    ''' </summary>
    Private listValores As New List(Of BELDETOR.Dto.EvDesarrollo.CargaCapturaEvaluacionDto)
    ''' <summary>
    ''' Starts False when the form is created.
    ''' </summary>
    Private banderaCompetencias As Boolean = False

    ''' <summary>
    ''' InitializeComponent must run first; until it does, every control field below is Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base Dispose run even when disposing the components throws, so the
        ' form itself is still released.
        Try
            ' When disposing is False the call comes from the finalizer, where other managed
            ' objects must not be touched; components stays Nothing if the designer added none.
            If disposing AndAlso components IsNot Nothing Then
                ' Only components registered in this container are disposed here;
                ' InitializeComponent adds none, and the controls are released through the form's
                ' Controls collection instead.
                components.Dispose()
            End If
        Finally
            ' The base Dispose also disposes the form's child controls: tcReportes and txtCurpBk,
            ' and through them every nested group box, button and combo box.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReporteEvaluacion))
        Me.gbReporte = New System.Windows.Forms.GroupBox()
        Me.rbMenoresAEvaluar = New System.Windows.Forms.RadioButton()
        Me.rbEvaluacionEliminada = New System.Windows.Forms.RadioButton()
        Me.rbResultadosEvaluacion = New System.Windows.Forms.RadioButton()
        Me.rbMenorNoEvaluado = New System.Windows.Forms.RadioButton()
        Me.rbMenoresCambioSala = New System.Windows.Forms.RadioButton()
        Me.rbEvAnteriores = New System.Windows.Forms.RadioButton()
        Me.gbParametros = New System.Windows.Forms.GroupBox()
        Me.gbSalaGral = New System.Windows.Forms.GroupBox()
        Me.cmbSalaGral = New System.Windows.Forms.ComboBox()
        Me.gbMes = New System.Windows.Forms.GroupBox()
        Me.dtMes = New System.Windows.Forms.DateTimePicker()
        Me.gbTipoEvaluacion = New System.Windows.Forms.GroupBox()
        Me.cmbTipoEvaluacion = New System.Windows.Forms.ComboBox()
        Me.gbSala = New System.Windows.Forms.GroupBox()
        Me.txtNombre = New System.Windows.Forms.TextBox()
        Me.cmbSala = New System.Windows.Forms.ComboBox()
        Me.txtNombreCompleto = New System.Windows.Forms.TextBox()
        Me.lblNombreCompleto = New System.Windows.Forms.Label()
        Me.gbCurp = New System.Windows.Forms.GroupBox()
        Me.btnBuscar = New System.Windows.Forms.Button()
        Me.txtCurp = New System.Windows.Forms.TextBox()
        Me.txtCurpBk = New System.Windows.Forms.TextBox()
        Me.btnVistaPrevia = New System.Windows.Forms.Button()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.tcReportes = New System.Windows.Forms.TabControl()
        Me.tpDesarrollo = New System.Windows.Forms.TabPage()
        Me.gbReporte.SuspendLayout()
        Me.gbParametros.SuspendLayout()
        Me.gbSalaGral.SuspendLayout()
        Me.gbMes.SuspendLayout()
        Me.gbTipoEvaluacion.SuspendLayout()
        Me.gbSala.SuspendLayout()
        Me.gbCurp.SuspendLayout()
        Me.tcReportes.SuspendLayout()
        Me.tpDesarrollo.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbReporte
        '
        Me.gbReporte.Controls.Add(Me.rbMenoresAEvaluar)
        Me.gbReporte.Controls.Add(Me.rbEvaluacionEliminada)
        Me.gbReporte.Controls.Add(Me.rbResultadosEvaluacion)
        Me.gbReporte.Controls.Add(Me.rbMenorNoEvaluado)
        Me.gbReporte.Controls.Add(Me.rbMenoresCambioSala)
        Me.gbReporte.Controls.Add(Me.rbEvAnteriores)
        Me.gbReporte.Location = New System.Drawing.Point(3, 6)
        Me.gbReporte.Name = "gbReporte"
        Me.gbReporte.Size = New System.Drawing.Size(488, 197)
        Me.gbReporte.TabIndex = 0
        Me.gbReporte.TabStop = False
        Me.gbReporte.Text = "Reportes"
        '
        'rbMenoresAEvaluar
        '
        Me.rbMenoresAEvaluar.AutoSize = True
        Me.rbMenoresAEvaluar.Location = New System.Drawing.Point(272, 25)
        Me.rbMenoresAEvaluar.Name = "rbMenoresAEvaluar"
        Me.rbMenoresAEvaluar.Size = New System.Drawing.Size(170, 17)
        Me.rbMenoresAEvaluar.TabIndex = 5
        Me.rbMenoresAEvaluar.Text = "Menores Candidatos a Evaluar"
        Me.rbMenoresAEvaluar.UseVisualStyleBackColor = True
        '
        'rbEvaluacionEliminada
        '
        Me.rbEvaluacionEliminada.AutoSize = True
        Me.rbEvaluacionEliminada.Location = New System.Drawing.Point(24, 165)
        Me.rbEvaluacionEliminada.Name = "rbEvaluacionEliminada"
        Me.rbEvaluacionEliminada.Size = New System.Drawing.Size(141, 17)
        Me.rbEvaluacionEliminada.TabIndex = 4
        Me.rbEvaluacionEliminada.Text = "Evaluaciones eliminadas"
        Me.rbEvaluacionEliminada.UseVisualStyleBackColor = True
        '
        'rbResultadosEvaluacion
        '
        Me.rbResultadosEvaluacion.AutoSize = True
        Me.rbResultadosEvaluacion.Location = New System.Drawing.Point(24, 132)
        Me.rbResultadosEvaluacion.Name = "rbResultadosEvaluacion"
        Me.rbResultadosEvaluacion.Size = New System.Drawing.Size(118, 17)
        Me.rbResultadosEvaluacion.TabIndex = 3
        Me.rbResultadosEvaluacion.Text = "Menores evaluados"
        Me.rbResultadosEvaluacion.UseVisualStyleBackColor = True
        '
        'rbMenorNoEvaluado
        '
        Me.rbMenorNoEvaluado.AutoSize = True
        Me.rbMenorNoEvaluado.Location = New System.Drawing.Point(24, 96)
        Me.rbMenorNoEvaluado.Name = "rbMenorNoEvaluado"
        Me.rbMenorNoEvaluado.Size = New System.Drawing.Size(133, 17)
        Me.rbMenorNoEvaluado.TabIndex = 2
        Me.rbMenorNoEvaluado.Text = "Menores no evaluados"
        Me.rbMenorNoEvaluado.UseVisualStyleBackColor = True
        '
        'rbMenoresCambioSala
        '
        Me.rbMenoresCambioSala.AutoSize = True
        Me.rbMenoresCambioSala.Location = New System.Drawing.Point(24, 59)
        Me.rbMenoresCambioSala.Name = "rbMenoresCambioSala"
        Me.rbMenoresCambioSala.Size = New System.Drawing.Size(176, 17)
        Me.rbMenoresCambioSala.TabIndex = 1
        Me.rbMenoresCambioSala.Text = "Menores que cambiaron de sala"
        Me.rbMenoresCambioSala.UseVisualStyleBackColor = True
        '
        'rbEvAnteriores
        '
        Me.rbEvAnteriores.AutoSize = True
        Me.rbEvAnteriores.Location = New System.Drawing.Point(24, 25)
        Me.rbEvAnteriores.Name = "rbEvAnteriores"
        Me.rbEvAnteriores.Size = New System.Drawing.Size(138, 17)
        Me.rbEvAnteriores.TabIndex = 0
        Me.rbEvAnteriores.Text = "Evaluaciones anteriores"
        Me.rbEvAnteriores.UseVisualStyleBackColor = True
        '
        'gbParametros
        '
        Me.gbParametros.Controls.Add(Me.gbSalaGral)
        Me.gbParametros.Controls.Add(Me.gbMes)
        Me.gbParametros.Controls.Add(Me.gbTipoEvaluacion)
        Me.gbParametros.Controls.Add(Me.gbSala)
        Me.gbParametros.Controls.Add(Me.txtNombreCompleto)
        Me.gbParametros.Controls.Add(Me.lblNombreCompleto)
        Me.gbParametros.Controls.Add(Me.gbCurp)
        Me.gbParametros.Location = New System.Drawing.Point(6, 219)
        Me.gbParametros.Name = "gbParametros"
        Me.gbParametros.Size = New System.Drawing.Size(488, 304)
        Me.gbParametros.TabIndex = 1
        Me.gbParametros.TabStop = False
        Me.gbParametros.Text = "Parámetros"
        '
        'gbSalaGral
        '
        Me.gbSalaGral.Controls.Add(Me.cmbSalaGral)
        Me.gbSalaGral.Location = New System.Drawing.Point(272, 240)
        Me.gbSalaGral.Name = "gbSalaGral"
        Me.gbSalaGral.Size = New System.Drawing.Size(208, 56)
        Me.gbSalaGral.TabIndex = 6
        Me.gbSalaGral.TabStop = False
        Me.gbSalaGral.Text = "Sala"
        '
        'cmbSalaGral
        '
        Me.cmbSalaGral.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSalaGral.FormattingEnabled = True
        Me.cmbSalaGral.Location = New System.Drawing.Point(8, 24)
        Me.cmbSalaGral.Name = "cmbSalaGral"
        Me.cmbSalaGral.Size = New System.Drawing.Size(192, 21)
        Me.cmbSalaGral.TabIndex = 0
        '
        'gbMes
        '
        Me.gbMes.Controls.Add(Me.dtMes)
        Me.gbMes.Location = New System.Drawing.Point(8, 240)
        Me.gbMes.Name = "gbMes"
        Me.gbMes.Size = New System.Drawing.Size(256, 56)
        Me.gbMes.TabIndex = 5
        Me.gbMes.TabStop = False
        Me.gbMes.Text = "Mes y Año"
        '
        'dtMes
        '
        Me.dtMes.CustomFormat = "MMMM/ yyyy"
        Me.dtMes.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtMes.Location = New System.Drawing.Point(8, 24)
        Me.dtMes.Name = "dtMes"
        Me.dtMes.ShowUpDown = True
        Me.dtMes.Size = New System.Drawing.Size(240, 20)
        Me.dtMes.TabIndex = 0
        Me.dtMes.Value = New Date(2011, 9, 1, 0, 0, 0, 0)
        '
        'gbTipoEvaluacion
        '
        Me.gbTipoEvaluacion.Controls.Add(Me.cmbTipoEvaluacion)
        Me.gbTipoEvaluacion.Location = New System.Drawing.Point(8, 176)
        Me.gbTipoEvaluacion.Name = "gbTipoEvaluacion"
        Me.gbTipoEvaluacion.Size = New System.Drawing.Size(256, 56)
        Me.gbTipoEvaluacion.TabIndex = 4
        Me.gbTipoEvaluacion.TabStop = False
        Me.gbTipoEvaluacion.Text = "Tipo de Evaluación"
        '
        'cmbTipoEvaluacion
        '
        Me.cmbTipoEvaluacion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoEvaluacion.FormattingEnabled = True
        Me.cmbTipoEvaluacion.Location = New System.Drawing.Point(8, 24)
        Me.cmbTipoEvaluacion.Name = "cmbTipoEvaluacion"
        Me.cmbTipoEvaluacion.Size = New System.Drawing.Size(240, 21)
        Me.cmbTipoEvaluacion.TabIndex = 0
        '
        'gbSala
        '
        Me.gbSala.Controls.Add(Me.txtNombre)
        Me.gbSala.Controls.Add(Me.cmbSala)
        Me.gbSala.Location = New System.Drawing.Point(8, 112)
        Me.gbSala.Name = "gbSala"
        Me.gbSala.Size = New System.Drawing.Size(256, 56)
        Me.gbSala.TabIndex = 3
        Me.gbSala.TabStop = False
        Me.gbSala.Text = "Sala"
        '
        'txtNombre
        '
        Me.txtNombre.BackColor = System.Drawing.Color.White
        Me.txtNombre.Location = New System.Drawing.Point(80, 112)
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.ReadOnly = True
        Me.txtNombre.Size = New System.Drawing.Size(48, 20)
        Me.txtNombre.TabIndex = 1
        Me.txtNombre.Visible = False
        '
        'cmbSala
        '
        Me.cmbSala.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSala.FormattingEnabled = True
        Me.cmbSala.Location = New System.Drawing.Point(8, 24)
        Me.cmbSala.Name = "cmbSala"
        Me.cmbSala.Size = New System.Drawing.Size(240, 21)
        Me.cmbSala.TabIndex = 0
        '
        'txtNombreCompleto
        '
        Me.txtNombreCompleto.Enabled = False
        Me.txtNombreCompleto.Location = New System.Drawing.Point(8, 88)
        Me.txtNombreCompleto.Name = "txtNombreCompleto"
        Me.txtNombreCompleto.Size = New System.Drawing.Size(472, 20)
        Me.txtNombreCompleto.TabIndex = 2
        '
        'lblNombreCompleto
        '
        Me.lblNombreCompleto.AutoSize = True
        Me.lblNombreCompleto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNombreCompleto.Location = New System.Drawing.Point(8, 72)
        Me.lblNombreCompleto.Name = "lblNombreCompleto"
        Me.lblNombreCompleto.Size = New System.Drawing.Size(58, 13)
        Me.lblNombreCompleto.TabIndex = 1
        Me.lblNombreCompleto.Text = "Nombre: "
        '
        'gbCurp
        '
        Me.gbCurp.Controls.Add(Me.btnBuscar)
        Me.gbCurp.Controls.Add(Me.txtCurp)
        Me.gbCurp.Location = New System.Drawing.Point(8, 24)
        Me.gbCurp.Name = "gbCurp"
        Me.gbCurp.Size = New System.Drawing.Size(256, 48)
        Me.gbCurp.TabIndex = 0
        Me.gbCurp.TabStop = False
        Me.gbCurp.Text = "CURP"
        '
        'btnBuscar
        '
        Me.btnBuscar.BackColor = System.Drawing.Color.White
        Me.btnBuscar.Image = CType(resources.GetObject("btnBuscar.Image"), System.Drawing.Image)
        Me.btnBuscar.Location = New System.Drawing.Point(216, 16)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(24, 24)
        Me.btnBuscar.TabIndex = 1
        Me.btnBuscar.UseVisualStyleBackColor = False
        '
        'txtCurp
        '
        Me.txtCurp.Enabled = False
        Me.txtCurp.Location = New System.Drawing.Point(8, 16)
        Me.txtCurp.Name = "txtCurp"
        Me.txtCurp.Size = New System.Drawing.Size(200, 20)
        Me.txtCurp.TabIndex = 0
        '
        'txtCurpBk
        '
        Me.txtCurpBk.Enabled = False
        Me.txtCurpBk.Location = New System.Drawing.Point(329, 575)
        Me.txtCurpBk.Name = "txtCurpBk"
        Me.txtCurpBk.Size = New System.Drawing.Size(10, 20)
        Me.txtCurpBk.TabIndex = 2
        Me.txtCurpBk.Visible = False
        '
        'btnVistaPrevia
        '
        Me.btnVistaPrevia.Location = New System.Drawing.Point(322, 523)
        Me.btnVistaPrevia.Name = "btnVistaPrevia"
        Me.btnVistaPrevia.Size = New System.Drawing.Size(75, 23)
        Me.btnVistaPrevia.TabIndex = 3
        Me.btnVistaPrevia.Text = "Vista Previa"
        Me.btnVistaPrevia.UseVisualStyleBackColor = True
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(418, 523)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 4
        Me.btnSalir.Text = "Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'tcReportes
        '
        Me.tcReportes.Controls.Add(Me.tpDesarrollo)
        Me.tcReportes.Location = New System.Drawing.Point(3, 3)
        Me.tcReportes.Name = "tcReportes"
        Me.tcReportes.SelectedIndex = 0
        Me.tcReportes.Size = New System.Drawing.Size(507, 572)
        Me.tcReportes.TabIndex = 5
        '
        'tpDesarrollo
        '
        Me.tpDesarrollo.Controls.Add(Me.gbReporte)
        Me.tpDesarrollo.Controls.Add(Me.gbParametros)
        Me.tpDesarrollo.Controls.Add(Me.btnSalir)
        Me.tpDesarrollo.Controls.Add(Me.btnVistaPrevia)
        Me.tpDesarrollo.Location = New System.Drawing.Point(4, 22)
        Me.tpDesarrollo.Name = "tpDesarrollo"
        Me.tpDesarrollo.Padding = New System.Windows.Forms.Padding(3)
        Me.tpDesarrollo.Size = New System.Drawing.Size(499, 546)
        Me.tpDesarrollo.TabIndex = 0
        Me.tpDesarrollo.Text = "Evaluación de Desarrollo"
        Me.tpDesarrollo.UseVisualStyleBackColor = True
        '
        'frmReporteEvaluacion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(510, 607)
        Me.Controls.Add(Me.tcReportes)
        Me.Controls.Add(Me.txtCurpBk)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReporteEvaluacion"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Reportes de Evaluación del Desarrollo"
        Me.gbReporte.ResumeLayout(False)
        Me.gbReporte.PerformLayout()
        Me.gbParametros.ResumeLayout(False)
        Me.gbParametros.PerformLayout()
        Me.gbSalaGral.ResumeLayout(False)
        Me.gbMes.ResumeLayout(False)
        Me.gbTipoEvaluacion.ResumeLayout(False)
        Me.gbSala.ResumeLayout(False)
        Me.gbSala.PerformLayout()
        Me.gbCurp.ResumeLayout(False)
        Me.gbCurp.PerformLayout()
        Me.tcReportes.ResumeLayout(False)
        Me.tpDesarrollo.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    ''' <summary>
    ''' WithEvents lets handlers bind to these controls with Handles clauses; InitializeComponent
    ''' assigns every one of them.
    ''' </summary>
    Friend WithEvents gbReporte As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' All six radio buttons sit in gbReporte, so checking one clears the others.
    ''' </summary>
    Friend WithEvents rbEvAnteriores As System.Windows.Forms.RadioButton
    Friend WithEvents rbMenoresCambioSala As System.Windows.Forms.RadioButton
    Friend WithEvents rbMenorNoEvaluado As System.Windows.Forms.RadioButton
    Friend WithEvents rbResultadosEvaluacion As System.Windows.Forms.RadioButton
    Friend WithEvents gbParametros As System.Windows.Forms.GroupBox
    Friend WithEvents gbCurp As System.Windows.Forms.GroupBox
    Friend WithEvents btnBuscar As System.Windows.Forms.Button
    Friend WithEvents lblNombreCompleto As System.Windows.Forms.Label
    Friend WithEvents txtNombreCompleto As System.Windows.Forms.TextBox
    Friend WithEvents gbSala As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' DropDownList means only listed items can be chosen, and InitializeComponent adds no items.
    ''' </summary>
    Friend WithEvents cmbSala As System.Windows.Forms.ComboBox
    Friend WithEvents gbTipoEvaluacion As System.Windows.Forms.GroupBox
    Friend WithEvents cmbTipoEvaluacion As System.Windows.Forms.ComboBox
    Friend WithEvents gbMes As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' With the custom format and up-down style, only month and year are shown, but Value still
    ''' carries a full date.
    ''' </summary>
    Friend WithEvents dtMes As System.Windows.Forms.DateTimePicker
    Friend WithEvents gbSalaGral As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Also a DropDownList that InitializeComponent leaves empty.
    ''' </summary>
    Friend WithEvents cmbSalaGral As System.Windows.Forms.ComboBox
    Friend WithEvents btnVistaPrevia As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    ''' <summary>
    ''' Starts disabled, so the user cannot type into it.
    ''' </summary>
    Friend WithEvents txtCurp As System.Windows.Forms.TextBox
    Friend WithEvents txtNombre As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Hidden and disabled, and added straight to the form rather than to the tab page.
    ''' </summary>
    Friend WithEvents txtCurpBk As System.Windows.Forms.TextBox
    Friend WithEvents rbEvaluacionEliminada As System.Windows.Forms.RadioButton
    Friend WithEvents rbMenoresAEvaluar As System.Windows.Forms.RadioButton
    Friend WithEvents tcReportes As System.Windows.Forms.TabControl
    ''' <summary>
    ''' This is the only page in tcReportes.
    ''' </summary>
    Friend WithEvents tpDesarrollo As System.Windows.Forms.TabPage
End Class
