<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImpresionCredencial
    Inherits IxdeVio.AbstractForm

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.pbFotoCredencial = New System.Windows.Forms.PictureBox()
        Me.lblNombre = New System.Windows.Forms.Label()
        Me.lblNino = New System.Windows.Forms.Label()
        Me.lblGuarderia = New System.Windows.Forms.Label()
        Me.lblDirectora = New System.Windows.Forms.Label()
        Me.lblFolio = New System.Windows.Forms.Label()
        Me.btnFoto = New System.Windows.Forms.Button()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.pdCredencial = New System.Drawing.Printing.PrintDocument()
        CType(Me.pbFotoCredencial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbFotoCredencial
        '
        Me.pbFotoCredencial.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbFotoCredencial.Location = New System.Drawing.Point(12, 12)
        Me.pbFotoCredencial.Name = "pbFotoCredencial"
        Me.pbFotoCredencial.Size = New System.Drawing.Size(100, 110)
        Me.pbFotoCredencial.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'lblGuarderia
        '
        Me.lblGuarderia.Location = New System.Drawing.Point(124, 12)
        Me.lblGuarderia.Name = "lblGuarderia"
        Me.lblGuarderia.Size = New System.Drawing.Size(300, 20)
        '
        'lblNombre
        '
        Me.lblNombre.Location = New System.Drawing.Point(124, 36)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(300, 20)
        '
        'lblNino
        '
        Me.lblNino.Location = New System.Drawing.Point(124, 60)
        Me.lblNino.Name = "lblNino"
        Me.lblNino.Size = New System.Drawing.Size(300, 20)
        '
        'lblFolio
        '
        Me.lblFolio.Location = New System.Drawing.Point(124, 84)
        Me.lblFolio.Name = "lblFolio"
        Me.lblFolio.Size = New System.Drawing.Size(300, 20)
        '
        'lblDirectora
        '
        Me.lblDirectora.Location = New System.Drawing.Point(124, 108)
        Me.lblDirectora.Name = "lblDirectora"
        Me.lblDirectora.Size = New System.Drawing.Size(300, 20)
        '
        'btnFoto
        '
        Me.btnFoto.Location = New System.Drawing.Point(12, 140)
        Me.btnFoto.Name = "btnFoto"
        Me.btnFoto.Size = New System.Drawing.Size(100, 28)
        Me.btnFoto.Text = "Video"
        Me.btnFoto.UseVisualStyleBackColor = True
        '
        'btnImprimir
        '
        Me.btnImprimir.Location = New System.Drawing.Point(218, 140)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(100, 28)
        Me.btnImprimir.Text = "Imprimir"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(324, 140)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(100, 28)
        Me.btnSalir.Text = "Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'frmImpresionCredencial
        '
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(440, 180)
        Me.Controls.Add(Me.pbFotoCredencial)
        Me.Controls.Add(Me.lblGuarderia)
        Me.Controls.Add(Me.lblNombre)
        Me.Controls.Add(Me.lblNino)
        Me.Controls.Add(Me.lblFolio)
        Me.Controls.Add(Me.lblDirectora)
        Me.Controls.Add(Me.btnFoto)
        Me.Controls.Add(Me.btnImprimir)
        Me.Controls.Add(Me.btnSalir)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImpresionCredencial"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Impresión de Credencial"
        CType(Me.pbFotoCredencial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents pbFotoCredencial As System.Windows.Forms.PictureBox
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents lblNino As System.Windows.Forms.Label
    Friend WithEvents lblGuarderia As System.Windows.Forms.Label
    Friend WithEvents lblDirectora As System.Windows.Forms.Label
    Friend WithEvents lblFolio As System.Windows.Forms.Label
    Friend WithEvents btnFoto As System.Windows.Forms.Button
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents pdCredencial As System.Drawing.Printing.PrintDocument
End Class
