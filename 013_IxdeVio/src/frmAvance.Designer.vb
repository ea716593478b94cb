<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAvance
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAvance))
        Me.lblMensaje = New System.Windows.Forms.Label
        Me.lblDescarga = New System.Windows.Forms.Label
        Me.lblEnvio = New System.Windows.Forms.Label
        Me.pgAvanceSC = New System.Windows.Forms.ProgressBar
        Me.pgAvanceCS = New System.Windows.Forms.ProgressBar
        Me.lblAvisoAvance = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblMensaje
        '
        Me.lblMensaje.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMensaje.BackColor = System.Drawing.Color.Transparent
        Me.lblMensaje.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMensaje.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblMensaje.Location = New System.Drawing.Point(370, 25)
        Me.lblMensaje.Name = "lblMensaje"
        Me.lblMensaje.Size = New System.Drawing.Size(360, 48)
        Me.lblMensaje.TabIndex = 0
        Me.lblMensaje.Text = "El sistema está sincronizando su información al nivel central. No interrumpa su c" & _
            "onexión a Internet hasta que reciba la confirmación de la conclusión del proceso."
        '
        'lblDescarga
        '
        Me.lblDescarga.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDescarga.BackColor = System.Drawing.Color.Transparent
        Me.lblDescarga.Location = New System.Drawing.Point(374, 113)
        Me.lblDescarga.Name = "lblDescarga"
        Me.lblDescarga.Size = New System.Drawing.Size(352, 16)
        Me.lblDescarga.TabIndex = 2
        Me.lblDescarga.Text = "Descarga de actualizaciones del servidor"
        Me.lblDescarga.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblEnvio
        '
        Me.lblEnvio.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblEnvio.BackColor = System.Drawing.Color.Transparent
        Me.lblEnvio.Location = New System.Drawing.Point(374, 169)
        Me.lblEnvio.Name = "lblEnvio"
        Me.lblEnvio.Size = New System.Drawing.Size(352, 16)
        Me.lblEnvio.TabIndex = 4
        Me.lblEnvio.Text = "Envío de información de la guardería al servidor"
        Me.lblEnvio.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pgAvanceSC
        '
        Me.pgAvanceSC.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pgAvanceSC.Location = New System.Drawing.Point(374, 89)
        Me.pgAvanceSC.Name = "pgAvanceSC"
        Me.pgAvanceSC.Size = New System.Drawing.Size(352, 23)
        Me.pgAvanceSC.TabIndex = 1
        '
        'pgAvanceCS
        '
        Me.pgAvanceCS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pgAvanceCS.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.pgAvanceCS.Location = New System.Drawing.Point(374, 145)
        Me.pgAvanceCS.Name = "pgAvanceCS"
        Me.pgAvanceCS.Size = New System.Drawing.Size(352, 23)
        Me.pgAvanceCS.TabIndex = 3
        '
        'lblAvisoAvance
        '
        Me.lblAvisoAvance.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAvisoAvance.AutoSize = True
        Me.lblAvisoAvance.BackColor = System.Drawing.Color.Transparent
        Me.lblAvisoAvance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAvisoAvance.ForeColor = System.Drawing.Color.Red
        Me.lblAvisoAvance.Location = New System.Drawing.Point(374, 196)
        Me.lblAvisoAvance.Name = "lblAvisoAvance"
        Me.lblAvisoAvance.Size = New System.Drawing.Size(0, 13)
        Me.lblAvisoAvance.TabIndex = 5
        Me.lblAvisoAvance.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmAvance
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1036, 650)
        Me.Controls.Add(Me.lblAvisoAvance)
        Me.Controls.Add(Me.pgAvanceCS)
        Me.Controls.Add(Me.pgAvanceSC)
        Me.Controls.Add(Me.lblEnvio)
        Me.Controls.Add(Me.lblDescarga)
        Me.Controls.Add(Me.lblMensaje)
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmAvance"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sincronizando..."
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblMensaje As System.Windows.Forms.Label
    Friend WithEvents lblDescarga As System.Windows.Forms.Label
    Friend WithEvents lblEnvio As System.Windows.Forms.Label
    Friend WithEvents pgAvanceSC As System.Windows.Forms.ProgressBar
    Friend WithEvents pgAvanceCS As System.Windows.Forms.ProgressBar
    Friend WithEvents lblAvisoAvance As System.Windows.Forms.Label
End Class
