<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDocumentosEntregados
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
        Me.gbDocEntregados = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnQuitar = New System.Windows.Forms.Button()
        Me.btnAgregar = New System.Windows.Forms.Button()
        Me.tvEntregados = New System.Windows.Forms.TreeView()
        Me.tvPorEntregar = New System.Windows.Forms.TreeView()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.gbDocEntregados.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbDocEntregados
        '
        Me.gbDocEntregados.Controls.Add(Me.Label2)
        Me.gbDocEntregados.Controls.Add(Me.Label1)
        Me.gbDocEntregados.Controls.Add(Me.btnQuitar)
        Me.gbDocEntregados.Controls.Add(Me.btnAgregar)
        Me.gbDocEntregados.Controls.Add(Me.tvEntregados)
        Me.gbDocEntregados.Controls.Add(Me.tvPorEntregar)
        Me.gbDocEntregados.Location = New System.Drawing.Point(2, 3)
        Me.gbDocEntregados.Name = "gbDocEntregados"
        Me.gbDocEntregados.Size = New System.Drawing.Size(585, 268)
        Me.gbDocEntregados.TabIndex = 0
        Me.gbDocEntregados.TabStop = False
        Me.gbDocEntregados.Text = "Documentos"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(325, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Entregados"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Por Entregar"
        '
        'btnQuitar
        '
        Me.btnQuitar.Location = New System.Drawing.Point(264, 177)
        Me.btnQuitar.Name = "btnQuitar"
        Me.btnQuitar.Size = New System.Drawing.Size(57, 28)
        Me.btnQuitar.TabIndex = 3
        Me.btnQuitar.Text = "&<<"
        Me.btnQuitar.UseVisualStyleBackColor = True
        '
        'btnAgregar
        '
        Me.btnAgregar.Location = New System.Drawing.Point(264, 111)
        Me.btnAgregar.Name = "btnAgregar"
        Me.btnAgregar.Size = New System.Drawing.Size(58, 29)
        Me.btnAgregar.TabIndex = 2
        Me.btnAgregar.Text = "&>>"
        Me.btnAgregar.UseVisualStyleBackColor = True
        '
        'tvEntregados
        '
        Me.tvEntregados.Location = New System.Drawing.Point(328, 54)
        Me.tvEntregados.Name = "tvEntregados"
        Me.tvEntregados.Size = New System.Drawing.Size(248, 208)
        Me.tvEntregados.TabIndex = 5
        '
        'tvPorEntregar
        '
        Me.tvPorEntregar.Location = New System.Drawing.Point(10, 54)
        Me.tvPorEntregar.Name = "tvPorEntregar"
        Me.tvPorEntregar.Size = New System.Drawing.Size(248, 208)
        Me.tvPorEntregar.TabIndex = 1
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(512, 277)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 1
        Me.btnSalir.Text = "&Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'frmDocumentosEntregados
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(590, 302)
        Me.Controls.Add(Me.btnSalir)
        Me.Controls.Add(Me.gbDocEntregados)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDocumentosEntregados"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Documentos Entregados"
        Me.gbDocEntregados.ResumeLayout(False)
        Me.gbDocEntregados.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents gbDocEntregados As System.Windows.Forms.GroupBox
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnQuitar As System.Windows.Forms.Button
    Friend WithEvents btnAgregar As System.Windows.Forms.Button
    Friend WithEvents tvEntregados As System.Windows.Forms.TreeView
    Friend WithEvents tvPorEntregar As System.Windows.Forms.TreeView
End Class
