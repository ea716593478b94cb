<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmActivarPersonal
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
        Me.gbPersonal = New System.Windows.Forms.GroupBox()
        Me.lblCURP = New System.Windows.Forms.Label()
        Me.txtCURP = New System.Windows.Forms.TextBox()
        Me.btnBuscaFolio = New System.Windows.Forms.Button()
        Me.lblCategoria = New System.Windows.Forms.Label()
        Me.txtCategoria = New System.Windows.Forms.TextBox()
        Me.lblSalaAtencion = New System.Windows.Forms.Label()
        Me.txtSalaAtencion = New System.Windows.Forms.TextBox()
        Me.lblSala = New System.Windows.Forms.Label()
        Me.cbSala = New System.Windows.Forms.ComboBox()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.gbPersonal.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbPersonal
        '
        Me.gbPersonal.Controls.Add(Me.lblCURP)
        Me.gbPersonal.Controls.Add(Me.txtCURP)
        Me.gbPersonal.Controls.Add(Me.btnBuscaFolio)
        Me.gbPersonal.Controls.Add(Me.lblCategoria)
        Me.gbPersonal.Controls.Add(Me.txtCategoria)
        Me.gbPersonal.Controls.Add(Me.lblSalaAtencion)
        Me.gbPersonal.Controls.Add(Me.txtSalaAtencion)
        Me.gbPersonal.Controls.Add(Me.lblSala)
        Me.gbPersonal.Controls.Add(Me.cbSala)
        Me.gbPersonal.Location = New System.Drawing.Point(12, 12)
        Me.gbPersonal.Name = "gbPersonal"
        Me.gbPersonal.Size = New System.Drawing.Size(460, 150)
        Me.gbPersonal.TabStop = False
        Me.gbPersonal.Text = "Personal dado de baja"
        '
        'lblCURP
        '
        Me.lblCURP.AutoSize = True
        Me.lblCURP.Location = New System.Drawing.Point(10, 25)
        Me.lblCURP.Name = "lblCURP"
        Me.lblCURP.Text = "CURP:"
        '
        'txtCURP
        '
        Me.txtCURP.Location = New System.Drawing.Point(130, 22)
        Me.txtCURP.Name = "txtCURP"
        Me.txtCURP.ReadOnly = True
        Me.txtCURP.Size = New System.Drawing.Size(200, 20)
        '
        'btnBuscaFolio
        '
        Me.btnBuscaFolio.Location = New System.Drawing.Point(340, 20)
        Me.btnBuscaFolio.Name = "btnBuscaFolio"
        Me.btnBuscaFolio.Size = New System.Drawing.Size(100, 23)
        Me.btnBuscaFolio.Text = "&Buscar"
        '
        'lblCategoria
        '
        Me.lblCategoria.AutoSize = True
        Me.lblCategoria.Location = New System.Drawing.Point(10, 55)
        Me.lblCategoria.Name = "lblCategoria"
        Me.lblCategoria.Text = "Categoría:"
        '
        'txtCategoria
        '
        Me.txtCategoria.Location = New System.Drawing.Point(130, 52)
        Me.txtCategoria.Name = "txtCategoria"
        Me.txtCategoria.ReadOnly = True
        Me.txtCategoria.Size = New System.Drawing.Size(310, 20)
        '
        'lblSalaAtencion
        '
        Me.lblSalaAtencion.AutoSize = True
        Me.lblSalaAtencion.Location = New System.Drawing.Point(10, 85)
        Me.lblSalaAtencion.Name = "lblSalaAtencion"
        Me.lblSalaAtencion.Text = "Sala de atención:"
        '
        'txtSalaAtencion
        '
        Me.txtSalaAtencion.Location = New System.Drawing.Point(130, 82)
        Me.txtSalaAtencion.Name = "txtSalaAtencion"
        Me.txtSalaAtencion.ReadOnly = True
        Me.txtSalaAtencion.Size = New System.Drawing.Size(310, 20)
        '
        'lblSala
        '
        Me.lblSala.AutoSize = True
        Me.lblSala.Location = New System.Drawing.Point(10, 115)
        Me.lblSala.Name = "lblSala"
        Me.lblSala.Text = "Sala de reingreso:"
        '
        'cbSala
        '
        Me.cbSala.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSala.Location = New System.Drawing.Point(130, 112)
        Me.cbSala.Name = "cbSala"
        Me.cbSala.Size = New System.Drawing.Size(310, 21)
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(290, 172)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(85, 25)
        Me.btnAceptar.Text = "&Aceptar"
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(387, 172)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(85, 25)
        Me.btnSalir.Text = "&Salir"
        '
        'frmActivarPersonal
        '
        Me.ClientSize = New System.Drawing.Size(484, 210)
        Me.Controls.Add(Me.gbPersonal)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.btnSalir)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmActivarPersonal"
        Me.Text = "Reingreso de Personal"
        Me.gbPersonal.ResumeLayout(False)
        Me.gbPersonal.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbPersonal As System.Windows.Forms.GroupBox
    Friend WithEvents lblCURP As System.Windows.Forms.Label
    Friend WithEvents txtCURP As System.Windows.Forms.TextBox
    Friend WithEvents btnBuscaFolio As System.Windows.Forms.Button
    Friend WithEvents lblCategoria As System.Windows.Forms.Label
    Friend WithEvents txtCategoria As System.Windows.Forms.TextBox
    Friend WithEvents lblSalaAtencion As System.Windows.Forms.Label
    Friend WithEvents txtSalaAtencion As System.Windows.Forms.TextBox
    Friend WithEvents lblSala As System.Windows.Forms.Label
    Friend WithEvents cbSala As System.Windows.Forms.ComboBox
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
End Class
