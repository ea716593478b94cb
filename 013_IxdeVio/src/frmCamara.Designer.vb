<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCamara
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
        Me.btnTomarFoto = New System.Windows.Forms.Button()
        Me.picCamara = New System.Windows.Forms.PictureBox()
        Me.picFoto = New System.Windows.Forms.PictureBox()
        Me.gbxFoto = New System.Windows.Forms.GroupBox()
        Me.btnAsignarFoto = New System.Windows.Forms.Button()
        Me.pnlVideo = New System.Windows.Forms.Panel()
        Me.gbxVideo = New System.Windows.Forms.GroupBox()
        CType(Me.picCamara, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picFoto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxFoto.SuspendLayout()
        Me.pnlVideo.SuspendLayout()
        Me.gbxVideo.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnTomarFoto
        '
        Me.btnTomarFoto.Location = New System.Drawing.Point(405, 168)
        Me.btnTomarFoto.Name = "btnTomarFoto"
        Me.btnTomarFoto.Size = New System.Drawing.Size(100, 57)
        Me.btnTomarFoto.TabIndex = 1
        Me.btnTomarFoto.Text = "Tomar Foto"
        Me.btnTomarFoto.UseVisualStyleBackColor = True
        '
        'picCamara
        '
        Me.picCamara.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picCamara.Location = New System.Drawing.Point(0, 0)
        Me.picCamara.Name = "picCamara"
        Me.picCamara.Size = New System.Drawing.Size(320, 240)
        Me.picCamara.TabIndex = 0
        Me.picCamara.TabStop = False
        Me.picCamara.WaitOnLoad = True
        '
        'picFoto
        '
        Me.picFoto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picFoto.Location = New System.Drawing.Point(20, 20)
        Me.picFoto.Name = "picFoto"
        Me.picFoto.Size = New System.Drawing.Size(100, 110)
        Me.picFoto.TabIndex = 2
        Me.picFoto.TabStop = False
        '
        'gbxFoto
        '
        Me.gbxFoto.Controls.Add(Me.picFoto)
        Me.gbxFoto.Location = New System.Drawing.Point(385, 12)
        Me.gbxFoto.Name = "gbxFoto"
        Me.gbxFoto.Padding = New System.Windows.Forms.Padding(0)
        Me.gbxFoto.Size = New System.Drawing.Size(138, 147)
        Me.gbxFoto.TabIndex = 4
        Me.gbxFoto.TabStop = False
        Me.gbxFoto.Text = "Foto"
        '
        'btnAsignarFoto
        '
        Me.btnAsignarFoto.Location = New System.Drawing.Point(405, 231)
        Me.btnAsignarFoto.Name = "btnAsignarFoto"
        Me.btnAsignarFoto.Size = New System.Drawing.Size(100, 57)
        Me.btnAsignarFoto.TabIndex = 5
        Me.btnAsignarFoto.Text = "Aceptar Foto"
        Me.btnAsignarFoto.UseVisualStyleBackColor = True
        '
        'pnlVideo
        '
        Me.pnlVideo.Controls.Add(Me.picCamara)
        Me.pnlVideo.Location = New System.Drawing.Point(17, 20)
        Me.pnlVideo.Name = "pnlVideo"
        Me.pnlVideo.Size = New System.Drawing.Size(320, 240)
        Me.pnlVideo.TabIndex = 6
        '
        'gbxVideo
        '
        Me.gbxVideo.Controls.Add(Me.pnlVideo)
        Me.gbxVideo.Location = New System.Drawing.Point(12, 12)
        Me.gbxVideo.Name = "gbxVideo"
        Me.gbxVideo.Size = New System.Drawing.Size(355, 276)
        Me.gbxVideo.TabIndex = 7
        Me.gbxVideo.TabStop = False
        Me.gbxVideo.Text = "Video"
        '
        'frmCamara
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(544, 301)
        Me.Controls.Add(Me.gbxVideo)
        Me.Controls.Add(Me.btnAsignarFoto)
        Me.Controls.Add(Me.btnTomarFoto)
        Me.Controls.Add(Me.gbxFoto)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCamara"
        Me.ShowIcon = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cámara de Video"
        CType(Me.picCamara, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picFoto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxFoto.ResumeLayout(False)
        Me.pnlVideo.ResumeLayout(False)
        Me.gbxVideo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnTomarFoto As System.Windows.Forms.Button
    Friend WithEvents gbxFoto As System.Windows.Forms.GroupBox
    Friend WithEvents btnAsignarFoto As System.Windows.Forms.Button
    Public WithEvents picCamara As PictureBox
    Public WithEvents picFoto As PictureBox
    Friend WithEvents pnlVideo As Panel
    Friend WithEvents gbxVideo As GroupBox
End Class
