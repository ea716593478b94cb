<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTablasOMS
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.tcPesoTalla = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.gbEdadP = New System.Windows.Forms.GroupBox
        Me.rb0AnniosP = New System.Windows.Forms.RadioButton
        Me.rb2AnniosP = New System.Windows.Forms.RadioButton
        Me.rb5AnniosP = New System.Windows.Forms.RadioButton
        Me.gbGeneroP = New System.Windows.Forms.GroupBox
        Me.rbNinosP = New System.Windows.Forms.RadioButton
        Me.rbNinasP = New System.Windows.Forms.RadioButton
        Me.dgTablaP = New System.Windows.Forms.DataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.fNormal = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.gbGeneroT = New System.Windows.Forms.GroupBox
        Me.rbNinosT = New System.Windows.Forms.RadioButton
        Me.rbNinasT = New System.Windows.Forms.RadioButton
        Me.dgTablaT = New System.Windows.Forms.DataGridView
        Me.btnCerrar = New System.Windows.Forms.Button
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column11 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column12 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column13 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column14 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column15 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column16 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column17 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.tcPesoTalla.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.gbEdadP.SuspendLayout()
        Me.gbGeneroP.SuspendLayout()
        CType(Me.dgTablaP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.gbGeneroT.SuspendLayout()
        CType(Me.dgTablaT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tcPesoTalla
        '
        Me.tcPesoTalla.Controls.Add(Me.TabPage1)
        Me.tcPesoTalla.Controls.Add(Me.TabPage2)
        Me.tcPesoTalla.Location = New System.Drawing.Point(12, 12)
        Me.tcPesoTalla.Name = "tcPesoTalla"
        Me.tcPesoTalla.SelectedIndex = 0
        Me.tcPesoTalla.Size = New System.Drawing.Size(907, 576)
        Me.tcPesoTalla.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.gbEdadP)
        Me.TabPage1.Controls.Add(Me.gbGeneroP)
        Me.TabPage1.Controls.Add(Me.dgTablaP)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(899, 550)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Tablas de Peso"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'gbEdadP
        '
        Me.gbEdadP.Controls.Add(Me.rb0AnniosP)
        Me.gbEdadP.Controls.Add(Me.rb2AnniosP)
        Me.gbEdadP.Controls.Add(Me.rb5AnniosP)
        Me.gbEdadP.Location = New System.Drawing.Point(171, 485)
        Me.gbEdadP.Name = "gbEdadP"
        Me.gbEdadP.Size = New System.Drawing.Size(271, 52)
        Me.gbEdadP.TabIndex = 9
        Me.gbEdadP.TabStop = False
        Me.gbEdadP.Text = "Edad"
        '
        'rb0AnniosP
        '
        Me.rb0AnniosP.AutoSize = True
        Me.rb0AnniosP.Location = New System.Drawing.Point(6, 19)
        Me.rb0AnniosP.Name = "rb0AnniosP"
        Me.rb0AnniosP.Size = New System.Drawing.Size(75, 17)
        Me.rb0AnniosP.TabIndex = 5
        Me.rb0AnniosP.TabStop = True
        Me.rb0AnniosP.Text = "0 a 2 años"
        Me.rb0AnniosP.UseVisualStyleBackColor = True
        '
        'rb2AnniosP
        '
        Me.rb2AnniosP.AutoSize = True
        Me.rb2AnniosP.Location = New System.Drawing.Point(87, 19)
        Me.rb2AnniosP.Name = "rb2AnniosP"
        Me.rb2AnniosP.Size = New System.Drawing.Size(75, 17)
        Me.rb2AnniosP.TabIndex = 6
        Me.rb2AnniosP.TabStop = True
        Me.rb2AnniosP.Text = "2 a 5 años"
        Me.rb2AnniosP.UseVisualStyleBackColor = True
        '
        'rb5AnniosP
        '
        Me.rb5AnniosP.AutoSize = True
        Me.rb5AnniosP.Location = New System.Drawing.Point(168, 19)
        Me.rb5AnniosP.Name = "rb5AnniosP"
        Me.rb5AnniosP.Size = New System.Drawing.Size(75, 17)
        Me.rb5AnniosP.TabIndex = 7
        Me.rb5AnniosP.TabStop = True
        Me.rb5AnniosP.Text = "5 a 6 años"
        Me.rb5AnniosP.UseVisualStyleBackColor = True
        '
        'gbGeneroP
        '
        Me.gbGeneroP.Controls.Add(Me.rbNinosP)
        Me.gbGeneroP.Controls.Add(Me.rbNinasP)
        Me.gbGeneroP.Location = New System.Drawing.Point(22, 485)
        Me.gbGeneroP.Name = "gbGeneroP"
        Me.gbGeneroP.Size = New System.Drawing.Size(143, 52)
        Me.gbGeneroP.TabIndex = 8
        Me.gbGeneroP.TabStop = False
        Me.gbGeneroP.Text = "Genero"
        '
        'rbNinosP
        '
        Me.rbNinosP.AutoSize = True
        Me.rbNinosP.Location = New System.Drawing.Point(6, 19)
        Me.rbNinosP.Name = "rbNinosP"
        Me.rbNinosP.Size = New System.Drawing.Size(52, 17)
        Me.rbNinosP.TabIndex = 0
        Me.rbNinosP.TabStop = True
        Me.rbNinosP.Text = "Niños"
        Me.rbNinosP.UseVisualStyleBackColor = True
        '
        'rbNinasP
        '
        Me.rbNinasP.AutoSize = True
        Me.rbNinasP.Location = New System.Drawing.Point(64, 19)
        Me.rbNinasP.Name = "rbNinasP"
        Me.rbNinasP.Size = New System.Drawing.Size(52, 17)
        Me.rbNinasP.TabIndex = 1
        Me.rbNinasP.TabStop = True
        Me.rbNinasP.Text = "Niñas"
        Me.rbNinasP.UseVisualStyleBackColor = True
        '
        'dgTablaP
        '
        Me.dgTablaP.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgTablaP.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.fNormal, Me.Column5, Me.Column6, Me.Column7, Me.Column8})
        Me.dgTablaP.Location = New System.Drawing.Point(6, 15)
        Me.dgTablaP.Name = "dgTablaP"
        Me.dgTablaP.ReadOnly = True
        Me.dgTablaP.Size = New System.Drawing.Size(887, 454)
        Me.dgTablaP.TabIndex = 3
        '
        'Column1
        '
        Me.Column1.DataPropertyName = "fMedida"
        Me.Column1.HeaderText = "Medida"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 60
        '
        'Column2
        '
        Me.Column2.DataPropertyName = "fEmaciacionSevera"
        Me.Column2.HeaderText = "Emaciación Severa (3 DE)"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        '
        'Column3
        '
        Me.Column3.DataPropertyName = "fEmaciacion"
        Me.Column3.HeaderText = "Emaciación (2 DE9"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        '
        'fNormal
        '
        Me.fNormal.DataPropertyName = "fNormal"
        Me.fNormal.HeaderText = "Normal (1 DE)"
        Me.fNormal.Name = "fNormal"
        Me.fNormal.ReadOnly = True
        '
        'Column5
        '
        Me.Column5.DataPropertyName = "fIdeal"
        Me.Column5.HeaderText = "Ideal"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        '
        'Column6
        '
        Me.Column6.DataPropertyName = "fNormalCPRS"
        Me.Column6.HeaderText = "Normal con Posible Riesgo de Sobrepeso (1 DE)"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.Width = 160
        '
        'Column7
        '
        Me.Column7.DataPropertyName = "fSobrepeso"
        Me.Column7.HeaderText = "Sobrepeso (2 DE)"
        Me.Column7.Name = "Column7"
        Me.Column7.ReadOnly = True
        '
        'Column8
        '
        Me.Column8.DataPropertyName = "fObesidad"
        Me.Column8.HeaderText = "Obesidad (3 DE)"
        Me.Column8.Name = "Column8"
        Me.Column8.ReadOnly = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.gbGeneroT)
        Me.TabPage2.Controls.Add(Me.dgTablaT)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(899, 550)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Tablas de Talla"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'gbGeneroT
        '
        Me.gbGeneroT.Controls.Add(Me.rbNinosT)
        Me.gbGeneroT.Controls.Add(Me.rbNinasT)
        Me.gbGeneroT.Location = New System.Drawing.Point(22, 485)
        Me.gbGeneroT.Name = "gbGeneroT"
        Me.gbGeneroT.Size = New System.Drawing.Size(143, 52)
        Me.gbGeneroT.TabIndex = 7
        Me.gbGeneroT.TabStop = False
        Me.gbGeneroT.Text = "Genero"
        '
        'rbNinosT
        '
        Me.rbNinosT.AutoSize = True
        Me.rbNinosT.Location = New System.Drawing.Point(6, 19)
        Me.rbNinosT.Name = "rbNinosT"
        Me.rbNinosT.Size = New System.Drawing.Size(52, 17)
        Me.rbNinosT.TabIndex = 1
        Me.rbNinosT.Text = "Niños"
        Me.rbNinosT.UseVisualStyleBackColor = True
        '
        'rbNinasT
        '
        Me.rbNinasT.AutoSize = True
        Me.rbNinasT.Location = New System.Drawing.Point(64, 19)
        Me.rbNinasT.Name = "rbNinasT"
        Me.rbNinasT.Size = New System.Drawing.Size(52, 17)
        Me.rbNinasT.TabIndex = 2
        Me.rbNinasT.Text = "Niñas"
        Me.rbNinasT.UseVisualStyleBackColor = True
        '
        'dgTablaT
        '
        Me.dgTablaT.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgTablaT.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column10, Me.Column11, Me.Column12, Me.Column13, Me.Column14, Me.Column15, Me.Column16, Me.Column17})
        Me.dgTablaT.Location = New System.Drawing.Point(28, 21)
        Me.dgTablaT.Name = "dgTablaT"
        Me.dgTablaT.ReadOnly = True
        Me.dgTablaT.Size = New System.Drawing.Size(840, 445)
        Me.dgTablaT.TabIndex = 3
        '
        'btnCerrar
        '
        Me.btnCerrar.Location = New System.Drawing.Point(840, 595)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(75, 23)
        Me.btnCerrar.TabIndex = 1
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'Column10
        '
        Me.Column10.DataPropertyName = "iEdad"
        Me.Column10.HeaderText = "Edad"
        Me.Column10.Name = "Column10"
        Me.Column10.ReadOnly = True
        Me.Column10.Width = 80
        '
        'Column11
        '
        Me.Column11.DataPropertyName = "fTallaBajaSevera"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.Column11.DefaultCellStyle = DataGridViewCellStyle1
        Me.Column11.HeaderText = "Talla Baja Severa (3DE)"
        Me.Column11.Name = "Column11"
        Me.Column11.ReadOnly = True
        '
        'Column12
        '
        Me.Column12.DataPropertyName = "fTallaBaja"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.Column12.DefaultCellStyle = DataGridViewCellStyle2
        Me.Column12.HeaderText = "Talla Baja (2DE)"
        Me.Column12.Name = "Column12"
        Me.Column12.ReadOnly = True
        '
        'Column13
        '
        Me.Column13.DataPropertyName = "fNormal"
        Me.Column13.HeaderText = "Normal (1DE)"
        Me.Column13.Name = "Column13"
        Me.Column13.ReadOnly = True
        '
        'Column14
        '
        Me.Column14.DataPropertyName = "fIdeal"
        Me.Column14.HeaderText = "Ideal"
        Me.Column14.Name = "Column14"
        Me.Column14.ReadOnly = True
        '
        'Column15
        '
        Me.Column15.DataPropertyName = "fNormalI"
        Me.Column15.HeaderText = "Normal (1DE)"
        Me.Column15.Name = "Column15"
        Me.Column15.ReadOnly = True
        '
        'Column16
        '
        Me.Column16.DataPropertyName = "fNormalII"
        Me.Column16.HeaderText = "Normal (2DE)"
        Me.Column16.Name = "Column16"
        Me.Column16.ReadOnly = True
        '
        'Column17
        '
        Me.Column17.DataPropertyName = "fAlta"
        Me.Column17.HeaderText = "Alta (3DE)"
        Me.Column17.Name = "Column17"
        Me.Column17.ReadOnly = True
        '
        'frmTablasOMS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(930, 630)
        Me.Controls.Add(Me.btnCerrar)
        Me.Controls.Add(Me.tcPesoTalla)
        Me.Name = "frmTablasOMS"
        Me.Text = "Tablas OMS"
        Me.tcPesoTalla.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.gbEdadP.ResumeLayout(False)
        Me.gbEdadP.PerformLayout()
        Me.gbGeneroP.ResumeLayout(False)
        Me.gbGeneroP.PerformLayout()
        CType(Me.dgTablaP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.gbGeneroT.ResumeLayout(False)
        Me.gbGeneroT.PerformLayout()
        CType(Me.dgTablaT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tcPesoTalla As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents rbNinasP As System.Windows.Forms.RadioButton
    Friend WithEvents rbNinosP As System.Windows.Forms.RadioButton
    Friend WithEvents rbNinasT As System.Windows.Forms.RadioButton
    Friend WithEvents rbNinosT As System.Windows.Forms.RadioButton
    Friend WithEvents dgTablaP As System.Windows.Forms.DataGridView
    Friend WithEvents dgTablaT As System.Windows.Forms.DataGridView
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents rb2AnniosP As System.Windows.Forms.RadioButton
    Friend WithEvents rb0AnniosP As System.Windows.Forms.RadioButton
    Friend WithEvents rb5AnniosP As System.Windows.Forms.RadioButton
    Friend WithEvents gbEdadP As System.Windows.Forms.GroupBox
    Friend WithEvents gbGeneroP As System.Windows.Forms.GroupBox
    Friend WithEvents gbGeneroT As System.Windows.Forms.GroupBox
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents fNormal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column17 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
