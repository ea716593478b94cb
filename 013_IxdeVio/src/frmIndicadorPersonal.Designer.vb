<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIndicadorPersonal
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pbHuella = New System.Windows.Forms.PictureBox()
        Me.lblEstadoLector = New System.Windows.Forms.Label()
        Me.txtResultadoHuella = New System.Windows.Forms.TextBox()
        Me.txtCURP = New System.Windows.Forms.TextBox()
        Me.lblNombre = New System.Windows.Forms.Label()
        Me.lblHora = New System.Windows.Forms.Label()
        Me.lblMensaje = New System.Windows.Forms.Label()
        Me.btnSalir = New System.Windows.Forms.Button()
        CType(Me.pbHuella, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbHuella
        '
        Me.pbHuella.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbHuella.Location = New System.Drawing.Point(12, 12)
        Me.pbHuella.Name = "pbHuella"
        Me.pbHuella.Size = New System.Drawing.Size(150, 180)
        Me.pbHuella.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbHuella.TabStop = False
        '
        'lblEstadoLector
        '
        Me.lblEstadoLector.Location = New System.Drawing.Point(175, 12)
        Me.lblEstadoLector.Name = "lblEstadoLector"
        Me.lblEstadoLector.Size = New System.Drawing.Size(300, 40)
        '
        'txtResultadoHuella
        '
        Me.txtResultadoHuella.Location = New System.Drawing.Point(175, 55)
        Me.txtResultadoHuella.Name = "txtResultadoHuella"
        Me.txtResultadoHuella.ReadOnly = True
        Me.txtResultadoHuella.Size = New System.Drawing.Size(300, 20)
        Me.txtResultadoHuella.Visible = False
        '
        'txtCURP
        '
        Me.txtCURP.Location = New System.Drawing.Point(175, 80)
        Me.txtCURP.Name = "txtCURP"
        Me.txtCURP.ReadOnly = True
        Me.txtCURP.Size = New System.Drawing.Size(300, 20)
        '
        'lblNombre
        '
        Me.lblNombre.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblNombre.Location = New System.Drawing.Point(175, 110)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(300, 25)
        '
        'lblHora
        '
        Me.lblHora.Location = New System.Drawing.Point(175, 140)
        Me.lblHora.Name = "lblHora"
        Me.lblHora.Size = New System.Drawing.Size(300, 20)
        '
        'lblMensaje
        '
        Me.lblMensaje.Location = New System.Drawing.Point(175, 165)
        Me.lblMensaje.Name = "lblMensaje"
        Me.lblMensaje.Size = New System.Drawing.Size(300, 30)
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(390, 205)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(85, 25)
        Me.btnSalir.Text = "&Salir"
        '
        'frmIndicadorPersonal
        '
        Me.ClientSize = New System.Drawing.Size(487, 242)
        Me.Controls.Add(Me.pbHuella)
        Me.Controls.Add(Me.lblEstadoLector)
        Me.Controls.Add(Me.txtResultadoHuella)
        Me.Controls.Add(Me.txtCURP)
        Me.Controls.Add(Me.lblNombre)
        Me.Controls.Add(Me.lblHora)
        Me.Controls.Add(Me.lblMensaje)
        Me.Controls.Add(Me.btnSalir)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmIndicadorPersonal"
        Me.Text = "Registro de Indicadores de Personal"
        CType(Me.pbHuella, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pbHuella As System.Windows.Forms.PictureBox
    Friend WithEvents lblEstadoLector As System.Windows.Forms.Label
    Friend WithEvents txtResultadoHuella As System.Windows.Forms.TextBox
    Friend WithEvents txtCURP As System.Windows.Forms.TextBox
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents lblHora As System.Windows.Forms.Label
    Friend WithEvents lblMensaje As System.Windows.Forms.Label
    Friend WithEvents btnSalir As System.Windows.Forms.Button
End Class
