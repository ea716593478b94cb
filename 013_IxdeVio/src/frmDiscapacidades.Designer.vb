<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDiscapacidades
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
        Me.gbDiscapacidades = New System.Windows.Forms.GroupBox
        Me.btnQuitar = New System.Windows.Forms.Button
        Me.btnAgregar = New System.Windows.Forms.Button
        Me.tvPadecidas = New System.Windows.Forms.TreeView
        Me.tvExistentes = New System.Windows.Forms.TreeView
        Me.btnSalir = New System.Windows.Forms.Button
        Me.gbDiscapacidades.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbDiscapacidades
        '
        Me.gbDiscapacidades.Controls.Add(Me.btnQuitar)
        Me.gbDiscapacidades.Controls.Add(Me.btnAgregar)
        Me.gbDiscapacidades.Controls.Add(Me.tvPadecidas)
        Me.gbDiscapacidades.Controls.Add(Me.tvExistentes)
        Me.gbDiscapacidades.Location = New System.Drawing.Point(12, 4)
        Me.gbDiscapacidades.Name = "gbDiscapacidades"
        Me.gbDiscapacidades.Size = New System.Drawing.Size(564, 267)
        Me.gbDiscapacidades.TabIndex = 0
        Me.gbDiscapacidades.TabStop = False
        Me.gbDiscapacidades.Text = "Discapacidades"
        '
        'btnQuitar
        '
        Me.btnQuitar.Location = New System.Drawing.Point(260, 137)
        Me.btnQuitar.Name = "btnQuitar"
        Me.btnQuitar.Size = New System.Drawing.Size(44, 23)
        Me.btnQuitar.TabIndex = 2
        Me.btnQuitar.Text = "&<<"
        Me.btnQuitar.UseVisualStyleBackColor = True
        '
        'btnAgregar
        '
        Me.btnAgregar.Location = New System.Drawing.Point(260, 93)
        Me.btnAgregar.Name = "btnAgregar"
        Me.btnAgregar.Size = New System.Drawing.Size(44, 23)
        Me.btnAgregar.TabIndex = 1
        Me.btnAgregar.Text = "&>>"
        Me.btnAgregar.UseVisualStyleBackColor = True
        '
        'tvPadecidas
        '
        Me.tvPadecidas.Location = New System.Drawing.Point(310, 28)
        Me.tvPadecidas.Name = "tvPadecidas"
        Me.tvPadecidas.Size = New System.Drawing.Size(248, 208)
        Me.tvPadecidas.TabIndex = 3
        '
        'tvExistentes
        '
        Me.tvExistentes.Location = New System.Drawing.Point(6, 28)
        Me.tvExistentes.Name = "tvExistentes"
        Me.tvExistentes.Size = New System.Drawing.Size(248, 208)
        Me.tvExistentes.TabIndex = 0
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(501, 274)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 1
        Me.btnSalir.Text = "&Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'frmDiscapacidades
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(588, 300)
        Me.Controls.Add(Me.btnSalir)
        Me.Controls.Add(Me.gbDiscapacidades)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDiscapacidades"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Discapacidades"
        Me.gbDiscapacidades.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbDiscapacidades As System.Windows.Forms.GroupBox
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents btnQuitar As System.Windows.Forms.Button
    Friend WithEvents btnAgregar As System.Windows.Forms.Button
    Friend WithEvents tvPadecidas As System.Windows.Forms.TreeView
    Friend WithEvents tvExistentes As System.Windows.Forms.TreeView
End Class
