<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInicioBD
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInicioBD))
        Me.btnAccesar = New System.Windows.Forms.Button()
        Me.lblAcceso = New System.Windows.Forms.Label()
        Me.btnGenerar = New System.Windows.Forms.Button()
        Me.lblGenerar = New System.Windows.Forms.Label()
        Me.lblGenerarExiste = New System.Windows.Forms.Label()
        Me.btnConfigurar = New System.Windows.Forms.Button()
        Me.lblConfigurar = New System.Windows.Forms.Label()
        Me.lblConfInternet = New System.Windows.Forms.Label()
        Me.bntSalir = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnAccesar
        '
        Me.btnAccesar.Location = New System.Drawing.Point(32, 24)
        Me.btnAccesar.Name = "btnAccesar"
        Me.btnAccesar.Size = New System.Drawing.Size(432, 24)
        Me.btnAccesar.TabIndex = 0
        Me.btnAccesar.Text = "1. Configuración de acceso a BD..."
        Me.btnAccesar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAccesar.UseVisualStyleBackColor = True
        '
        'lblAcceso
        '
        Me.lblAcceso.Location = New System.Drawing.Point(32, 48)
        Me.lblAcceso.Name = "lblAcceso"
        Me.lblAcceso.Size = New System.Drawing.Size(440, 56)
        Me.lblAcceso.TabIndex = 1
        Me.lblAcceso.Text = resources.GetString("lblAcceso.Text")
        '
        'btnGenerar
        '
        Me.btnGenerar.Location = New System.Drawing.Point(32, 120)
        Me.btnGenerar.Name = "btnGenerar"
        Me.btnGenerar.Size = New System.Drawing.Size(432, 23)
        Me.btnGenerar.TabIndex = 2
        Me.btnGenerar.Text = "2. Generación de  BD..."
        Me.btnGenerar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGenerar.UseVisualStyleBackColor = True
        '
        'lblGenerar
        '
        Me.lblGenerar.Location = New System.Drawing.Point(32, 144)
        Me.lblGenerar.Name = "lblGenerar"
        Me.lblGenerar.Size = New System.Drawing.Size(440, 48)
        Me.lblGenerar.TabIndex = 3
        Me.lblGenerar.Text = resources.GetString("lblGenerar.Text")
        '
        'lblGenerarExiste
        '
        Me.lblGenerarExiste.ForeColor = System.Drawing.Color.Brown
        Me.lblGenerarExiste.Location = New System.Drawing.Point(32, 192)
        Me.lblGenerarExiste.Name = "lblGenerarExiste"
        Me.lblGenerarExiste.Size = New System.Drawing.Size(440, 29)
        Me.lblGenerarExiste.TabIndex = 4
        Me.lblGenerarExiste.Text = "Este proceso no se deberá realizar si ya cuenta con una base de datos instalada e" & _
            "n otra computadora."
        '
        'btnConfigurar
        '
        Me.btnConfigurar.Location = New System.Drawing.Point(32, 232)
        Me.btnConfigurar.Name = "btnConfigurar"
        Me.btnConfigurar.Size = New System.Drawing.Size(432, 23)
        Me.btnConfigurar.TabIndex = 5
        Me.btnConfigurar.Text = "3. Sincronización de BD..."
        Me.btnConfigurar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConfigurar.UseVisualStyleBackColor = True
        '
        'lblConfigurar
        '
        Me.lblConfigurar.Location = New System.Drawing.Point(32, 256)
        Me.lblConfigurar.Name = "lblConfigurar"
        Me.lblConfigurar.Size = New System.Drawing.Size(440, 40)
        Me.lblConfigurar.TabIndex = 6
        Me.lblConfigurar.Text = "Sincronización de Base de Datos. - Para realizar la primera sincronización con ni" & _
            "vel central indique el usuario y password que le fueron propocionados instalar la" & _
            " aplicación."
        '
        'lblConfInternet
        '
        Me.lblConfInternet.AutoSize = True
        Me.lblConfInternet.ForeColor = System.Drawing.Color.Brown
        Me.lblConfInternet.Location = New System.Drawing.Point(32, 296)
        Me.lblConfInternet.Name = "lblConfInternet"
        Me.lblConfInternet.Size = New System.Drawing.Size(302, 13)
        Me.lblConfInternet.TabIndex = 7
        Me.lblConfInternet.Text = "Para realizar este proceso debe de estar conectado a Internet."
        '
        'bntSalir
        '
        Me.bntSalir.Location = New System.Drawing.Point(408, 320)
        Me.bntSalir.Name = "bntSalir"
        Me.bntSalir.Size = New System.Drawing.Size(64, 23)
        Me.bntSalir.TabIndex = 8
        Me.bntSalir.Text = "Salir"
        Me.bntSalir.UseVisualStyleBackColor = True
        '
        'frmInicioBD
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(482, 351)
        Me.Controls.Add(Me.bntSalir)
        Me.Controls.Add(Me.lblConfInternet)
        Me.Controls.Add(Me.lblConfigurar)
        Me.Controls.Add(Me.btnConfigurar)
        Me.Controls.Add(Me.lblGenerarExiste)
        Me.Controls.Add(Me.lblGenerar)
        Me.Controls.Add(Me.btnGenerar)
        Me.Controls.Add(Me.lblAcceso)
        Me.Controls.Add(Me.btnAccesar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInicioBD"
        Me.Text = "BELDETOR .NET - Instalación Inicial de la BD"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnAccesar As System.Windows.Forms.Button
    Friend WithEvents lblAcceso As System.Windows.Forms.Label
    Friend WithEvents btnGenerar As System.Windows.Forms.Button
    Friend WithEvents lblGenerar As System.Windows.Forms.Label
    Friend WithEvents lblGenerarExiste As System.Windows.Forms.Label
    Friend WithEvents btnConfigurar As System.Windows.Forms.Button
    Friend WithEvents lblConfigurar As System.Windows.Forms.Label
    Friend WithEvents lblConfInternet As System.Windows.Forms.Label
    Friend WithEvents bntSalir As System.Windows.Forms.Button
End Class
