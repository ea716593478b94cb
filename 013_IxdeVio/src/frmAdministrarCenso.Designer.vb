Partial Class frmAdministrarCenso
    Inherits IxdeVio.AbstractForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblNota2 = New System.Windows.Forms.Label()
        Me.lblNota1 = New System.Windows.Forms.Label()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.gbAsistenciasCenso = New System.Windows.Forms.GroupBox()
        Me.txtTotalCCT = New IxdeVio.TextValidator(Me.components)
        Me.txtTotalT4 = New IxdeVio.TextValidator(Me.components)
        Me.txtTotalMT3 = New IxdeVio.TextValidator(Me.components)
        Me.txtTotalCR = New IxdeVio.TextValidator(Me.components)
        Me.txtTotalCV = New IxdeVio.TextValidator(Me.components)
        Me.txtTotalCT2 = New IxdeVio.TextValidator(Me.components)
        Me.txtTotalCM = New IxdeVio.TextValidator(Me.components)
        Me.txtTotalDT1 = New IxdeVio.TextValidator(Me.components)
        Me.txtTotalC1 = New IxdeVio.TextValidator(Me.components)
        Me.txtC1T4 = New IxdeVio.TextValidator(Me.components)
        Me.txtC1MT3 = New IxdeVio.TextValidator(Me.components)
        Me.txtC1CR = New System.Windows.Forms.TextBox()
        Me.txtC1CV = New System.Windows.Forms.TextBox()
        Me.txtC1CT2 = New IxdeVio.TextValidator(Me.components)
        Me.txtC1CM = New System.Windows.Forms.TextBox()
        Me.txtC1DT1 = New IxdeVio.TextValidator(Me.components)
        Me.txtTotalC2 = New IxdeVio.TextValidator(Me.components)
        Me.txtC2T4 = New IxdeVio.TextValidator(Me.components)
        Me.txtC2MT3 = New IxdeVio.TextValidator(Me.components)
        Me.txtC2CR = New System.Windows.Forms.TextBox()
        Me.txtC2CV = New System.Windows.Forms.TextBox()
        Me.txtC2CT2 = New IxdeVio.TextValidator(Me.components)
        Me.txtC2CM = New System.Windows.Forms.TextBox()
        Me.txtC2DT1 = New IxdeVio.TextValidator(Me.components)
        Me.txtTotalC3 = New IxdeVio.TextValidator(Me.components)
        Me.txtC3T4 = New IxdeVio.TextValidator(Me.components)
        Me.txtC3MT3 = New IxdeVio.TextValidator(Me.components)
        Me.txtC3CR = New System.Windows.Forms.TextBox()
        Me.txtC3CV = New System.Windows.Forms.TextBox()
        Me.txtC3CT2 = New IxdeVio.TextValidator(Me.components)
        Me.txtC3CM = New System.Windows.Forms.TextBox()
        Me.txtC3DT1 = New IxdeVio.TextValidator(Me.components)
        Me.txtTotalT1 = New IxdeVio.TextValidator(Me.components)
        Me.txtT1T4 = New System.Windows.Forms.TextBox()
        Me.txtT1MT3 = New IxdeVio.TextValidator(Me.components)
        Me.txtT1CR = New IxdeVio.TextValidator(Me.components)
        Me.txtT1CV = New System.Windows.Forms.TextBox()
        Me.txtT1CT2 = New IxdeVio.TextValidator(Me.components)
        Me.txtT1CM = New System.Windows.Forms.TextBox()
        Me.txtT1DT1 = New IxdeVio.TextValidator(Me.components)
        Me.txtTotalT2 = New IxdeVio.TextValidator(Me.components)
        Me.txtT2T4 = New System.Windows.Forms.TextBox()
        Me.txtT2MT3 = New IxdeVio.TextValidator(Me.components)
        Me.txtT2CR = New IxdeVio.TextValidator(Me.components)
        Me.txtT2CV = New System.Windows.Forms.TextBox()
        Me.txtT2CT2 = New IxdeVio.TextValidator(Me.components)
        Me.txtT2CM = New System.Windows.Forms.TextBox()
        Me.txtT2DT1 = New IxdeVio.TextValidator(Me.components)
        Me.txtTotalN1 = New IxdeVio.TextValidator(Me.components)
        Me.txtN1T4 = New System.Windows.Forms.TextBox()
        Me.txtN1MT3 = New IxdeVio.TextValidator(Me.components)
        Me.txtN1CR = New IxdeVio.TextValidator(Me.components)
        Me.txtN1CV = New IxdeVio.TextValidator(Me.components)
        Me.txtN1CT2 = New IxdeVio.TextValidator(Me.components)
        Me.txtN1CM = New IxdeVio.TextValidator(Me.components)
        Me.txtN1DT1 = New IxdeVio.TextValidator(Me.components)
        Me.txtTotalN2 = New IxdeVio.TextValidator(Me.components)
        Me.txtN2T4 = New System.Windows.Forms.TextBox()
        Me.txtN2MT3 = New IxdeVio.TextValidator(Me.components)
        Me.txtN2CR = New IxdeVio.TextValidator(Me.components)
        Me.txtN2CV = New IxdeVio.TextValidator(Me.components)
        Me.txtN2CT2 = New IxdeVio.TextValidator(Me.components)
        Me.txtN2CM = New IxdeVio.TextValidator(Me.components)
        Me.txtN2DT1 = New IxdeVio.TextValidator(Me.components)
        Me.TextBox16 = New System.Windows.Forms.TextBox()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.txtRegimen = New System.Windows.Forms.TextBox()
        Me.gbAsistenciasCenso.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblNota2
        '
        Me.lblNota2.AutoSize = True
        Me.lblNota2.Location = New System.Drawing.Point(19, 484)
        Me.lblNota2.Name = "lblNota2"
        Me.lblNota2.Size = New System.Drawing.Size(313, 13)
        Me.lblNota2.TabIndex = 4
        Me.lblNota2.Text = "  La modificación de las cifras deberá considerar este porcentaje."
        '
        'lblNota1
        '
        Me.lblNota1.AutoSize = True
        Me.lblNota1.Location = New System.Drawing.Point(19, 468)
        Me.lblNota1.Name = "lblNota1"
        Me.lblNota1.Size = New System.Drawing.Size(433, 13)
        Me.lblNota1.TabIndex = 3
        Me.lblNota1.Text = "* Las cantidades mostradas consideran el porcentaje extra correspondiente a la gu" &
    "ardería."
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(667, 479)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(88, 23)
        Me.btnSalir.TabIndex = 2
        Me.btnSalir.Text = "Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'btnGuardar
        '
        Me.btnGuardar.Location = New System.Drawing.Point(567, 479)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(91, 23)
        Me.btnGuardar.TabIndex = 1
        Me.btnGuardar.Text = "Guardar"
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'gbAsistenciasCenso
        '
        Me.gbAsistenciasCenso.Controls.Add(Me.txtTotalCCT)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtTotalT4)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtTotalMT3)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtTotalCR)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtTotalCV)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtTotalCT2)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtTotalCM)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtTotalDT1)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtTotalC1)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtC1T4)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtC1MT3)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtC1CR)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtC1CV)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtC1CT2)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtC1CM)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtC1DT1)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtTotalC2)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtC2T4)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtC2MT3)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtC2CR)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtC2CV)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtC2CT2)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtC2CM)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtC2DT1)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtTotalC3)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtC3T4)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtC3MT3)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtC3CR)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtC3CV)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtC3CT2)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtC3CM)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtC3DT1)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtTotalT1)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtT1T4)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtT1MT3)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtT1CR)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtT1CV)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtT1CT2)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtT1CM)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtT1DT1)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtTotalT2)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtT2T4)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtT2MT3)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtT2CR)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtT2CV)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtT2CT2)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtT2CM)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtT2DT1)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtTotalN1)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtN1T4)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtN1MT3)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtN1CR)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtN1CV)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtN1CT2)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtN1CM)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtN1DT1)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtTotalN2)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtN2T4)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtN2MT3)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtN2CR)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtN2CV)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtN2CT2)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtN2CM)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtN2DT1)
        Me.gbAsistenciasCenso.Controls.Add(Me.TextBox16)
        Me.gbAsistenciasCenso.Controls.Add(Me.TextBox15)
        Me.gbAsistenciasCenso.Controls.Add(Me.TextBox14)
        Me.gbAsistenciasCenso.Controls.Add(Me.TextBox13)
        Me.gbAsistenciasCenso.Controls.Add(Me.TextBox12)
        Me.gbAsistenciasCenso.Controls.Add(Me.TextBox11)
        Me.gbAsistenciasCenso.Controls.Add(Me.TextBox10)
        Me.gbAsistenciasCenso.Controls.Add(Me.TextBox9)
        Me.gbAsistenciasCenso.Controls.Add(Me.TextBox8)
        Me.gbAsistenciasCenso.Controls.Add(Me.TextBox7)
        Me.gbAsistenciasCenso.Controls.Add(Me.TextBox6)
        Me.gbAsistenciasCenso.Controls.Add(Me.TextBox5)
        Me.gbAsistenciasCenso.Controls.Add(Me.TextBox4)
        Me.gbAsistenciasCenso.Controls.Add(Me.TextBox3)
        Me.gbAsistenciasCenso.Controls.Add(Me.TextBox2)
        Me.gbAsistenciasCenso.Controls.Add(Me.TextBox1)
        Me.gbAsistenciasCenso.Controls.Add(Me.txtRegimen)
        Me.gbAsistenciasCenso.Location = New System.Drawing.Point(12, 12)
        Me.gbAsistenciasCenso.Name = "gbAsistenciasCenso"
        Me.gbAsistenciasCenso.Size = New System.Drawing.Size(743, 449)
        Me.gbAsistenciasCenso.TabIndex = 0
        Me.gbAsistenciasCenso.TabStop = False
        Me.gbAsistenciasCenso.Text = "Modificar Asistencias para el Censo"
        '
        'txtTotalCCT
        '
        Me.txtTotalCCT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTotalCCT.Enabled = False
        Me.txtTotalCCT.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalCCT.Location = New System.Drawing.Point(655, 388)
        Me.txtTotalCCT.MaskSize = 3
        Me.txtTotalCCT.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtTotalCCT.Multiline = True
        Me.txtTotalCCT.Name = "txtTotalCCT"
        Me.txtTotalCCT.Pattern = Nothing
        Me.txtTotalCCT.Requerido = False
        Me.txtTotalCCT.Size = New System.Drawing.Size(81, 46)
        Me.txtTotalCCT.TabIndex = 80
        Me.txtTotalCCT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtTotalCCT.UpperCase = "True"
        '
        'txtTotalT4
        '
        Me.txtTotalT4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTotalT4.Enabled = False
        Me.txtTotalT4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalT4.Location = New System.Drawing.Point(574, 388)
        Me.txtTotalT4.MaskSize = 3
        Me.txtTotalT4.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtTotalT4.Multiline = True
        Me.txtTotalT4.Name = "txtTotalT4"
        Me.txtTotalT4.Pattern = Nothing
        Me.txtTotalT4.Requerido = False
        Me.txtTotalT4.Size = New System.Drawing.Size(81, 46)
        Me.txtTotalT4.TabIndex = 79
        Me.txtTotalT4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtTotalT4.UpperCase = "True"
        '
        'txtTotalMT3
        '
        Me.txtTotalMT3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTotalMT3.Enabled = False
        Me.txtTotalMT3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalMT3.Location = New System.Drawing.Point(493, 388)
        Me.txtTotalMT3.MaskSize = 3
        Me.txtTotalMT3.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtTotalMT3.Multiline = True
        Me.txtTotalMT3.Name = "txtTotalMT3"
        Me.txtTotalMT3.Pattern = Nothing
        Me.txtTotalMT3.Requerido = False
        Me.txtTotalMT3.Size = New System.Drawing.Size(81, 46)
        Me.txtTotalMT3.TabIndex = 78
        Me.txtTotalMT3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtTotalMT3.UpperCase = "True"
        '
        'txtTotalCR
        '
        Me.txtTotalCR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTotalCR.Enabled = False
        Me.txtTotalCR.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalCR.Location = New System.Drawing.Point(412, 388)
        Me.txtTotalCR.MaskSize = 3
        Me.txtTotalCR.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtTotalCR.Multiline = True
        Me.txtTotalCR.Name = "txtTotalCR"
        Me.txtTotalCR.Pattern = Nothing
        Me.txtTotalCR.Requerido = False
        Me.txtTotalCR.Size = New System.Drawing.Size(81, 46)
        Me.txtTotalCR.TabIndex = 77
        Me.txtTotalCR.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtTotalCR.UpperCase = "True"
        '
        'txtTotalCV
        '
        Me.txtTotalCV.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTotalCV.Enabled = False
        Me.txtTotalCV.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalCV.Location = New System.Drawing.Point(331, 388)
        Me.txtTotalCV.MaskSize = 3
        Me.txtTotalCV.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtTotalCV.Multiline = True
        Me.txtTotalCV.Name = "txtTotalCV"
        Me.txtTotalCV.Pattern = Nothing
        Me.txtTotalCV.Requerido = False
        Me.txtTotalCV.Size = New System.Drawing.Size(81, 46)
        Me.txtTotalCV.TabIndex = 76
        Me.txtTotalCV.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtTotalCV.UpperCase = "True"
        '
        'txtTotalCT2
        '
        Me.txtTotalCT2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTotalCT2.Enabled = False
        Me.txtTotalCT2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalCT2.Location = New System.Drawing.Point(250, 388)
        Me.txtTotalCT2.MaskSize = 3
        Me.txtTotalCT2.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtTotalCT2.Multiline = True
        Me.txtTotalCT2.Name = "txtTotalCT2"
        Me.txtTotalCT2.Pattern = Nothing
        Me.txtTotalCT2.Requerido = False
        Me.txtTotalCT2.Size = New System.Drawing.Size(81, 46)
        Me.txtTotalCT2.TabIndex = 75
        Me.txtTotalCT2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtTotalCT2.UpperCase = "True"
        '
        'txtTotalCM
        '
        Me.txtTotalCM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTotalCM.Enabled = False
        Me.txtTotalCM.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalCM.Location = New System.Drawing.Point(169, 388)
        Me.txtTotalCM.MaskSize = 3
        Me.txtTotalCM.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtTotalCM.Multiline = True
        Me.txtTotalCM.Name = "txtTotalCM"
        Me.txtTotalCM.Pattern = Nothing
        Me.txtTotalCM.Requerido = False
        Me.txtTotalCM.Size = New System.Drawing.Size(81, 46)
        Me.txtTotalCM.TabIndex = 74
        Me.txtTotalCM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtTotalCM.UpperCase = "True"
        '
        'txtTotalDT1
        '
        Me.txtTotalDT1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTotalDT1.Enabled = False
        Me.txtTotalDT1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalDT1.Location = New System.Drawing.Point(88, 388)
        Me.txtTotalDT1.MaskSize = 3
        Me.txtTotalDT1.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtTotalDT1.Multiline = True
        Me.txtTotalDT1.Name = "txtTotalDT1"
        Me.txtTotalDT1.Pattern = Nothing
        Me.txtTotalDT1.Requerido = False
        Me.txtTotalDT1.Size = New System.Drawing.Size(81, 46)
        Me.txtTotalDT1.TabIndex = 73
        Me.txtTotalDT1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtTotalDT1.UpperCase = "True"
        '
        'txtTotalC1
        '
        Me.txtTotalC1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTotalC1.Enabled = False
        Me.txtTotalC1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalC1.Location = New System.Drawing.Point(655, 342)
        Me.txtTotalC1.MaskSize = 3
        Me.txtTotalC1.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtTotalC1.Multiline = True
        Me.txtTotalC1.Name = "txtTotalC1"
        Me.txtTotalC1.Pattern = Nothing
        Me.txtTotalC1.Requerido = False
        Me.txtTotalC1.Size = New System.Drawing.Size(81, 46)
        Me.txtTotalC1.TabIndex = 72
        Me.txtTotalC1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtTotalC1.UpperCase = "True"
        '
        'txtC1T4
        '
        Me.txtC1T4.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.txtC1T4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtC1T4.Enabled = False
        Me.txtC1T4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtC1T4.Location = New System.Drawing.Point(574, 342)
        Me.txtC1T4.MaskSize = 3
        Me.txtC1T4.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtC1T4.Multiline = True
        Me.txtC1T4.Name = "txtC1T4"
        Me.txtC1T4.Pattern = Nothing
        Me.txtC1T4.Requerido = False
        Me.txtC1T4.Size = New System.Drawing.Size(81, 46)
        Me.txtC1T4.TabIndex = 71
        Me.txtC1T4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtC1T4.UpperCase = "True"
        '
        'txtC1MT3
        '
        Me.txtC1MT3.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.txtC1MT3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtC1MT3.Enabled = False
        Me.txtC1MT3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtC1MT3.Location = New System.Drawing.Point(493, 342)
        Me.txtC1MT3.MaskSize = 3
        Me.txtC1MT3.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtC1MT3.Multiline = True
        Me.txtC1MT3.Name = "txtC1MT3"
        Me.txtC1MT3.Pattern = Nothing
        Me.txtC1MT3.Requerido = False
        Me.txtC1MT3.Size = New System.Drawing.Size(81, 46)
        Me.txtC1MT3.TabIndex = 70
        Me.txtC1MT3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtC1MT3.UpperCase = "True"
        '
        'txtC1CR
        '
        Me.txtC1CR.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtC1CR.Enabled = False
        Me.txtC1CR.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtC1CR.Location = New System.Drawing.Point(412, 342)
        Me.txtC1CR.Multiline = True
        Me.txtC1CR.Name = "txtC1CR"
        Me.txtC1CR.Size = New System.Drawing.Size(81, 46)
        Me.txtC1CR.TabIndex = 69
        Me.txtC1CR.Text = "N/A"
        Me.txtC1CR.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtC1CV
        '
        Me.txtC1CV.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtC1CV.Enabled = False
        Me.txtC1CV.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtC1CV.Location = New System.Drawing.Point(331, 342)
        Me.txtC1CV.Multiline = True
        Me.txtC1CV.Name = "txtC1CV"
        Me.txtC1CV.Size = New System.Drawing.Size(81, 46)
        Me.txtC1CV.TabIndex = 68
        Me.txtC1CV.Text = "N/A"
        Me.txtC1CV.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtC1CT2
        '
        Me.txtC1CT2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtC1CT2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtC1CT2.Location = New System.Drawing.Point(250, 342)
        Me.txtC1CT2.MaskSize = 3
        Me.txtC1CT2.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtC1CT2.Multiline = True
        Me.txtC1CT2.Name = "txtC1CT2"
        Me.txtC1CT2.Pattern = Nothing
        Me.txtC1CT2.Requerido = False
        Me.txtC1CT2.Size = New System.Drawing.Size(81, 46)
        Me.txtC1CT2.TabIndex = 67
        Me.txtC1CT2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtC1CT2.UpperCase = "True"
        '
        'txtC1CM
        '
        Me.txtC1CM.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtC1CM.Enabled = False
        Me.txtC1CM.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtC1CM.Location = New System.Drawing.Point(169, 342)
        Me.txtC1CM.Multiline = True
        Me.txtC1CM.Name = "txtC1CM"
        Me.txtC1CM.Size = New System.Drawing.Size(81, 46)
        Me.txtC1CM.TabIndex = 66
        Me.txtC1CM.Text = "N/A"
        Me.txtC1CM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtC1DT1
        '
        Me.txtC1DT1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtC1DT1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtC1DT1.Location = New System.Drawing.Point(88, 342)
        Me.txtC1DT1.MaskSize = 3
        Me.txtC1DT1.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtC1DT1.Multiline = True
        Me.txtC1DT1.Name = "txtC1DT1"
        Me.txtC1DT1.Pattern = Nothing
        Me.txtC1DT1.Requerido = False
        Me.txtC1DT1.Size = New System.Drawing.Size(81, 46)
        Me.txtC1DT1.TabIndex = 65
        Me.txtC1DT1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtC1DT1.UpperCase = "True"
        '
        'txtTotalC2
        '
        Me.txtTotalC2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTotalC2.Enabled = False
        Me.txtTotalC2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalC2.Location = New System.Drawing.Point(655, 296)
        Me.txtTotalC2.MaskSize = 3
        Me.txtTotalC2.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtTotalC2.Multiline = True
        Me.txtTotalC2.Name = "txtTotalC2"
        Me.txtTotalC2.Pattern = Nothing
        Me.txtTotalC2.Requerido = False
        Me.txtTotalC2.Size = New System.Drawing.Size(81, 46)
        Me.txtTotalC2.TabIndex = 64
        Me.txtTotalC2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtTotalC2.UpperCase = "True"
        '
        'txtC2T4
        '
        Me.txtC2T4.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.txtC2T4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtC2T4.Enabled = False
        Me.txtC2T4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtC2T4.Location = New System.Drawing.Point(574, 296)
        Me.txtC2T4.MaskSize = 3
        Me.txtC2T4.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtC2T4.Multiline = True
        Me.txtC2T4.Name = "txtC2T4"
        Me.txtC2T4.Pattern = Nothing
        Me.txtC2T4.Requerido = False
        Me.txtC2T4.Size = New System.Drawing.Size(81, 46)
        Me.txtC2T4.TabIndex = 63
        Me.txtC2T4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtC2T4.UpperCase = "True"
        '
        'txtC2MT3
        '
        Me.txtC2MT3.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.txtC2MT3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtC2MT3.Enabled = False
        Me.txtC2MT3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtC2MT3.Location = New System.Drawing.Point(493, 296)
        Me.txtC2MT3.MaskSize = 3
        Me.txtC2MT3.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtC2MT3.Multiline = True
        Me.txtC2MT3.Name = "txtC2MT3"
        Me.txtC2MT3.Pattern = Nothing
        Me.txtC2MT3.Requerido = False
        Me.txtC2MT3.Size = New System.Drawing.Size(81, 46)
        Me.txtC2MT3.TabIndex = 62
        Me.txtC2MT3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtC2MT3.UpperCase = "True"
        '
        'txtC2CR
        '
        Me.txtC2CR.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtC2CR.Enabled = False
        Me.txtC2CR.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtC2CR.Location = New System.Drawing.Point(412, 296)
        Me.txtC2CR.Multiline = True
        Me.txtC2CR.Name = "txtC2CR"
        Me.txtC2CR.Size = New System.Drawing.Size(81, 46)
        Me.txtC2CR.TabIndex = 61
        Me.txtC2CR.Text = "N/A"
        Me.txtC2CR.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtC2CV
        '
        Me.txtC2CV.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtC2CV.Enabled = False
        Me.txtC2CV.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtC2CV.Location = New System.Drawing.Point(331, 296)
        Me.txtC2CV.Multiline = True
        Me.txtC2CV.Name = "txtC2CV"
        Me.txtC2CV.Size = New System.Drawing.Size(81, 46)
        Me.txtC2CV.TabIndex = 60
        Me.txtC2CV.Text = "N/A"
        Me.txtC2CV.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtC2CT2
        '
        Me.txtC2CT2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtC2CT2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtC2CT2.Location = New System.Drawing.Point(250, 296)
        Me.txtC2CT2.MaskSize = 3
        Me.txtC2CT2.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtC2CT2.Multiline = True
        Me.txtC2CT2.Name = "txtC2CT2"
        Me.txtC2CT2.Pattern = Nothing
        Me.txtC2CT2.Requerido = False
        Me.txtC2CT2.Size = New System.Drawing.Size(81, 46)
        Me.txtC2CT2.TabIndex = 59
        Me.txtC2CT2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtC2CT2.UpperCase = "True"
        '
        'txtC2CM
        '
        Me.txtC2CM.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtC2CM.Enabled = False
        Me.txtC2CM.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtC2CM.Location = New System.Drawing.Point(169, 296)
        Me.txtC2CM.Multiline = True
        Me.txtC2CM.Name = "txtC2CM"
        Me.txtC2CM.Size = New System.Drawing.Size(81, 46)
        Me.txtC2CM.TabIndex = 58
        Me.txtC2CM.Text = "N/A"
        Me.txtC2CM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtC2DT1
        '
        Me.txtC2DT1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtC2DT1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtC2DT1.Location = New System.Drawing.Point(88, 296)
        Me.txtC2DT1.MaskSize = 3
        Me.txtC2DT1.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtC2DT1.Multiline = True
        Me.txtC2DT1.Name = "txtC2DT1"
        Me.txtC2DT1.Pattern = Nothing
        Me.txtC2DT1.Requerido = False
        Me.txtC2DT1.Size = New System.Drawing.Size(81, 46)
        Me.txtC2DT1.TabIndex = 57
        Me.txtC2DT1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtC2DT1.UpperCase = "True"
        '
        'txtTotalC3
        '
        Me.txtTotalC3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTotalC3.Enabled = False
        Me.txtTotalC3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalC3.Location = New System.Drawing.Point(655, 250)
        Me.txtTotalC3.MaskSize = 3
        Me.txtTotalC3.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtTotalC3.Multiline = True
        Me.txtTotalC3.Name = "txtTotalC3"
        Me.txtTotalC3.Pattern = Nothing
        Me.txtTotalC3.Requerido = False
        Me.txtTotalC3.Size = New System.Drawing.Size(81, 46)
        Me.txtTotalC3.TabIndex = 56
        Me.txtTotalC3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtTotalC3.UpperCase = "True"
        '
        'txtC3T4
        '
        Me.txtC3T4.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.txtC3T4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtC3T4.Enabled = False
        Me.txtC3T4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtC3T4.Location = New System.Drawing.Point(574, 250)
        Me.txtC3T4.MaskSize = 3
        Me.txtC3T4.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtC3T4.Multiline = True
        Me.txtC3T4.Name = "txtC3T4"
        Me.txtC3T4.Pattern = Nothing
        Me.txtC3T4.Requerido = False
        Me.txtC3T4.Size = New System.Drawing.Size(81, 46)
        Me.txtC3T4.TabIndex = 55
        Me.txtC3T4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtC3T4.UpperCase = "True"
        '
        'txtC3MT3
        '
        Me.txtC3MT3.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.txtC3MT3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtC3MT3.Enabled = False
        Me.txtC3MT3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtC3MT3.Location = New System.Drawing.Point(493, 250)
        Me.txtC3MT3.MaskSize = 3
        Me.txtC3MT3.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtC3MT3.Multiline = True
        Me.txtC3MT3.Name = "txtC3MT3"
        Me.txtC3MT3.Pattern = Nothing
        Me.txtC3MT3.Requerido = False
        Me.txtC3MT3.Size = New System.Drawing.Size(81, 46)
        Me.txtC3MT3.TabIndex = 54
        Me.txtC3MT3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtC3MT3.UpperCase = "True"
        '
        'txtC3CR
        '
        Me.txtC3CR.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtC3CR.Enabled = False
        Me.txtC3CR.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtC3CR.Location = New System.Drawing.Point(412, 250)
        Me.txtC3CR.Multiline = True
        Me.txtC3CR.Name = "txtC3CR"
        Me.txtC3CR.Size = New System.Drawing.Size(81, 46)
        Me.txtC3CR.TabIndex = 53
        Me.txtC3CR.Text = "N/A"
        Me.txtC3CR.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtC3CV
        '
        Me.txtC3CV.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtC3CV.Enabled = False
        Me.txtC3CV.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtC3CV.Location = New System.Drawing.Point(331, 250)
        Me.txtC3CV.Multiline = True
        Me.txtC3CV.Name = "txtC3CV"
        Me.txtC3CV.Size = New System.Drawing.Size(81, 46)
        Me.txtC3CV.TabIndex = 52
        Me.txtC3CV.Text = "N/A"
        Me.txtC3CV.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtC3CT2
        '
        Me.txtC3CT2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtC3CT2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtC3CT2.Location = New System.Drawing.Point(250, 250)
        Me.txtC3CT2.MaskSize = 3
        Me.txtC3CT2.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtC3CT2.Multiline = True
        Me.txtC3CT2.Name = "txtC3CT2"
        Me.txtC3CT2.Pattern = Nothing
        Me.txtC3CT2.Requerido = False
        Me.txtC3CT2.Size = New System.Drawing.Size(81, 46)
        Me.txtC3CT2.TabIndex = 51
        Me.txtC3CT2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtC3CT2.UpperCase = "True"
        '
        'txtC3CM
        '
        Me.txtC3CM.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtC3CM.Enabled = False
        Me.txtC3CM.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtC3CM.Location = New System.Drawing.Point(169, 250)
        Me.txtC3CM.Multiline = True
        Me.txtC3CM.Name = "txtC3CM"
        Me.txtC3CM.Size = New System.Drawing.Size(81, 46)
        Me.txtC3CM.TabIndex = 50
        Me.txtC3CM.Text = "N/A"
        Me.txtC3CM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtC3DT1
        '
        Me.txtC3DT1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtC3DT1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtC3DT1.Location = New System.Drawing.Point(88, 250)
        Me.txtC3DT1.MaskSize = 3
        Me.txtC3DT1.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtC3DT1.Multiline = True
        Me.txtC3DT1.Name = "txtC3DT1"
        Me.txtC3DT1.Pattern = Nothing
        Me.txtC3DT1.Requerido = False
        Me.txtC3DT1.Size = New System.Drawing.Size(81, 46)
        Me.txtC3DT1.TabIndex = 49
        Me.txtC3DT1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtC3DT1.UpperCase = "True"
        '
        'txtTotalT1
        '
        Me.txtTotalT1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTotalT1.Enabled = False
        Me.txtTotalT1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalT1.Location = New System.Drawing.Point(655, 204)
        Me.txtTotalT1.MaskSize = 3
        Me.txtTotalT1.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtTotalT1.Multiline = True
        Me.txtTotalT1.Name = "txtTotalT1"
        Me.txtTotalT1.Pattern = Nothing
        Me.txtTotalT1.Requerido = False
        Me.txtTotalT1.Size = New System.Drawing.Size(81, 46)
        Me.txtTotalT1.TabIndex = 48
        Me.txtTotalT1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtTotalT1.UpperCase = "True"
        '
        'txtT1T4
        '
        Me.txtT1T4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtT1T4.Enabled = False
        Me.txtT1T4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtT1T4.Location = New System.Drawing.Point(574, 204)
        Me.txtT1T4.Multiline = True
        Me.txtT1T4.Name = "txtT1T4"
        Me.txtT1T4.Size = New System.Drawing.Size(81, 46)
        Me.txtT1T4.TabIndex = 47
        Me.txtT1T4.Text = "N/A"
        Me.txtT1T4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtT1MT3
        '
        Me.txtT1MT3.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.txtT1MT3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtT1MT3.Enabled = False
        Me.txtT1MT3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtT1MT3.Location = New System.Drawing.Point(493, 204)
        Me.txtT1MT3.MaskSize = 3
        Me.txtT1MT3.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtT1MT3.Multiline = True
        Me.txtT1MT3.Name = "txtT1MT3"
        Me.txtT1MT3.Pattern = Nothing
        Me.txtT1MT3.Requerido = False
        Me.txtT1MT3.Size = New System.Drawing.Size(81, 46)
        Me.txtT1MT3.TabIndex = 46
        Me.txtT1MT3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtT1MT3.UpperCase = "True"
        '
        'txtT1CR
        '
        Me.txtT1CR.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.txtT1CR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtT1CR.Enabled = False
        Me.txtT1CR.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtT1CR.Location = New System.Drawing.Point(412, 204)
        Me.txtT1CR.MaskSize = 3
        Me.txtT1CR.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtT1CR.Multiline = True
        Me.txtT1CR.Name = "txtT1CR"
        Me.txtT1CR.Pattern = Nothing
        Me.txtT1CR.Requerido = False
        Me.txtT1CR.Size = New System.Drawing.Size(81, 46)
        Me.txtT1CR.TabIndex = 45
        Me.txtT1CR.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtT1CR.UpperCase = "True"
        '
        'txtT1CV
        '
        Me.txtT1CV.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtT1CV.Enabled = False
        Me.txtT1CV.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtT1CV.Location = New System.Drawing.Point(331, 204)
        Me.txtT1CV.Multiline = True
        Me.txtT1CV.Name = "txtT1CV"
        Me.txtT1CV.Size = New System.Drawing.Size(81, 46)
        Me.txtT1CV.TabIndex = 44
        Me.txtT1CV.Text = "N/A"
        Me.txtT1CV.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtT1CT2
        '
        Me.txtT1CT2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtT1CT2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtT1CT2.Location = New System.Drawing.Point(250, 204)
        Me.txtT1CT2.MaskSize = 3
        Me.txtT1CT2.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtT1CT2.Multiline = True
        Me.txtT1CT2.Name = "txtT1CT2"
        Me.txtT1CT2.Pattern = Nothing
        Me.txtT1CT2.Requerido = False
        Me.txtT1CT2.Size = New System.Drawing.Size(81, 46)
        Me.txtT1CT2.TabIndex = 43
        Me.txtT1CT2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtT1CT2.UpperCase = "True"
        '
        'txtT1CM
        '
        Me.txtT1CM.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtT1CM.Enabled = False
        Me.txtT1CM.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtT1CM.Location = New System.Drawing.Point(169, 204)
        Me.txtT1CM.Multiline = True
        Me.txtT1CM.Name = "txtT1CM"
        Me.txtT1CM.Size = New System.Drawing.Size(81, 46)
        Me.txtT1CM.TabIndex = 42
        Me.txtT1CM.Text = "N/A"
        Me.txtT1CM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtT1DT1
        '
        Me.txtT1DT1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtT1DT1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtT1DT1.Location = New System.Drawing.Point(88, 204)
        Me.txtT1DT1.MaskSize = 3
        Me.txtT1DT1.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtT1DT1.Multiline = True
        Me.txtT1DT1.Name = "txtT1DT1"
        Me.txtT1DT1.Pattern = Nothing
        Me.txtT1DT1.Requerido = False
        Me.txtT1DT1.Size = New System.Drawing.Size(81, 46)
        Me.txtT1DT1.TabIndex = 41
        Me.txtT1DT1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtT1DT1.UpperCase = "True"
        '
        'txtTotalT2
        '
        Me.txtTotalT2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTotalT2.Enabled = False
        Me.txtTotalT2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalT2.Location = New System.Drawing.Point(655, 158)
        Me.txtTotalT2.MaskSize = 3
        Me.txtTotalT2.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtTotalT2.Multiline = True
        Me.txtTotalT2.Name = "txtTotalT2"
        Me.txtTotalT2.Pattern = Nothing
        Me.txtTotalT2.Requerido = False
        Me.txtTotalT2.Size = New System.Drawing.Size(81, 46)
        Me.txtTotalT2.TabIndex = 40
        Me.txtTotalT2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtTotalT2.UpperCase = "True"
        '
        'txtT2T4
        '
        Me.txtT2T4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtT2T4.Enabled = False
        Me.txtT2T4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtT2T4.Location = New System.Drawing.Point(574, 158)
        Me.txtT2T4.Multiline = True
        Me.txtT2T4.Name = "txtT2T4"
        Me.txtT2T4.Size = New System.Drawing.Size(81, 46)
        Me.txtT2T4.TabIndex = 39
        Me.txtT2T4.Text = "N/A"
        Me.txtT2T4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtT2MT3
        '
        Me.txtT2MT3.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.txtT2MT3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtT2MT3.Enabled = False
        Me.txtT2MT3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtT2MT3.Location = New System.Drawing.Point(493, 158)
        Me.txtT2MT3.MaskSize = 3
        Me.txtT2MT3.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtT2MT3.Multiline = True
        Me.txtT2MT3.Name = "txtT2MT3"
        Me.txtT2MT3.Pattern = Nothing
        Me.txtT2MT3.Requerido = False
        Me.txtT2MT3.Size = New System.Drawing.Size(81, 46)
        Me.txtT2MT3.TabIndex = 38
        Me.txtT2MT3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtT2MT3.UpperCase = "True"
        '
        'txtT2CR
        '
        Me.txtT2CR.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.txtT2CR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtT2CR.Enabled = False
        Me.txtT2CR.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtT2CR.Location = New System.Drawing.Point(412, 158)
        Me.txtT2CR.MaskSize = 3
        Me.txtT2CR.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtT2CR.Multiline = True
        Me.txtT2CR.Name = "txtT2CR"
        Me.txtT2CR.Pattern = Nothing
        Me.txtT2CR.Requerido = False
        Me.txtT2CR.Size = New System.Drawing.Size(81, 46)
        Me.txtT2CR.TabIndex = 37
        Me.txtT2CR.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtT2CR.UpperCase = "True"
        '
        'txtT2CV
        '
        Me.txtT2CV.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtT2CV.Enabled = False
        Me.txtT2CV.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtT2CV.Location = New System.Drawing.Point(331, 158)
        Me.txtT2CV.Multiline = True
        Me.txtT2CV.Name = "txtT2CV"
        Me.txtT2CV.Size = New System.Drawing.Size(81, 46)
        Me.txtT2CV.TabIndex = 36
        Me.txtT2CV.Text = "N/A"
        Me.txtT2CV.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtT2CT2
        '
        Me.txtT2CT2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtT2CT2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtT2CT2.Location = New System.Drawing.Point(250, 158)
        Me.txtT2CT2.MaskSize = 3
        Me.txtT2CT2.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtT2CT2.Multiline = True
        Me.txtT2CT2.Name = "txtT2CT2"
        Me.txtT2CT2.Pattern = Nothing
        Me.txtT2CT2.Requerido = False
        Me.txtT2CT2.Size = New System.Drawing.Size(81, 46)
        Me.txtT2CT2.TabIndex = 35
        Me.txtT2CT2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtT2CT2.UpperCase = "True"
        '
        'txtT2CM
        '
        Me.txtT2CM.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtT2CM.Enabled = False
        Me.txtT2CM.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtT2CM.Location = New System.Drawing.Point(169, 158)
        Me.txtT2CM.Multiline = True
        Me.txtT2CM.Name = "txtT2CM"
        Me.txtT2CM.Size = New System.Drawing.Size(81, 46)
        Me.txtT2CM.TabIndex = 34
        Me.txtT2CM.Text = "N/A"
        Me.txtT2CM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtT2DT1
        '
        Me.txtT2DT1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtT2DT1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtT2DT1.Location = New System.Drawing.Point(88, 158)
        Me.txtT2DT1.MaskSize = 3
        Me.txtT2DT1.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtT2DT1.Multiline = True
        Me.txtT2DT1.Name = "txtT2DT1"
        Me.txtT2DT1.Pattern = Nothing
        Me.txtT2DT1.Requerido = False
        Me.txtT2DT1.Size = New System.Drawing.Size(81, 46)
        Me.txtT2DT1.TabIndex = 33
        Me.txtT2DT1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtT2DT1.UpperCase = "True"
        '
        'txtTotalN1
        '
        Me.txtTotalN1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTotalN1.Enabled = False
        Me.txtTotalN1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalN1.Location = New System.Drawing.Point(655, 112)
        Me.txtTotalN1.MaskSize = 3
        Me.txtTotalN1.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtTotalN1.Multiline = True
        Me.txtTotalN1.Name = "txtTotalN1"
        Me.txtTotalN1.Pattern = Nothing
        Me.txtTotalN1.Requerido = False
        Me.txtTotalN1.Size = New System.Drawing.Size(81, 46)
        Me.txtTotalN1.TabIndex = 32
        Me.txtTotalN1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtTotalN1.UpperCase = "True"
        '
        'txtN1T4
        '
        Me.txtN1T4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtN1T4.Enabled = False
        Me.txtN1T4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtN1T4.Location = New System.Drawing.Point(574, 112)
        Me.txtN1T4.Multiline = True
        Me.txtN1T4.Name = "txtN1T4"
        Me.txtN1T4.Size = New System.Drawing.Size(81, 46)
        Me.txtN1T4.TabIndex = 31
        Me.txtN1T4.Text = "N/A"
        Me.txtN1T4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtN1MT3
        '
        Me.txtN1MT3.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.txtN1MT3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtN1MT3.Enabled = False
        Me.txtN1MT3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtN1MT3.Location = New System.Drawing.Point(493, 112)
        Me.txtN1MT3.MaskSize = 3
        Me.txtN1MT3.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtN1MT3.Multiline = True
        Me.txtN1MT3.Name = "txtN1MT3"
        Me.txtN1MT3.Pattern = Nothing
        Me.txtN1MT3.Requerido = False
        Me.txtN1MT3.Size = New System.Drawing.Size(81, 46)
        Me.txtN1MT3.TabIndex = 30
        Me.txtN1MT3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtN1MT3.UpperCase = "True"
        '
        'txtN1CR
        '
        Me.txtN1CR.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.txtN1CR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtN1CR.Enabled = False
        Me.txtN1CR.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtN1CR.Location = New System.Drawing.Point(412, 112)
        Me.txtN1CR.MaskSize = 3
        Me.txtN1CR.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtN1CR.Multiline = True
        Me.txtN1CR.Name = "txtN1CR"
        Me.txtN1CR.Pattern = Nothing
        Me.txtN1CR.Requerido = False
        Me.txtN1CR.Size = New System.Drawing.Size(81, 46)
        Me.txtN1CR.TabIndex = 29
        Me.txtN1CR.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtN1CR.UpperCase = "True"
        '
        'txtN1CV
        '
        Me.txtN1CV.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtN1CV.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtN1CV.Location = New System.Drawing.Point(331, 112)
        Me.txtN1CV.MaskSize = 3
        Me.txtN1CV.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtN1CV.Multiline = True
        Me.txtN1CV.Name = "txtN1CV"
        Me.txtN1CV.Pattern = Nothing
        Me.txtN1CV.Requerido = False
        Me.txtN1CV.Size = New System.Drawing.Size(81, 46)
        Me.txtN1CV.TabIndex = 28
        Me.txtN1CV.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtN1CV.UpperCase = "True"
        '
        'txtN1CT2
        '
        Me.txtN1CT2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtN1CT2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtN1CT2.Location = New System.Drawing.Point(250, 112)
        Me.txtN1CT2.MaskSize = 3
        Me.txtN1CT2.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtN1CT2.Multiline = True
        Me.txtN1CT2.Name = "txtN1CT2"
        Me.txtN1CT2.Pattern = Nothing
        Me.txtN1CT2.Requerido = False
        Me.txtN1CT2.Size = New System.Drawing.Size(81, 46)
        Me.txtN1CT2.TabIndex = 27
        Me.txtN1CT2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtN1CT2.UpperCase = "True"
        '
        'txtN1CM
        '
        Me.txtN1CM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtN1CM.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtN1CM.Location = New System.Drawing.Point(169, 112)
        Me.txtN1CM.MaskSize = 3
        Me.txtN1CM.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtN1CM.Multiline = True
        Me.txtN1CM.Name = "txtN1CM"
        Me.txtN1CM.Pattern = Nothing
        Me.txtN1CM.Requerido = False
        Me.txtN1CM.Size = New System.Drawing.Size(81, 46)
        Me.txtN1CM.TabIndex = 26
        Me.txtN1CM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtN1CM.UpperCase = "True"
        '
        'txtN1DT1
        '
        Me.txtN1DT1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtN1DT1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtN1DT1.Location = New System.Drawing.Point(88, 112)
        Me.txtN1DT1.MaskSize = 3
        Me.txtN1DT1.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtN1DT1.Multiline = True
        Me.txtN1DT1.Name = "txtN1DT1"
        Me.txtN1DT1.Pattern = Nothing
        Me.txtN1DT1.Requerido = False
        Me.txtN1DT1.Size = New System.Drawing.Size(81, 46)
        Me.txtN1DT1.TabIndex = 25
        Me.txtN1DT1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtN1DT1.UpperCase = "True"
        '
        'txtTotalN2
        '
        Me.txtTotalN2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTotalN2.Enabled = False
        Me.txtTotalN2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalN2.Location = New System.Drawing.Point(655, 66)
        Me.txtTotalN2.MaskSize = 3
        Me.txtTotalN2.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtTotalN2.Multiline = True
        Me.txtTotalN2.Name = "txtTotalN2"
        Me.txtTotalN2.Pattern = Nothing
        Me.txtTotalN2.Requerido = False
        Me.txtTotalN2.Size = New System.Drawing.Size(81, 46)
        Me.txtTotalN2.TabIndex = 24
        Me.txtTotalN2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtTotalN2.UpperCase = "True"
        '
        'txtN2T4
        '
        Me.txtN2T4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtN2T4.Enabled = False
        Me.txtN2T4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtN2T4.Location = New System.Drawing.Point(574, 66)
        Me.txtN2T4.Multiline = True
        Me.txtN2T4.Name = "txtN2T4"
        Me.txtN2T4.Size = New System.Drawing.Size(81, 46)
        Me.txtN2T4.TabIndex = 23
        Me.txtN2T4.Text = "N/A"
        Me.txtN2T4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtN2MT3
        '
        Me.txtN2MT3.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.txtN2MT3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtN2MT3.Enabled = False
        Me.txtN2MT3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtN2MT3.Location = New System.Drawing.Point(493, 66)
        Me.txtN2MT3.MaskSize = 3
        Me.txtN2MT3.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtN2MT3.Multiline = True
        Me.txtN2MT3.Name = "txtN2MT3"
        Me.txtN2MT3.Pattern = Nothing
        Me.txtN2MT3.Requerido = False
        Me.txtN2MT3.Size = New System.Drawing.Size(81, 46)
        Me.txtN2MT3.TabIndex = 22
        Me.txtN2MT3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtN2MT3.UpperCase = "True"
        '
        'txtN2CR
        '
        Me.txtN2CR.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.txtN2CR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtN2CR.Enabled = False
        Me.txtN2CR.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtN2CR.Location = New System.Drawing.Point(412, 66)
        Me.txtN2CR.MaskSize = 3
        Me.txtN2CR.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtN2CR.Multiline = True
        Me.txtN2CR.Name = "txtN2CR"
        Me.txtN2CR.Pattern = Nothing
        Me.txtN2CR.Requerido = False
        Me.txtN2CR.Size = New System.Drawing.Size(81, 46)
        Me.txtN2CR.TabIndex = 21
        Me.txtN2CR.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtN2CR.UpperCase = "True"
        '
        'txtN2CV
        '
        Me.txtN2CV.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtN2CV.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtN2CV.Location = New System.Drawing.Point(331, 66)
        Me.txtN2CV.MaskSize = 3
        Me.txtN2CV.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtN2CV.Multiline = True
        Me.txtN2CV.Name = "txtN2CV"
        Me.txtN2CV.Pattern = Nothing
        Me.txtN2CV.Requerido = False
        Me.txtN2CV.Size = New System.Drawing.Size(81, 46)
        Me.txtN2CV.TabIndex = 20
        Me.txtN2CV.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtN2CV.UpperCase = "True"
        '
        'txtN2CT2
        '
        Me.txtN2CT2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtN2CT2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtN2CT2.Location = New System.Drawing.Point(250, 66)
        Me.txtN2CT2.MaskSize = 3
        Me.txtN2CT2.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtN2CT2.Multiline = True
        Me.txtN2CT2.Name = "txtN2CT2"
        Me.txtN2CT2.Pattern = Nothing
        Me.txtN2CT2.Requerido = False
        Me.txtN2CT2.Size = New System.Drawing.Size(81, 46)
        Me.txtN2CT2.TabIndex = 19
        Me.txtN2CT2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtN2CT2.UpperCase = "True"
        '
        'txtN2CM
        '
        Me.txtN2CM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtN2CM.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtN2CM.Location = New System.Drawing.Point(169, 66)
        Me.txtN2CM.MaskSize = 3
        Me.txtN2CM.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtN2CM.Multiline = True
        Me.txtN2CM.Name = "txtN2CM"
        Me.txtN2CM.Pattern = Nothing
        Me.txtN2CM.Requerido = False
        Me.txtN2CM.Size = New System.Drawing.Size(81, 46)
        Me.txtN2CM.TabIndex = 18
        Me.txtN2CM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtN2CM.UpperCase = "True"
        '
        'txtN2DT1
        '
        Me.txtN2DT1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtN2DT1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtN2DT1.Location = New System.Drawing.Point(88, 66)
        Me.txtN2DT1.MaskSize = 3
        Me.txtN2DT1.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtN2DT1.Multiline = True
        Me.txtN2DT1.Name = "txtN2DT1"
        Me.txtN2DT1.Pattern = Nothing
        Me.txtN2DT1.Requerido = False
        Me.txtN2DT1.Size = New System.Drawing.Size(81, 46)
        Me.txtN2DT1.TabIndex = 17
        Me.txtN2DT1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtN2DT1.UpperCase = "True"
        '
        'TextBox16
        '
        Me.TextBox16.Enabled = False
        Me.TextBox16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox16.Location = New System.Drawing.Point(7, 388)
        Me.TextBox16.Multiline = True
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(81, 46)
        Me.TextBox16.TabIndex = 16
        Me.TextBox16.Text = "Cifras" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Control" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(TOTAL)"
        Me.TextBox16.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox15
        '
        Me.TextBox15.Enabled = False
        Me.TextBox15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox15.Location = New System.Drawing.Point(7, 342)
        Me.TextBox15.Multiline = True
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(81, 46)
        Me.TextBox15.TabIndex = 15
        Me.TextBox15.Text = "Complementaria" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "I" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "6 Meses"
        Me.TextBox15.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox14
        '
        Me.TextBox14.Enabled = False
        Me.TextBox14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox14.Location = New System.Drawing.Point(7, 296)
        Me.TextBox14.Multiline = True
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(81, 46)
        Me.TextBox14.TabIndex = 14
        Me.TextBox14.Text = "Complementaria" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "II" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "7 Meses"
        Me.TextBox14.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox13
        '
        Me.TextBox13.Enabled = False
        Me.TextBox13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox13.Location = New System.Drawing.Point(7, 250)
        Me.TextBox13.Multiline = True
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(81, 46)
        Me.TextBox13.TabIndex = 13
        Me.TextBox13.Text = "Complementaria" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "III" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "8 a 9 Meses"
        Me.TextBox13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox12
        '
        Me.TextBox12.Enabled = False
        Me.TextBox12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox12.Location = New System.Drawing.Point(7, 204)
        Me.TextBox12.Multiline = True
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(81, 46)
        Me.TextBox12.TabIndex = 12
        Me.TextBox12.Text = "Transicional I" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "10 Meses"
        Me.TextBox12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox11
        '
        Me.TextBox11.Enabled = False
        Me.TextBox11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox11.Location = New System.Drawing.Point(7, 158)
        Me.TextBox11.Multiline = True
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(81, 46)
        Me.TextBox11.TabIndex = 11
        Me.TextBox11.Text = "Transicional II" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "11 Meses"
        Me.TextBox11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox10
        '
        Me.TextBox10.Enabled = False
        Me.TextBox10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox10.Location = New System.Drawing.Point(7, 112)
        Me.TextBox10.Multiline = True
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(81, 46)
        Me.TextBox10.TabIndex = 10
        Me.TextBox10.Text = "Normal I" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "12 a 35 Meses"
        Me.TextBox10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox9
        '
        Me.TextBox9.Enabled = False
        Me.TextBox9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox9.Location = New System.Drawing.Point(7, 66)
        Me.TextBox9.Multiline = True
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(81, 46)
        Me.TextBox9.TabIndex = 9
        Me.TextBox9.Text = "Normal II" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "36 a 72 Meses"
        Me.TextBox9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox8
        '
        Me.TextBox8.Enabled = False
        Me.TextBox8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox8.Location = New System.Drawing.Point(655, 20)
        Me.TextBox8.Multiline = True
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(81, 46)
        Me.TextBox8.TabIndex = 8
        Me.TextBox8.Text = "Cifras" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Control" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(TOTAL)"
        Me.TextBox8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox7
        '
        Me.TextBox7.Enabled = False
        Me.TextBox7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox7.Location = New System.Drawing.Point(574, 20)
        Me.TextBox7.Multiline = True
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(81, 46)
        Me.TextBox7.TabIndex = 7
        Me.TextBox7.Text = Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Toma 4"
        Me.TextBox7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox6
        '
        Me.TextBox6.Enabled = False
        Me.TextBox6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox6.Location = New System.Drawing.Point(493, 20)
        Me.TextBox6.Multiline = True
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(81, 46)
        Me.TextBox6.TabIndex = 6
        Me.TextBox6.Text = "Merienda/" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Toma 3"
        Me.TextBox6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox5
        '
        Me.TextBox5.Enabled = False
        Me.TextBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox5.Location = New System.Drawing.Point(412, 20)
        Me.TextBox5.Multiline = True
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(81, 46)
        Me.TextBox5.TabIndex = 5
        Me.TextBox5.Text = "Colación" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Reforzada"
        Me.TextBox5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox4
        '
        Me.TextBox4.Enabled = False
        Me.TextBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox4.Location = New System.Drawing.Point(331, 20)
        Me.TextBox4.Multiline = True
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(81, 46)
        Me.TextBox4.TabIndex = 4
        Me.TextBox4.Text = "Colación" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Vespertina"
        Me.TextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox3
        '
        Me.TextBox3.Enabled = False
        Me.TextBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox3.Location = New System.Drawing.Point(250, 20)
        Me.TextBox3.Multiline = True
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(81, 46)
        Me.TextBox3.TabIndex = 3
        Me.TextBox3.Text = "Comida/" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Toma 2"
        Me.TextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox2
        '
        Me.TextBox2.Enabled = False
        Me.TextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(169, 20)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(81, 46)
        Me.TextBox2.TabIndex = 2
        Me.TextBox2.Text = "Colación" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Matutina"
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox1
        '
        Me.TextBox1.Enabled = False
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(88, 20)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(81, 46)
        Me.TextBox1.TabIndex = 1
        Me.TextBox1.Text = "Desayuno/" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Toma 1"
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtRegimen
        '
        Me.txtRegimen.Enabled = False
        Me.txtRegimen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRegimen.Location = New System.Drawing.Point(7, 20)
        Me.txtRegimen.Multiline = True
        Me.txtRegimen.Name = "txtRegimen"
        Me.txtRegimen.Size = New System.Drawing.Size(81, 46)
        Me.txtRegimen.TabIndex = 0
        Me.txtRegimen.Text = Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Regímen"
        Me.txtRegimen.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'frmAdministrarCenso
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(767, 514)
        Me.Controls.Add(Me.lblNota2)
        Me.Controls.Add(Me.lblNota1)
        Me.Controls.Add(Me.btnSalir)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.gbAsistenciasCenso)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAdministrarCenso"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Administrar Censo"
        Me.gbAsistenciasCenso.ResumeLayout(False)
        Me.gbAsistenciasCenso.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
