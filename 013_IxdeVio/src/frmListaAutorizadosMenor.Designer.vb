<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListaAutorizadosMenor
    Inherits AbstractForm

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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.gbMenor = New System.Windows.Forms.GroupBox()
        Me.lblCURP = New System.Windows.Forms.Label()
        Me.lblTitCURP = New System.Windows.Forms.Label()
        Me.lblNombre = New System.Windows.Forms.Label()
        Me.lblTitNombre = New System.Windows.Forms.Label()
        Me.gbAutorizados = New System.Windows.Forms.GroupBox()
        Me.dgAutorizados = New System.Windows.Forms.DataGridView()
        Me.btnEliminar = New System.Windows.Forms.Button()
        Me.btnAgregar = New System.Windows.Forms.Button()
        Me.btnModificar = New System.Windows.Forms.Button()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.sClave = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sNombre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sDomicilio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sParentesco = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sCveParentesco = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gbMenor.SuspendLayout()
        Me.gbAutorizados.SuspendLayout()
        CType(Me.dgAutorizados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbMenor
        '
        Me.gbMenor.Controls.Add(Me.lblCURP)
        Me.gbMenor.Controls.Add(Me.lblTitCURP)
        Me.gbMenor.Controls.Add(Me.lblNombre)
        Me.gbMenor.Controls.Add(Me.lblTitNombre)
        Me.gbMenor.Location = New System.Drawing.Point(3, 3)
        Me.gbMenor.Name = "gbMenor"
        Me.gbMenor.Size = New System.Drawing.Size(618, 43)
        Me.gbMenor.TabIndex = 0
        Me.gbMenor.TabStop = False
        Me.gbMenor.Text = "Datos del Menor"
        '
        'lblCURP
        '
        Me.lblCURP.AutoSize = True
        Me.lblCURP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCURP.Location = New System.Drawing.Point(412, 19)
        Me.lblCURP.Name = "lblCURP"
        Me.lblCURP.Size = New System.Drawing.Size(66, 16)
        Me.lblCURP.TabIndex = 3
        Me.lblCURP.Text = "C.U.R.P."
        '
        'lblTitCURP
        '
        Me.lblTitCURP.AutoSize = True
        Me.lblTitCURP.Location = New System.Drawing.Point(348, 21)
        Me.lblTitCURP.Name = "lblTitCURP"
        Me.lblTitCURP.Size = New System.Drawing.Size(58, 13)
        Me.lblTitCURP.TabIndex = 2
        Me.lblTitCURP.Text = "C.U.R.P. : "
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNombre.Location = New System.Drawing.Point(81, 19)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(63, 16)
        Me.lblNombre.TabIndex = 1
        Me.lblNombre.Text = "Nombre"
        '
        'lblTitNombre
        '
        Me.lblTitNombre.AutoSize = True
        Me.lblTitNombre.Location = New System.Drawing.Point(22, 21)
        Me.lblTitNombre.Name = "lblTitNombre"
        Me.lblTitNombre.Size = New System.Drawing.Size(53, 13)
        Me.lblTitNombre.TabIndex = 0
        Me.lblTitNombre.Text = "Nombre : "
        '
        'gbAutorizados
        '
        Me.gbAutorizados.Controls.Add(Me.dgAutorizados)
        Me.gbAutorizados.Location = New System.Drawing.Point(3, 55)
        Me.gbAutorizados.Name = "gbAutorizados"
        Me.gbAutorizados.Size = New System.Drawing.Size(618, 255)
        Me.gbAutorizados.TabIndex = 1
        Me.gbAutorizados.TabStop = False
        Me.gbAutorizados.Text = "Personas Autorizadas"
        '
        'dgAutorizados
        '
        Me.dgAutorizados.AutoGenerateColumns = False
        Me.dgAutorizados.AllowUserToResizeRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgAutorizados.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgAutorizados.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgAutorizados.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.sClave, Me.sNombre, Me.sDomicilio, Me.sParentesco, Me.sCveParentesco})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgAutorizados.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgAutorizados.Location = New System.Drawing.Point(9, 19)
        Me.dgAutorizados.Name = "dgAutorizados"
        Me.dgAutorizados.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgAutorizados.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgAutorizados.Size = New System.Drawing.Size(600, 230)
        Me.dgAutorizados.TabIndex = 0
        '
        'btnEliminar
        '
        Me.btnEliminar.Location = New System.Drawing.Point(303, 316)
        Me.btnEliminar.Name = "btnEliminar"
        Me.btnEliminar.Size = New System.Drawing.Size(75, 23)
        Me.btnEliminar.TabIndex = 2
        Me.btnEliminar.Text = "&Eliminar"
        Me.btnEliminar.UseVisualStyleBackColor = True
        '
        'btnAgregar
        '
        Me.btnAgregar.Location = New System.Drawing.Point(384, 316)
        Me.btnAgregar.Name = "btnAgregar"
        Me.btnAgregar.Size = New System.Drawing.Size(75, 23)
        Me.btnAgregar.TabIndex = 3
        Me.btnAgregar.Text = "&Agregar"
        Me.btnAgregar.UseVisualStyleBackColor = True
        '
        'btnModificar
        '
        Me.btnModificar.Location = New System.Drawing.Point(465, 316)
        Me.btnModificar.Name = "btnModificar"
        Me.btnModificar.Size = New System.Drawing.Size(75, 23)
        Me.btnModificar.TabIndex = 4
        Me.btnModificar.Text = "&Modificar"
        Me.btnModificar.UseVisualStyleBackColor = True
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(546, 316)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 5
        Me.btnSalir.Text = "&Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'sClave
        '
        Me.sClave.HeaderText = "Clave"
        Me.sClave.Name = "sClave"
        Me.sClave.ReadOnly = True
        Me.sClave.Width = 80
        '
        'sNombre
        '
        Me.sNombre.HeaderText = "Nombre"
        Me.sNombre.Name = "sNombre"
        Me.sNombre.ReadOnly = True
        Me.sNombre.Width = 180
        '
        'sDomicilio
        '
        Me.sDomicilio.HeaderText = "Domicilio"
        Me.sDomicilio.Name = "sDomicilio"
        Me.sDomicilio.ReadOnly = True
        Me.sDomicilio.Width = 180
        '
        'sParentesco
        '
        Me.sParentesco.HeaderText = "Parentesco"
        Me.sParentesco.Name = "sParentesco"
        Me.sParentesco.ReadOnly = True
        '
        'sCveParentesco
        '
        Me.sCveParentesco.HeaderText = "CveParentesco"
        Me.sCveParentesco.Name = "sCveParentesco"
        Me.sCveParentesco.ReadOnly = True
        Me.sCveParentesco.Visible = False
        '
        'frmListaAutorizadosMenor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(624, 349)
        Me.Controls.Add(Me.btnSalir)
        Me.Controls.Add(Me.btnModificar)
        Me.Controls.Add(Me.btnAgregar)
        Me.Controls.Add(Me.btnEliminar)
        Me.Controls.Add(Me.gbAutorizados)
        Me.Controls.Add(Me.gbMenor)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmListaAutorizadosMenor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Personas Autorizadas"
        Me.gbMenor.ResumeLayout(False)
        Me.gbMenor.PerformLayout()
        Me.gbAutorizados.ResumeLayout(False)
        CType(Me.dgAutorizados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbMenor As System.Windows.Forms.GroupBox
    Friend WithEvents lblCURP As System.Windows.Forms.Label
    Friend WithEvents lblTitCURP As System.Windows.Forms.Label
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents lblTitNombre As System.Windows.Forms.Label
    Friend WithEvents gbAutorizados As System.Windows.Forms.GroupBox
    Friend WithEvents btnEliminar As System.Windows.Forms.Button
    Friend WithEvents btnAgregar As System.Windows.Forms.Button
    Friend WithEvents btnModificar As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents dgAutorizados As System.Windows.Forms.DataGridView
    Friend WithEvents sClave As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sNombre As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sDomicilio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sParentesco As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sCveParentesco As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
