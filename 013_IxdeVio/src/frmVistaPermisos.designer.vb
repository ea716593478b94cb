<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVistaPermisos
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
        Me.gbPerfiles = New System.Windows.Forms.GroupBox()
        Me.cboPerfiles = New System.Windows.Forms.ComboBox()
        Me.lblPerfil = New System.Windows.Forms.Label()
        Me.dgvPerfiles = New System.Windows.Forms.DataGridView()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.gbPerfiles.SuspendLayout()
        CType(Me.dgvPerfiles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbPerfiles
        '
        Me.gbPerfiles.Controls.Add(Me.cboPerfiles)
        Me.gbPerfiles.Controls.Add(Me.lblPerfil)
        Me.gbPerfiles.Location = New System.Drawing.Point(12, 12)
        Me.gbPerfiles.Name = "gbPerfiles"
        Me.gbPerfiles.Size = New System.Drawing.Size(473, 46)
        Me.gbPerfiles.TabIndex = 0
        Me.gbPerfiles.TabStop = False
        Me.gbPerfiles.Text = "Perfiles"
        '
        'cboPerfiles
        '
        Me.cboPerfiles.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPerfiles.FormattingEnabled = True
        Me.cboPerfiles.Location = New System.Drawing.Point(83, 17)
        Me.cboPerfiles.Name = "cboPerfiles"
        Me.cboPerfiles.Size = New System.Drawing.Size(335, 21)
        Me.cboPerfiles.TabIndex = 1
        '
        'lblPerfil
        '
        Me.lblPerfil.AutoSize = True
        Me.lblPerfil.Location = New System.Drawing.Point(20, 20)
        Me.lblPerfil.Name = "lblPerfil"
        Me.lblPerfil.Size = New System.Drawing.Size(33, 13)
        Me.lblPerfil.TabIndex = 0
        Me.lblPerfil.Text = "Perfil:"
        '
        'dgvPerfiles
        '
        Me.dgvPerfiles.AllowUserToResizeRows = False
        Me.dgvPerfiles.AutoGenerateColumns = False
        Me.dgvPerfiles.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPerfiles.Location = New System.Drawing.Point(12, 64)
        Me.dgvPerfiles.Name = "dgvPerfiles"
        Me.dgvPerfiles.Size = New System.Drawing.Size(473, 190)
        Me.dgvPerfiles.TabIndex = 1
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(410, 260)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 2
        Me.btnSalir.Text = "Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'frmVistaPermisos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(497, 293)
        Me.Controls.Add(Me.btnSalir)
        Me.Controls.Add(Me.dgvPerfiles)
        Me.Controls.Add(Me.gbPerfiles)
        Me.Name = "frmVistaPermisos"
        Me.Text = "Consulta de Permisos"
        Me.gbPerfiles.ResumeLayout(False)
        Me.gbPerfiles.PerformLayout()
        CType(Me.dgvPerfiles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbPerfiles As System.Windows.Forms.GroupBox
    Friend WithEvents cboPerfiles As System.Windows.Forms.ComboBox
    Friend WithEvents lblPerfil As System.Windows.Forms.Label
    Friend WithEvents dgvPerfiles As System.Windows.Forms.DataGridView
    Friend WithEvents btnSalir As System.Windows.Forms.Button
End Class
