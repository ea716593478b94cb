<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEmisionCredencial
    Inherits IxdeVio.AbstractForm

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

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEmisionCredencial))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnBuscarNino = New System.Windows.Forms.Button()
        Me.btnVerCredencial = New System.Windows.Forms.Button()
        Me.txtCurp = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblNSala = New System.Windows.Forms.Label()
        Me.lblNEstatus = New System.Windows.Forms.Label()
        Me.lblNFechaNacimiento = New System.Windows.Forms.Label()
        Me.lblNNombre = New System.Windows.Forms.Label()
        Me.lblSala = New System.Windows.Forms.Label()
        Me.lblEstatus = New System.Windows.Forms.Label()
        Me.lblFechaNacimiento = New System.Windows.Forms.Label()
        Me.lblNombre = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.dgvCredenciales = New System.Windows.Forms.DataGridView()
        Me.sNombreAsegurado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sParentesco = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sDescEstatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sFolio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnCancelarCredencial = New System.Windows.Forms.Button()
        Me.btnCrearCredencial = New System.Windows.Forms.Button()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.dgvCredenciales, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnBuscarNino)
        Me.GroupBox1.Controls.Add(Me.btnVerCredencial)
        Me.GroupBox1.Controls.Add(Me.txtCurp)
        Me.GroupBox1.Location = New System.Drawing.Point(372, 10)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(296, 48)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "CURP"
        '
        'btnBuscarNino
        '
        Me.btnBuscarNino.BackColor = System.Drawing.Color.White
        Me.btnBuscarNino.Image = CType(resources.GetObject("btnBuscarNino.Image"), System.Drawing.Image)
        Me.btnBuscarNino.Location = New System.Drawing.Point(152, 16)
        Me.btnBuscarNino.Name = "btnBuscarNino"
        Me.btnBuscarNino.Size = New System.Drawing.Size(24, 24)
        Me.btnBuscarNino.TabIndex = 1
        Me.btnBuscarNino.UseVisualStyleBackColor = True
        '
        'btnVerCredencial
        '
        Me.btnVerCredencial.Location = New System.Drawing.Point(184, 16)
        Me.btnVerCredencial.Name = "btnVerCredencial"
        Me.btnVerCredencial.Size = New System.Drawing.Size(104, 24)
        Me.btnVerCredencial.TabIndex = 2
        Me.btnVerCredencial.Text = "&Ver Credenciales"
        Me.btnVerCredencial.UseVisualStyleBackColor = True
        '
        'txtCurp
        '
        Me.txtCurp.Location = New System.Drawing.Point(8, 16)
        Me.txtCurp.Name = "txtCurp"
        Me.txtCurp.Size = New System.Drawing.Size(128, 20)
        Me.txtCurp.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblNSala)
        Me.GroupBox2.Controls.Add(Me.lblNEstatus)
        Me.GroupBox2.Controls.Add(Me.lblNFechaNacimiento)
        Me.GroupBox2.Controls.Add(Me.lblNNombre)
        Me.GroupBox2.Controls.Add(Me.lblSala)
        Me.GroupBox2.Controls.Add(Me.lblEstatus)
        Me.GroupBox2.Controls.Add(Me.lblFechaNacimiento)
        Me.GroupBox2.Controls.Add(Me.lblNombre)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 64)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(660, 88)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Datos del Niño"
        '
        'lblNSala
        '
        Me.lblNSala.AutoSize = True
        Me.lblNSala.Location = New System.Drawing.Point(456, 56)
        Me.lblNSala.Name = "lblNSala"
        Me.lblNSala.Size = New System.Drawing.Size(0, 13)
        Me.lblNSala.TabIndex = 7
        '
        'lblNEstatus
        '
        Me.lblNEstatus.AutoSize = True
        Me.lblNEstatus.Location = New System.Drawing.Point(456, 25)
        Me.lblNEstatus.Name = "lblNEstatus"
        Me.lblNEstatus.Size = New System.Drawing.Size(0, 13)
        Me.lblNEstatus.TabIndex = 3
        '
        'lblNFechaNacimiento
        '
        Me.lblNFechaNacimiento.AutoSize = True
        Me.lblNFechaNacimiento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNFechaNacimiento.Location = New System.Drawing.Point(136, 56)
        Me.lblNFechaNacimiento.Name = "lblNFechaNacimiento"
        Me.lblNFechaNacimiento.Size = New System.Drawing.Size(0, 13)
        Me.lblNFechaNacimiento.TabIndex = 5
        '
        'lblNNombre
        '
        Me.lblNNombre.AutoSize = True
        Me.lblNNombre.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNNombre.Location = New System.Drawing.Point(72, 24)
        Me.lblNNombre.Name = "lblNNombre"
        Me.lblNNombre.Size = New System.Drawing.Size(0, 13)
        Me.lblNNombre.TabIndex = 1
        '
        'lblSala
        '
        Me.lblSala.AutoSize = True
        Me.lblSala.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSala.Location = New System.Drawing.Point(400, 55)
        Me.lblSala.Name = "lblSala"
        Me.lblSala.Size = New System.Drawing.Size(34, 13)
        Me.lblSala.TabIndex = 6
        Me.lblSala.Text = "Sala :"
        '
        'lblEstatus
        '
        Me.lblEstatus.AutoSize = True
        Me.lblEstatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEstatus.Location = New System.Drawing.Point(400, 24)
        Me.lblEstatus.Name = "lblEstatus"
        Me.lblEstatus.Size = New System.Drawing.Size(48, 13)
        Me.lblEstatus.TabIndex = 2
        Me.lblEstatus.Text = "Estatus :"
        '
        'lblFechaNacimiento
        '
        Me.lblFechaNacimiento.AutoSize = True
        Me.lblFechaNacimiento.Location = New System.Drawing.Point(16, 56)
        Me.lblFechaNacimiento.Name = "lblFechaNacimiento"
        Me.lblFechaNacimiento.Size = New System.Drawing.Size(114, 13)
        Me.lblFechaNacimiento.TabIndex = 4
        Me.lblFechaNacimiento.Text = "Fecha de Nacimiento :"
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Location = New System.Drawing.Point(16, 24)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(50, 13)
        Me.lblNombre.TabIndex = 0
        Me.lblNombre.Text = "Nombre :"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnImprimir)
        Me.GroupBox3.Controls.Add(Me.dgvCredenciales)
        Me.GroupBox3.Controls.Add(Me.btnCancelarCredencial)
        Me.GroupBox3.Controls.Add(Me.btnCrearCredencial)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 168)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(660, 208)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Credenciales"
        '
        'btnImprimir
        '
        Me.btnImprimir.Location = New System.Drawing.Point(355, 176)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(145, 23)
        Me.btnImprimir.TabIndex = 1
        Me.btnImprimir.Text = "&Imprimir Credencial"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'dgvCredenciales
        '
        Me.dgvCredenciales.AllowUserToAddRows = False
        Me.dgvCredenciales.AllowUserToDeleteRows = False
        Me.dgvCredenciales.AllowUserToOrderColumns = True
        Me.dgvCredenciales.AllowUserToResizeRows = False
        Me.dgvCredenciales.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCredenciales.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.sNombreAsegurado, Me.sParentesco, Me.sDescEstatus, Me.sFolio})
        Me.dgvCredenciales.Location = New System.Drawing.Point(6, 18)
        Me.dgvCredenciales.MultiSelect = False
        Me.dgvCredenciales.Name = "dgvCredenciales"
        Me.dgvCredenciales.ReadOnly = True
        Me.dgvCredenciales.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvCredenciales.Size = New System.Drawing.Size(643, 152)
        Me.dgvCredenciales.TabIndex = 0
        Me.dgvCredenciales.AutoGenerateColumns = False
        '
        'sNombreAsegurado
        '
        Me.sNombreAsegurado.HeaderText = "Nombre Tutor"
        Me.sNombreAsegurado.Name = "sNombreAsegurado"
        Me.sNombreAsegurado.ReadOnly = True
        Me.sNombreAsegurado.Width = 280
        '
        'sParentesco
        '
        Me.sParentesco.HeaderText = "Parentesco"
        Me.sParentesco.Name = "sParentesco"
        Me.sParentesco.ReadOnly = True
        Me.sParentesco.Width = 140
        '
        'sDescEstatus
        '
        Me.sDescEstatus.HeaderText = "Estatus"
        Me.sDescEstatus.Name = "sDescEstatus"
        Me.sDescEstatus.ReadOnly = True
        Me.sDescEstatus.Width = 120
        '
        'sFolio
        '
        Me.sFolio.HeaderText = "Folio"
        Me.sFolio.Name = "sFolio"
        Me.sFolio.ReadOnly = True
        Me.sFolio.Width = 50
        '
        'btnCancelarCredencial
        '
        Me.btnCancelarCredencial.Location = New System.Drawing.Point(506, 176)
        Me.btnCancelarCredencial.Name = "btnCancelarCredencial"
        Me.btnCancelarCredencial.Size = New System.Drawing.Size(144, 23)
        Me.btnCancelarCredencial.TabIndex = 2
        Me.btnCancelarCredencial.Text = "Ca&ncelar Credencial"
        Me.btnCancelarCredencial.UseVisualStyleBackColor = True
        '
        'btnCrearCredencial
        '
        Me.btnCrearCredencial.Location = New System.Drawing.Point(506, 176)
        Me.btnCrearCredencial.Name = "btnCrearCredencial"
        Me.btnCrearCredencial.Size = New System.Drawing.Size(144, 23)
        Me.btnCrearCredencial.TabIndex = 4
        Me.btnCrearCredencial.Text = "&Crear Credencial"
        Me.btnCrearCredencial.UseVisualStyleBackColor = True
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(581, 382)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(76, 23)
        Me.btnSalir.TabIndex = 3
        Me.btnSalir.Text = "&Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'frmEmisionCredencial
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(679, 415)
        Me.Controls.Add(Me.btnSalir)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEmisionCredencial"
        Me.Text = "Emisión de Credencial"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.dgvCredenciales, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCurp As System.Windows.Forms.TextBox
    Friend WithEvents btnVerCredencial As System.Windows.Forms.Button
    Friend WithEvents btnBuscarNino As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents lblFechaNacimiento As System.Windows.Forms.Label
    Friend WithEvents lblEstatus As System.Windows.Forms.Label
    Friend WithEvents lblSala As System.Windows.Forms.Label
    Friend WithEvents lblNNombre As System.Windows.Forms.Label
    Friend WithEvents lblNFechaNacimiento As System.Windows.Forms.Label
    Friend WithEvents lblNEstatus As System.Windows.Forms.Label
    Friend WithEvents lblNSala As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents dgvCredenciales As System.Windows.Forms.DataGridView
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents btnCancelarCredencial As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents btnCrearCredencial As System.Windows.Forms.Button
    Friend WithEvents sNombreAsegurado As DataGridViewTextBoxColumn
    Friend WithEvents sParentesco As DataGridViewTextBoxColumn
    Friend WithEvents sDescEstatus As DataGridViewTextBoxColumn
    Friend WithEvents sFolio As DataGridViewTextBoxColumn
End Class
