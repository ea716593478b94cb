<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdminMinDesarrolladas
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
        Me.tcAdminMinDesarrolladas = New System.Windows.Forms.TabControl()
        Me.tpIntercambiarTiemposAlimentacion = New System.Windows.Forms.TabPage()
        Me.tpAsignarFrutasAguaPlatillo = New System.Windows.Forms.TabPage()
        Me.tpSustituirIngredientes = New System.Windows.Forms.TabPage()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.tcAdminMinDesarrolladas.SuspendLayout()
        Me.SuspendLayout()
        '
        'tcAdminMinDesarrolladas
        '
        Me.tcAdminMinDesarrolladas.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tcAdminMinDesarrolladas.Controls.Add(Me.tpIntercambiarTiemposAlimentacion)
        Me.tcAdminMinDesarrolladas.Controls.Add(Me.tpAsignarFrutasAguaPlatillo)
        Me.tcAdminMinDesarrolladas.Controls.Add(Me.tpSustituirIngredientes)
        Me.tcAdminMinDesarrolladas.Location = New System.Drawing.Point(12, 12)
        Me.tcAdminMinDesarrolladas.Name = "tcAdminMinDesarrolladas"
        Me.tcAdminMinDesarrolladas.SelectedIndex = 0
        Me.tcAdminMinDesarrolladas.Size = New System.Drawing.Size(1157, 553)
        Me.tcAdminMinDesarrolladas.TabIndex = 0
        '
        'tpIntercambiarTiemposAlimentacion
        '
        Me.tpIntercambiarTiemposAlimentacion.Location = New System.Drawing.Point(4, 22)
        Me.tpIntercambiarTiemposAlimentacion.Name = "tpIntercambiarTiemposAlimentacion"
        Me.tpIntercambiarTiemposAlimentacion.Padding = New System.Windows.Forms.Padding(3)
        Me.tpIntercambiarTiemposAlimentacion.Size = New System.Drawing.Size(1149, 527)
        Me.tpIntercambiarTiemposAlimentacion.TabIndex = 0
        Me.tpIntercambiarTiemposAlimentacion.Text = "Intercambiar Tiempos de Alimentación"
        Me.tpIntercambiarTiemposAlimentacion.UseVisualStyleBackColor = True
        '
        'tpAsignarFrutasAguaPlatillo
        '
        Me.tpAsignarFrutasAguaPlatillo.Location = New System.Drawing.Point(4, 22)
        Me.tpAsignarFrutasAguaPlatillo.Name = "tpAsignarFrutasAguaPlatillo"
        Me.tpAsignarFrutasAguaPlatillo.Padding = New System.Windows.Forms.Padding(3)
        Me.tpAsignarFrutasAguaPlatillo.Size = New System.Drawing.Size(1149, 527)
        Me.tpAsignarFrutasAguaPlatillo.TabIndex = 1
        Me.tpAsignarFrutasAguaPlatillo.Text = "Asignar Frutas para Agua y Platillo"
        Me.tpAsignarFrutasAguaPlatillo.UseVisualStyleBackColor = True
        '
        'tpSustituirIngredientes
        '
        Me.tpSustituirIngredientes.Location = New System.Drawing.Point(4, 22)
        Me.tpSustituirIngredientes.Name = "tpSustituirIngredientes"
        Me.tpSustituirIngredientes.Padding = New System.Windows.Forms.Padding(3)
        Me.tpSustituirIngredientes.Size = New System.Drawing.Size(1149, 527)
        Me.tpSustituirIngredientes.TabIndex = 2
        Me.tpSustituirIngredientes.Text = "Sustituir Ingredientes"
        Me.tpSustituirIngredientes.UseVisualStyleBackColor = True
        '
        'btnSalir
        '
        Me.btnSalir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSalir.Location = New System.Drawing.Point(1044, 571)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(88, 23)
        Me.btnSalir.TabIndex = 3
        Me.btnSalir.Text = "Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'frmAdminMinDesarrolladas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1181, 601)
        Me.Controls.Add(Me.btnSalir)
        Me.Controls.Add(Me.tcAdminMinDesarrolladas)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAdminMinDesarrolladas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Administrar Minutas Desarrolladas"
        Me.tcAdminMinDesarrolladas.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tcAdminMinDesarrolladas As TabControl
    Friend WithEvents tpIntercambiarTiemposAlimentacion As TabPage
    Friend WithEvents tpAsignarFrutasAguaPlatillo As TabPage
    Friend WithEvents tpSustituirIngredientes As TabPage
    Friend WithEvents btnSalir As Button
End Class
