<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAlarmaEncuestaBajas
    Inherits Global.IxdeVio.AbstractForm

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
        Me.btnVistaPrevia = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtEntradas = New System.Windows.Forms.TextBox()
        Me.dgvAlarma = New System.Windows.Forms.DataGridView()
        Me.iId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sNombreCompleto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sCURPNino = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sMotivoBaja = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dFechaBaja = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sVencimiento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Encuesta = New System.Windows.Forms.DataGridViewLinkColumn()
        CType(Me.dgvAlarma, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnVistaPrevia
        '
        Me.btnVistaPrevia.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnVistaPrevia.Location = New System.Drawing.Point(797, 258)
        Me.btnVistaPrevia.Name = "btnVistaPrevia"
        Me.btnVistaPrevia.Size = New System.Drawing.Size(88, 24)
        Me.btnVistaPrevia.TabIndex = 5
        Me.btnVistaPrevia.Text = "&Vista previa"
        Me.btnVistaPrevia.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 269)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Total de Niños"
        '
        'txtEntradas
        '
        Me.txtEntradas.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtEntradas.Enabled = False
        Me.txtEntradas.Location = New System.Drawing.Point(94, 266)
        Me.txtEntradas.Name = "txtEntradas"
        Me.txtEntradas.Size = New System.Drawing.Size(48, 20)
        Me.txtEntradas.TabIndex = 3
        Me.txtEntradas.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'dgvAlarma
        '
        Me.dgvAlarma.AllowUserToAddRows = False
        Me.dgvAlarma.AllowUserToDeleteRows = False
        Me.dgvAlarma.AllowUserToOrderColumns = True
        Me.dgvAlarma.AllowUserToResizeRows = False
        Me.dgvAlarma.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAlarma.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.iId, Me.sNombreCompleto, Me.sCURPNino, Me.sMotivoBaja, Me.dFechaBaja, Me.sVencimiento, Me.Encuesta})
        Me.dgvAlarma.Location = New System.Drawing.Point(1, 1)
        Me.dgvAlarma.Name = "dgvAlarma"
        Me.dgvAlarma.ReadOnly = True
        Me.dgvAlarma.Size = New System.Drawing.Size(884, 250)
        Me.dgvAlarma.TabIndex = 1
        '
        'iId
        '
        Me.iId.DataPropertyName = "iId"
        Me.iId.HeaderText = "iId"
        Me.iId.Name = "iId"
        Me.iId.ReadOnly = True
        Me.iId.Visible = False
        '
        'sNombreCompleto
        '
        Me.sNombreCompleto.DataPropertyName = "sNombreCompleto"
        Me.sNombreCompleto.HeaderText = "Nombre del Niño"
        Me.sNombreCompleto.Name = "sNombreCompleto"
        Me.sNombreCompleto.ReadOnly = True
        Me.sNombreCompleto.Width = 250
        '
        'sCURPNino
        '
        Me.sCURPNino.DataPropertyName = "sCURPNino"
        Me.sCURPNino.HeaderText = "CURP"
        Me.sCURPNino.Name = "sCURPNino"
        Me.sCURPNino.ReadOnly = True
        Me.sCURPNino.Width = 140
        '
        'sMotivoBaja
        '
        Me.sMotivoBaja.DataPropertyName = "sMotivoBaja"
        Me.sMotivoBaja.HeaderText = "Motivo de Baja"
        Me.sMotivoBaja.Name = "sMotivoBaja"
        Me.sMotivoBaja.ReadOnly = True
        Me.sMotivoBaja.Width = 160
        '
        'dFechaBaja
        '
        Me.dFechaBaja.DataPropertyName = "dFechaBaja"
        Me.dFechaBaja.HeaderText = "Fecha de Baja"
        Me.dFechaBaja.Name = "dFechaBaja"
        Me.dFechaBaja.ReadOnly = True
        Me.dFechaBaja.Width = 90
        '
        'sVencimiento
        '
        Me.sVencimiento.DataPropertyName = "sVencimiento"
        Me.sVencimiento.HeaderText = "Vencimiento"
        Me.sVencimiento.Name = "sVencimiento"
        Me.sVencimiento.ReadOnly = True
        '
        'Encuesta
        '
        Me.Encuesta.DataPropertyName = "Encuesta"
        Me.Encuesta.HeaderText = "Encuesta"
        Me.Encuesta.Name = "Encuesta"
        Me.Encuesta.ReadOnly = True
        Me.Encuesta.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Encuesta.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Encuesta.Text = "Capturar Encuesta"
        '
        'frmAlarmaEncuestaBajas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(886, 298)
        Me.Controls.Add(Me.btnVistaPrevia)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtEntradas)
        Me.Controls.Add(Me.dgvAlarma)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAlarmaEncuestaBajas"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Niños dados de Baja por 'Faltas Consecutivas' o 'Voluntario'"
        CType(Me.dgvAlarma, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgvAlarma As System.Windows.Forms.DataGridView
    Friend WithEvents txtEntradas As System.Windows.Forms.TextBox
    Friend WithEvents iId As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sNombreCompleto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sCURPNino As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sMotivoBaja As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dFechaBaja As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sVencimiento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Encuesta As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnVistaPrevia As System.Windows.Forms.Button
End Class
