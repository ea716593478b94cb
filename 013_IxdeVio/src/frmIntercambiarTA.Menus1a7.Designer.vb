Partial Class frmIntercambiarTA
    Inherits IxdeVio.AbstractForm

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Me.tlpMenu1.Controls.Add(Me.lblMID1, 2, 1)
        Me.tlpMenu1.Controls.Add(Me.lblMIC1, 2, 2)
        Me.tlpMenu1.Controls.Add(Me.lblMIM1, 2, 3)
        Me.tlpMenu1.Location = New System.Drawing.Point(0, 0)
        Me.tlpMenu1.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMenu1.Name = "tlpMenu1"
        Me.tlpMenu1.RowCount = 5
        Me.tlpMenu1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu1.Size = New System.Drawing.Size(164, 119)
        Me.tlpMenu1.TabIndex = 0
        '
        'lblNumeroMenu1
        '
        Me.lblNumeroMenu1.AutoSize = True
        Me.tlpMenu1.SetColumnSpan(Me.lblNumeroMenu1, 3)
        Me.lblNumeroMenu1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumeroMenu1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroMenu1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNumeroMenu1.Location = New System.Drawing.Point(1, 1)
        Me.lblNumeroMenu1.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNumeroMenu1.Name = "lblNumeroMenu1"
        Me.lblNumeroMenu1.Size = New System.Drawing.Size(162, 13)
        Me.lblNumeroMenu1.TabIndex = 0
        Me.lblNumeroMenu1.Text = "Menú 01"
        Me.lblNumeroMenu1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKilocaloriasMenu1
        '
        Me.lblKilocaloriasMenu1.AutoSize = True
        Me.tlpMenu1.SetColumnSpan(Me.lblKilocaloriasMenu1, 3)
        Me.lblKilocaloriasMenu1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKilocaloriasMenu1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKilocaloriasMenu1.Location = New System.Drawing.Point(1, 102)
        Me.lblKilocaloriasMenu1.Margin = New System.Windows.Forms.Padding(0)
        Me.lblKilocaloriasMenu1.Name = "lblKilocaloriasMenu1"
        Me.lblKilocaloriasMenu1.Size = New System.Drawing.Size(162, 16)
        Me.lblKilocaloriasMenu1.TabIndex = 1
        Me.lblKilocaloriasMenu1.Text = "Kilocalorías: 0"
        Me.lblKilocaloriasMenu1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlatillosMenu1
        '
        Me.lblPlatillosMenu1.AutoSize = True
        Me.lblPlatillosMenu1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPlatillosMenu1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPlatillosMenu1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblPlatillosMenu1.Location = New System.Drawing.Point(1, 15)
        Me.lblPlatillosMenu1.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPlatillosMenu1.Name = "lblPlatillosMenu1"
        Me.tlpMenu1.SetRowSpan(Me.lblPlatillosMenu1, 3)
        Me.lblPlatillosMenu1.Size = New System.Drawing.Size(112, 86)
        Me.lblPlatillosMenu1.TabIndex = 2
        Me.lblPlatillosMenu1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblD1
        '
        Me.lblD1.AutoSize = True
        Me.lblD1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD1.Location = New System.Drawing.Point(114, 15)
        Me.lblD1.Margin = New System.Windows.Forms.Padding(0)
        Me.lblD1.Name = "lblD1"
        Me.lblD1.Size = New System.Drawing.Size(19, 28)
        Me.lblD1.TabIndex = 3
        Me.lblD1.Text = "D"
        Me.lblD1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblC1
        '
        Me.lblC1.AutoSize = True
        Me.lblC1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblC1.Location = New System.Drawing.Point(114, 44)
        Me.lblC1.Margin = New System.Windows.Forms.Padding(0)
        Me.lblC1.Name = "lblC1"
        Me.lblC1.Size = New System.Drawing.Size(19, 28)
        Me.lblC1.TabIndex = 4
        Me.lblC1.Text = "C"
        Me.lblC1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblM1
        '
        Me.lblM1.AutoSize = True
        Me.lblM1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblM1.Location = New System.Drawing.Point(114, 73)
        Me.lblM1.Margin = New System.Windows.Forms.Padding(0)
        Me.lblM1.Name = "lblM1"
        Me.lblM1.Size = New System.Drawing.Size(19, 28)
        Me.lblM1.TabIndex = 5
        Me.lblM1.Text = "M"
        Me.lblM1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMID1
        '
        Me.lblMID1.AutoSize = True
        Me.lblMID1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMID1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMID1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMID1.Location = New System.Drawing.Point(134, 15)
        Me.lblMID1.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMID1.Name = "lblMID1"
        Me.lblMID1.Size = New System.Drawing.Size(29, 28)
        Me.lblMID1.TabIndex = 6
        Me.lblMID1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIC1
        '
        Me.lblMIC1.AutoSize = True
        Me.lblMIC1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIC1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIC1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIC1.Location = New System.Drawing.Point(134, 44)
        Me.lblMIC1.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIC1.Name = "lblMIC1"
        Me.lblMIC1.Size = New System.Drawing.Size(29, 28)
        Me.lblMIC1.TabIndex = 7
        Me.lblMIC1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIM1
        '
        Me.lblMIM1.AutoSize = True
        Me.lblMIM1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIM1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIM1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIM1.Location = New System.Drawing.Point(134, 73)
        Me.lblMIM1.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIM1.Name = "lblMIM1"
        Me.lblMIM1.Size = New System.Drawing.Size(29, 28)
        Me.lblMIM1.TabIndex = 8
        Me.lblMIM1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpMenu2
        '
        Me.tlpMenu2.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpMenu2.ColumnCount = 3
        Me.tlpMenu2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tlpMenu2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.tlpMenu2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tlpMenu2.Controls.Add(Me.lblNumeroMenu2, 0, 0)
        Me.tlpMenu2.Controls.Add(Me.lblKilocaloriasMenu2, 0, 4)
        Me.tlpMenu2.Controls.Add(Me.lblPlatillosMenu2, 0, 1)
        Me.tlpMenu2.Controls.Add(Me.lblD2, 1, 1)
        Me.tlpMenu2.Controls.Add(Me.lblC2, 1, 2)
        Me.tlpMenu2.Controls.Add(Me.lblM2, 1, 3)
        Me.tlpMenu2.Controls.Add(Me.lblMID2, 2, 1)
        Me.tlpMenu2.Controls.Add(Me.lblMIC2, 2, 2)
        Me.tlpMenu2.Controls.Add(Me.lblMIM2, 2, 3)
        Me.tlpMenu2.Location = New System.Drawing.Point(164, 0)
        Me.tlpMenu2.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMenu2.Name = "tlpMenu2"
        Me.tlpMenu2.RowCount = 5
        Me.tlpMenu2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu2.Size = New System.Drawing.Size(164, 119)
        Me.tlpMenu2.TabIndex = 1
        '
        'lblNumeroMenu2
        '
        Me.lblNumeroMenu2.AutoSize = True
        Me.tlpMenu2.SetColumnSpan(Me.lblNumeroMenu2, 3)
        Me.lblNumeroMenu2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumeroMenu2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroMenu2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNumeroMenu2.Location = New System.Drawing.Point(1, 1)
        Me.lblNumeroMenu2.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNumeroMenu2.Name = "lblNumeroMenu2"
        Me.lblNumeroMenu2.Size = New System.Drawing.Size(162, 13)
        Me.lblNumeroMenu2.TabIndex = 0
        Me.lblNumeroMenu2.Text = "Menú 02"
        Me.lblNumeroMenu2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKilocaloriasMenu2
        '
        Me.lblKilocaloriasMenu2.AutoSize = True
        Me.tlpMenu2.SetColumnSpan(Me.lblKilocaloriasMenu2, 3)
        Me.lblKilocaloriasMenu2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKilocaloriasMenu2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKilocaloriasMenu2.Location = New System.Drawing.Point(1, 102)
        Me.lblKilocaloriasMenu2.Margin = New System.Windows.Forms.Padding(0)
        Me.lblKilocaloriasMenu2.Name = "lblKilocaloriasMenu2"
        Me.lblKilocaloriasMenu2.Size = New System.Drawing.Size(162, 16)
        Me.lblKilocaloriasMenu2.TabIndex = 1
        Me.lblKilocaloriasMenu2.Text = "Kilocalorías: 0"
        Me.lblKilocaloriasMenu2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlatillosMenu2
        '
        Me.lblPlatillosMenu2.AutoSize = True
        Me.lblPlatillosMenu2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPlatillosMenu2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPlatillosMenu2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblPlatillosMenu2.Location = New System.Drawing.Point(1, 15)
        Me.lblPlatillosMenu2.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPlatillosMenu2.Name = "lblPlatillosMenu2"
        Me.tlpMenu2.SetRowSpan(Me.lblPlatillosMenu2, 3)
        Me.lblPlatillosMenu2.Size = New System.Drawing.Size(112, 86)
        Me.lblPlatillosMenu2.TabIndex = 2
        Me.lblPlatillosMenu2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblD2
        '
        Me.lblD2.AutoSize = True
        Me.lblD2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD2.Location = New System.Drawing.Point(114, 15)
        Me.lblD2.Margin = New System.Windows.Forms.Padding(0)
        Me.lblD2.Name = "lblD2"
        Me.lblD2.Size = New System.Drawing.Size(19, 28)
        Me.lblD2.TabIndex = 3
        Me.lblD2.Text = "D"
        Me.lblD2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblC2
        '
        Me.lblC2.AutoSize = True
        Me.lblC2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblC2.Location = New System.Drawing.Point(114, 44)
        Me.lblC2.Margin = New System.Windows.Forms.Padding(0)
        Me.lblC2.Name = "lblC2"
        Me.lblC2.Size = New System.Drawing.Size(19, 28)
        Me.lblC2.TabIndex = 4
        Me.lblC2.Text = "C"
        Me.lblC2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblM2
        '
        Me.lblM2.AutoSize = True
        Me.lblM2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblM2.Location = New System.Drawing.Point(114, 73)
        Me.lblM2.Margin = New System.Windows.Forms.Padding(0)
        Me.lblM2.Name = "lblM2"
        Me.lblM2.Size = New System.Drawing.Size(19, 28)
        Me.lblM2.TabIndex = 5
        Me.lblM2.Text = "M"
        Me.lblM2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMID2
        '
        Me.lblMID2.AutoSize = True
        Me.lblMID2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMID2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMID2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMID2.Location = New System.Drawing.Point(134, 15)
        Me.lblMID2.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMID2.Name = "lblMID2"
        Me.lblMID2.Size = New System.Drawing.Size(29, 28)
        Me.lblMID2.TabIndex = 6
        Me.lblMID2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIC2
        '
        Me.lblMIC2.AutoSize = True
        Me.lblMIC2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIC2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIC2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIC2.Location = New System.Drawing.Point(134, 44)
        Me.lblMIC2.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIC2.Name = "lblMIC2"
        Me.lblMIC2.Size = New System.Drawing.Size(29, 28)
        Me.lblMIC2.TabIndex = 7
        Me.lblMIC2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIM2
        '
        Me.lblMIM2.AutoSize = True
        Me.lblMIM2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIM2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIM2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIM2.Location = New System.Drawing.Point(134, 73)
        Me.lblMIM2.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIM2.Name = "lblMIM2"
        Me.lblMIM2.Size = New System.Drawing.Size(29, 28)
        Me.lblMIM2.TabIndex = 8
        Me.lblMIM2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpMenu3
        '
        Me.tlpMenu3.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpMenu3.ColumnCount = 3
        Me.tlpMenu3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tlpMenu3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.tlpMenu3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tlpMenu3.Controls.Add(Me.lblNumeroMenu3, 0, 0)
        Me.tlpMenu3.Controls.Add(Me.lblKilocaloriasMenu3, 0, 4)
        Me.tlpMenu3.Controls.Add(Me.lblPlatillosMenu3, 0, 1)
        Me.tlpMenu3.Controls.Add(Me.lblD3, 1, 1)
        Me.tlpMenu3.Controls.Add(Me.lblC3, 1, 2)
        Me.tlpMenu3.Controls.Add(Me.lblM3, 1, 3)
        Me.tlpMenu3.Controls.Add(Me.lblMID3, 2, 1)
        Me.tlpMenu3.Controls.Add(Me.lblMIC3, 2, 2)
        Me.tlpMenu3.Controls.Add(Me.lblMIM3, 2, 3)
        Me.tlpMenu3.Location = New System.Drawing.Point(328, 0)
        Me.tlpMenu3.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMenu3.Name = "tlpMenu3"
        Me.tlpMenu3.RowCount = 5
        Me.tlpMenu3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMenu3.Size = New System.Drawing.Size(164, 119)
        Me.tlpMenu3.TabIndex = 2
        '
        'lblNumeroMenu3
        '
        Me.lblNumeroMenu3.AutoSize = True
        Me.tlpMenu3.SetColumnSpan(Me.lblNumeroMenu3, 3)
        Me.lblNumeroMenu3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumeroMenu3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroMenu3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNumeroMenu3.Location = New System.Drawing.Point(1, 1)
        Me.lblNumeroMenu3.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNumeroMenu3.Name = "lblNumeroMenu3"
        Me.lblNumeroMenu3.Size = New System.Drawing.Size(162, 13)
        Me.lblNumeroMenu3.TabIndex = 0
        Me.lblNumeroMenu3.Text = "Menú 03"
        Me.lblNumeroMenu3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKilocaloriasMenu3
        '
        Me.lblKilocaloriasMenu3.AutoSize = True
        Me.tlpMenu3.SetColumnSpan(Me.lblKilocaloriasMenu3, 3)
        Me.lblKilocaloriasMenu3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKilocaloriasMenu3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKilocaloriasMenu3.Location = New System.Drawing.Point(1, 102)
        Me.lblKilocaloriasMenu3.Margin = New System.Windows.Forms.Padding(0)
        Me.lblKilocaloriasMenu3.Name = "lblKilocaloriasMenu3"
        Me.lblKilocaloriasMenu3.Size = New System.Drawing.Size(162, 16)
        Me.lblKilocaloriasMenu3.TabIndex = 1
        Me.lblKilocaloriasMenu3.Text = "Kilocalorías: 0"
        Me.lblKilocaloriasMenu3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlatillosMenu3
        '
        Me.lblPlatillosMenu3.AutoSize = True
        Me.lblPlatillosMenu3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPlatillosMenu3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPlatillosMenu3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblPlatillosMenu3.Location = New System.Drawing.Point(1, 15)
        Me.lblPlatillosMenu3.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPlatillosMenu3.Name = "lblPlatillosMenu3"
        Me.tlpMenu3.SetRowSpan(Me.lblPlatillosMenu3, 3)
        Me.lblPlatillosMenu3.Size = New System.Drawing.Size(112, 86)
        Me.lblPlatillosMenu3.TabIndex = 2
        Me.lblPlatillosMenu3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblD3
        '
        Me.lblD3.AutoSize = True
        Me.lblD3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD3.Location = New System.Drawing.Point(114, 15)
        Me.lblD3.Margin = New System.Windows.Forms.Padding(0)
        Me.lblD3.Name = "lblD3"
        Me.lblD3.Size = New System.Drawing.Size(19, 28)
        Me.lblD3.TabIndex = 3
        Me.lblD3.Text = "D"
        Me.lblD3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblC3
        '
        Me.lblC3.AutoSize = True
        Me.lblC3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblC3.Location = New System.Drawing.Point(114, 44)
        Me.lblC3.Margin = New System.Windows.Forms.Padding(0)
        Me.lblC3.Name = "lblC3"
        Me.lblC3.Size = New System.Drawing.Size(19, 28)
        Me.lblC3.TabIndex = 4
        Me.lblC3.Text = "C"
        Me.lblC3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblM3
        '
        Me.lblM3.AutoSize = True
        Me.lblM3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblM3.Location = New System.Drawing.Point(114, 73)
        Me.lblM3.Margin = New System.Windows.Forms.Padding(0)
        Me.lblM3.Name = "lblM3"
        Me.lblM3.Size = New System.Drawing.Size(19, 28)
        Me.lblM3.TabIndex = 5
        Me.lblM3.Text = "M"
        Me.lblM3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMID3
        '
        Me.lblMID3.AutoSize = True
        Me.lblMID3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMID3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMID3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMID3.Location = New System.Drawing.Point(134, 15)
        Me.lblMID3.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMID3.Name = "lblMID3"
        Me.lblMID3.Size = New System.Drawing.Size(29, 28)
        Me.lblMID3.TabIndex = 6
        Me.lblMID3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIC3
        '
        Me.lblMIC3.AutoSize = True
        Me.lblMIC3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIC3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIC3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIC3.Location = New System.Drawing.Point(134, 44)
        Me.lblMIC3.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIC3.Name = "lblMIC3"
        Me.lblMIC3.Size = New System.Drawing.Size(29, 28)
        Me.lblMIC3.TabIndex = 7
        Me.lblMIC3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIM3
        '
        Me.lblMIM3.AutoSize = True
        Me.lblMIM3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIM3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIM3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIM3.Location = New System.Drawing.Point(134, 73)
        Me.lblMIM3.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIM3.Name = "lblMIM3"
        Me.lblMIM3.Size = New System.Drawing.Size(29, 28)
        Me.lblMIM3.TabIndex = 8
        Me.lblMIM3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpMenu4
        '
        Me.tlpMenu4.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpMenu4.ColumnCount = 3
        Me.tlpMenu4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tlpMenu4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.tlpMenu4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tlpMenu4.Controls.Add(Me.lblNumeroMenu4, 0, 0)
        Me.tlpMenu4.Controls.Add(Me.lblKilocaloriasMenu4, 0, 4)
        Me.tlpMenu4.Controls.Add(Me.lblPlatillosMenu4, 0, 1)
        Me.tlpMenu4.Controls.Add(Me.lblD4, 1, 1)
        Me.tlpMenu4.Controls.Add(Me.lblC4, 1, 2)
        Me.tlpMenu4.Controls.Add(Me.lblM4, 1, 3)
        Me.tlpMenu4.Controls.Add(Me.lblMID4, 2, 1)
        Me.tlpMenu4.Controls.Add(Me.lblMIC4, 2, 2)
        Me.tlpMenu4.Controls.Add(Me.lblMIM4, 2, 3)
        Me.tlpMenu4.Location = New System.Drawing.Point(492, 0)
        Me.tlpMenu4.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMenu4.Name = "tlpMenu4"
        Me.tlpMenu4.RowCount = 5
        Me.tlpMenu4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMenu4.Size = New System.Drawing.Size(164, 119)
        Me.tlpMenu4.TabIndex = 3
        '
        'lblNumeroMenu4
        '
        Me.lblNumeroMenu4.AutoSize = True
        Me.tlpMenu4.SetColumnSpan(Me.lblNumeroMenu4, 3)
        Me.lblNumeroMenu4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumeroMenu4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroMenu4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNumeroMenu4.Location = New System.Drawing.Point(1, 1)
        Me.lblNumeroMenu4.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNumeroMenu4.Name = "lblNumeroMenu4"
        Me.lblNumeroMenu4.Size = New System.Drawing.Size(162, 13)
        Me.lblNumeroMenu4.TabIndex = 0
        Me.lblNumeroMenu4.Text = "Menú 04"
        Me.lblNumeroMenu4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKilocaloriasMenu4
        '
        Me.lblKilocaloriasMenu4.AutoSize = True
        Me.tlpMenu4.SetColumnSpan(Me.lblKilocaloriasMenu4, 3)
        Me.lblKilocaloriasMenu4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKilocaloriasMenu4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKilocaloriasMenu4.Location = New System.Drawing.Point(1, 102)
        Me.lblKilocaloriasMenu4.Margin = New System.Windows.Forms.Padding(0)
        Me.lblKilocaloriasMenu4.Name = "lblKilocaloriasMenu4"
        Me.lblKilocaloriasMenu4.Size = New System.Drawing.Size(162, 16)
        Me.lblKilocaloriasMenu4.TabIndex = 1
        Me.lblKilocaloriasMenu4.Text = "Kilocalorías: 0"
        Me.lblKilocaloriasMenu4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlatillosMenu4
        '
        Me.lblPlatillosMenu4.AutoSize = True
        Me.lblPlatillosMenu4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPlatillosMenu4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPlatillosMenu4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblPlatillosMenu4.Location = New System.Drawing.Point(1, 15)
        Me.lblPlatillosMenu4.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPlatillosMenu4.Name = "lblPlatillosMenu4"
        Me.tlpMenu4.SetRowSpan(Me.lblPlatillosMenu4, 3)
        Me.lblPlatillosMenu4.Size = New System.Drawing.Size(112, 86)
        Me.lblPlatillosMenu4.TabIndex = 2
        Me.lblPlatillosMenu4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblD4
        '
        Me.lblD4.AutoSize = True
        Me.lblD4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD4.Location = New System.Drawing.Point(114, 15)
        Me.lblD4.Margin = New System.Windows.Forms.Padding(0)
        Me.lblD4.Name = "lblD4"
        Me.lblD4.Size = New System.Drawing.Size(19, 28)
        Me.lblD4.TabIndex = 3
        Me.lblD4.Text = "D"
        Me.lblD4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblC4
        '
        Me.lblC4.AutoSize = True
        Me.lblC4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblC4.Location = New System.Drawing.Point(114, 44)
        Me.lblC4.Margin = New System.Windows.Forms.Padding(0)
        Me.lblC4.Name = "lblC4"
        Me.lblC4.Size = New System.Drawing.Size(19, 28)
        Me.lblC4.TabIndex = 4
        Me.lblC4.Text = "C"
        Me.lblC4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblM4
        '
        Me.lblM4.AutoSize = True
        Me.lblM4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblM4.Location = New System.Drawing.Point(114, 73)
        Me.lblM4.Margin = New System.Windows.Forms.Padding(0)
        Me.lblM4.Name = "lblM4"
        Me.lblM4.Size = New System.Drawing.Size(19, 28)
        Me.lblM4.TabIndex = 5
        Me.lblM4.Text = "M"
        Me.lblM4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMID4
        '
        Me.lblMID4.AutoSize = True
        Me.lblMID4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMID4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMID4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMID4.Location = New System.Drawing.Point(134, 15)
        Me.lblMID4.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMID4.Name = "lblMID4"
        Me.lblMID4.Size = New System.Drawing.Size(29, 28)
        Me.lblMID4.TabIndex = 6
        Me.lblMID4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIC4
        '
        Me.lblMIC4.AutoSize = True
        Me.lblMIC4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIC4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIC4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIC4.Location = New System.Drawing.Point(134, 44)
        Me.lblMIC4.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIC4.Name = "lblMIC4"
        Me.lblMIC4.Size = New System.Drawing.Size(29, 28)
        Me.lblMIC4.TabIndex = 7
        Me.lblMIC4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIM4
        '
        Me.lblMIM4.AutoSize = True
        Me.lblMIM4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIM4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIM4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIM4.Location = New System.Drawing.Point(134, 73)
        Me.lblMIM4.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIM4.Name = "lblMIM4"
        Me.lblMIM4.Size = New System.Drawing.Size(29, 28)
        Me.lblMIM4.TabIndex = 8
        Me.lblMIM4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpMenu5
        '
        Me.tlpMenu5.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpMenu5.ColumnCount = 3
        Me.tlpMenu5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tlpMenu5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.tlpMenu5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tlpMenu5.Controls.Add(Me.lblNumeroMenu5, 0, 0)
        Me.tlpMenu5.Controls.Add(Me.lblKilocaloriasMenu5, 0, 4)
        Me.tlpMenu5.Controls.Add(Me.lblPlatillosMenu5, 0, 1)
        Me.tlpMenu5.Controls.Add(Me.lblD5, 1, 1)
        Me.tlpMenu5.Controls.Add(Me.lblC5, 1, 2)
        Me.tlpMenu5.Controls.Add(Me.lblM5, 1, 3)
        Me.tlpMenu5.Controls.Add(Me.lblMID5, 2, 1)
        Me.tlpMenu5.Controls.Add(Me.lblMIC5, 2, 2)
        Me.tlpMenu5.Controls.Add(Me.lblMIM5, 2, 3)
        Me.tlpMenu5.Location = New System.Drawing.Point(656, 0)
        Me.tlpMenu5.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMenu5.Name = "tlpMenu5"
        Me.tlpMenu5.RowCount = 5
        Me.tlpMenu5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMenu5.Size = New System.Drawing.Size(164, 119)
        Me.tlpMenu5.TabIndex = 4
        '
        'lblNumeroMenu5
        '
        Me.lblNumeroMenu5.AutoSize = True
        Me.tlpMenu5.SetColumnSpan(Me.lblNumeroMenu5, 3)
        Me.lblNumeroMenu5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumeroMenu5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroMenu5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNumeroMenu5.Location = New System.Drawing.Point(1, 1)
        Me.lblNumeroMenu5.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNumeroMenu5.Name = "lblNumeroMenu5"
        Me.lblNumeroMenu5.Size = New System.Drawing.Size(162, 13)
        Me.lblNumeroMenu5.TabIndex = 0
        Me.lblNumeroMenu5.Text = "Menú 05"
        Me.lblNumeroMenu5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKilocaloriasMenu5
        '
        Me.lblKilocaloriasMenu5.AutoSize = True
        Me.tlpMenu5.SetColumnSpan(Me.lblKilocaloriasMenu5, 3)
        Me.lblKilocaloriasMenu5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKilocaloriasMenu5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKilocaloriasMenu5.Location = New System.Drawing.Point(1, 102)
        Me.lblKilocaloriasMenu5.Margin = New System.Windows.Forms.Padding(0)
        Me.lblKilocaloriasMenu5.Name = "lblKilocaloriasMenu5"
        Me.lblKilocaloriasMenu5.Size = New System.Drawing.Size(162, 16)
        Me.lblKilocaloriasMenu5.TabIndex = 1
        Me.lblKilocaloriasMenu5.Text = "Kilocalorías: 0"
        Me.lblKilocaloriasMenu5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlatillosMenu5
        '
        Me.lblPlatillosMenu5.AutoSize = True
        Me.lblPlatillosMenu5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPlatillosMenu5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPlatillosMenu5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblPlatillosMenu5.Location = New System.Drawing.Point(1, 15)
        Me.lblPlatillosMenu5.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPlatillosMenu5.Name = "lblPlatillosMenu5"
        Me.tlpMenu5.SetRowSpan(Me.lblPlatillosMenu5, 3)
        Me.lblPlatillosMenu5.Size = New System.Drawing.Size(112, 86)
        Me.lblPlatillosMenu5.TabIndex = 2
        Me.lblPlatillosMenu5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblD5
        '
        Me.lblD5.AutoSize = True
        Me.lblD5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD5.Location = New System.Drawing.Point(114, 15)
        Me.lblD5.Margin = New System.Windows.Forms.Padding(0)
        Me.lblD5.Name = "lblD5"
        Me.lblD5.Size = New System.Drawing.Size(19, 28)
        Me.lblD5.TabIndex = 3
        Me.lblD5.Text = "D"
        Me.lblD5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblC5
        '
        Me.lblC5.AutoSize = True
        Me.lblC5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblC5.Location = New System.Drawing.Point(114, 44)
        Me.lblC5.Margin = New System.Windows.Forms.Padding(0)
        Me.lblC5.Name = "lblC5"
        Me.lblC5.Size = New System.Drawing.Size(19, 28)
        Me.lblC5.TabIndex = 4
        Me.lblC5.Text = "C"
        Me.lblC5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblM5
        '
        Me.lblM5.AutoSize = True
        Me.lblM5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblM5.Location = New System.Drawing.Point(114, 73)
        Me.lblM5.Margin = New System.Windows.Forms.Padding(0)
        Me.lblM5.Name = "lblM5"
        Me.lblM5.Size = New System.Drawing.Size(19, 28)
        Me.lblM5.TabIndex = 5
        Me.lblM5.Text = "M"
        Me.lblM5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMID5
        '
        Me.lblMID5.AutoSize = True
        Me.lblMID5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMID5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMID5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMID5.Location = New System.Drawing.Point(134, 15)
        Me.lblMID5.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMID5.Name = "lblMID5"
        Me.lblMID5.Size = New System.Drawing.Size(29, 28)
        Me.lblMID5.TabIndex = 6
        Me.lblMID5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIC5
        '
        Me.lblMIC5.AutoSize = True
        Me.lblMIC5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIC5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIC5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIC5.Location = New System.Drawing.Point(134, 44)
        Me.lblMIC5.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIC5.Name = "lblMIC5"
        Me.lblMIC5.Size = New System.Drawing.Size(29, 28)
        Me.lblMIC5.TabIndex = 7
        Me.lblMIC5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIM5
        '
        Me.lblMIM5.AutoSize = True
        Me.lblMIM5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIM5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIM5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIM5.Location = New System.Drawing.Point(134, 73)
        Me.lblMIM5.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIM5.Name = "lblMIM5"
        Me.lblMIM5.Size = New System.Drawing.Size(29, 28)
        Me.lblMIM5.TabIndex = 8
        Me.lblMIM5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpMenu6
        '
        Me.tlpMenu6.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpMenu6.ColumnCount = 3
        Me.tlpMenu6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tlpMenu6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.tlpMenu6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tlpMenu6.Controls.Add(Me.lblNumeroMenu6, 0, 0)
        Me.tlpMenu6.Controls.Add(Me.lblKilocaloriasMenu6, 0, 4)
        Me.tlpMenu6.Controls.Add(Me.lblPlatillosMenu6, 0, 1)
        Me.tlpMenu6.Controls.Add(Me.lblD6, 1, 1)
        Me.tlpMenu6.Controls.Add(Me.lblC6, 1, 2)
        Me.tlpMenu6.Controls.Add(Me.lblM6, 1, 3)
        Me.tlpMenu6.Controls.Add(Me.lblMID6, 2, 1)
        Me.tlpMenu6.Controls.Add(Me.lblMIC6, 2, 2)
        Me.tlpMenu6.Controls.Add(Me.lblMIM6, 2, 3)
        Me.tlpMenu6.Location = New System.Drawing.Point(0, 119)
        Me.tlpMenu6.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMenu6.Name = "tlpMenu6"
        Me.tlpMenu6.RowCount = 5
        Me.tlpMenu6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMenu6.Size = New System.Drawing.Size(164, 119)
        Me.tlpMenu6.TabIndex = 5
        '
        'lblNumeroMenu6
        '
        Me.lblNumeroMenu6.AutoSize = True
        Me.tlpMenu6.SetColumnSpan(Me.lblNumeroMenu6, 3)
        Me.lblNumeroMenu6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumeroMenu6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroMenu6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNumeroMenu6.Location = New System.Drawing.Point(1, 1)
        Me.lblNumeroMenu6.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNumeroMenu6.Name = "lblNumeroMenu6"
        Me.lblNumeroMenu6.Size = New System.Drawing.Size(162, 13)
        Me.lblNumeroMenu6.TabIndex = 0
        Me.lblNumeroMenu6.Text = "Menú 06"
        Me.lblNumeroMenu6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKilocaloriasMenu6
        '
        Me.lblKilocaloriasMenu6.AutoSize = True
        Me.tlpMenu6.SetColumnSpan(Me.lblKilocaloriasMenu6, 3)
        Me.lblKilocaloriasMenu6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKilocaloriasMenu6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKilocaloriasMenu6.Location = New System.Drawing.Point(1, 102)
        Me.lblKilocaloriasMenu6.Margin = New System.Windows.Forms.Padding(0)
        Me.lblKilocaloriasMenu6.Name = "lblKilocaloriasMenu6"
        Me.lblKilocaloriasMenu6.Size = New System.Drawing.Size(162, 16)
        Me.lblKilocaloriasMenu6.TabIndex = 1
        Me.lblKilocaloriasMenu6.Text = "Kilocalorías: 0"
        Me.lblKilocaloriasMenu6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlatillosMenu6
        '
        Me.lblPlatillosMenu6.AutoSize = True
        Me.lblPlatillosMenu6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPlatillosMenu6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPlatillosMenu6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblPlatillosMenu6.Location = New System.Drawing.Point(1, 15)
        Me.lblPlatillosMenu6.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPlatillosMenu6.Name = "lblPlatillosMenu6"
        Me.tlpMenu6.SetRowSpan(Me.lblPlatillosMenu6, 3)
        Me.lblPlatillosMenu6.Size = New System.Drawing.Size(112, 86)
        Me.lblPlatillosMenu6.TabIndex = 2
        Me.lblPlatillosMenu6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblD6
        '
        Me.lblD6.AutoSize = True
        Me.lblD6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD6.Location = New System.Drawing.Point(114, 15)
        Me.lblD6.Margin = New System.Windows.Forms.Padding(0)
        Me.lblD6.Name = "lblD6"
        Me.lblD6.Size = New System.Drawing.Size(19, 28)
        Me.lblD6.TabIndex = 3
        Me.lblD6.Text = "D"
        Me.lblD6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblC6
        '
        Me.lblC6.AutoSize = True
        Me.lblC6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblC6.Location = New System.Drawing.Point(114, 44)
        Me.lblC6.Margin = New System.Windows.Forms.Padding(0)
        Me.lblC6.Name = "lblC6"
        Me.lblC6.Size = New System.Drawing.Size(19, 28)
        Me.lblC6.TabIndex = 4
        Me.lblC6.Text = "C"
        Me.lblC6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblM6
        '
        Me.lblM6.AutoSize = True
        Me.lblM6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblM6.Location = New System.Drawing.Point(114, 73)
        Me.lblM6.Margin = New System.Windows.Forms.Padding(0)
        Me.lblM6.Name = "lblM6"
        Me.lblM6.Size = New System.Drawing.Size(19, 28)
        Me.lblM6.TabIndex = 5
        Me.lblM6.Text = "M"
        Me.lblM6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMID6
        '
        Me.lblMID6.AutoSize = True
        Me.lblMID6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMID6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMID6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMID6.Location = New System.Drawing.Point(134, 15)
        Me.lblMID6.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMID6.Name = "lblMID6"
        Me.lblMID6.Size = New System.Drawing.Size(29, 28)
        Me.lblMID6.TabIndex = 6
        Me.lblMID6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIC6
        '
        Me.lblMIC6.AutoSize = True
        Me.lblMIC6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIC6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIC6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIC6.Location = New System.Drawing.Point(134, 44)
        Me.lblMIC6.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIC6.Name = "lblMIC6"
        Me.lblMIC6.Size = New System.Drawing.Size(29, 28)
        Me.lblMIC6.TabIndex = 7
        Me.lblMIC6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIM6
        '
        Me.lblMIM6.AutoSize = True
        Me.lblMIM6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIM6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIM6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIM6.Location = New System.Drawing.Point(134, 73)
        Me.lblMIM6.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIM6.Name = "lblMIM6"
        Me.lblMIM6.Size = New System.Drawing.Size(29, 28)
        Me.lblMIM6.TabIndex = 8
        Me.lblMIM6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpMenu7
        '
        Me.tlpMenu7.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpMenu7.ColumnCount = 3
        Me.tlpMenu7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tlpMenu7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.tlpMenu7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tlpMenu7.Controls.Add(Me.lblNumeroMenu7, 0, 0)
        Me.tlpMenu7.Controls.Add(Me.lblKilocaloriasMenu7, 0, 4)
        Me.tlpMenu7.Controls.Add(Me.lblPlatillosMenu7, 0, 1)
        Me.tlpMenu7.Controls.Add(Me.lblD7, 1, 1)
        Me.tlpMenu7.Controls.Add(Me.lblC7, 1, 2)
        Me.tlpMenu7.Controls.Add(Me.lblM7, 1, 3)
        Me.tlpMenu7.Controls.Add(Me.lblMID7, 2, 1)
        Me.tlpMenu7.Controls.Add(Me.lblMIC7, 2, 2)
        Me.tlpMenu7.Controls.Add(Me.lblMIM7, 2, 3)
        Me.tlpMenu7.Location = New System.Drawing.Point(164, 119)
        Me.tlpMenu7.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMenu7.Name = "tlpMenu7"
        Me.tlpMenu7.RowCount = 5
        Me.tlpMenu7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMenu7.Size = New System.Drawing.Size(164, 119)
        Me.tlpMenu7.TabIndex = 6
        '
        'lblNumeroMenu7
        '
        Me.lblNumeroMenu7.AutoSize = True
        Me.tlpMenu7.SetColumnSpan(Me.lblNumeroMenu7, 3)
        Me.lblNumeroMenu7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumeroMenu7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroMenu7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNumeroMenu7.Location = New System.Drawing.Point(1, 1)
        Me.lblNumeroMenu7.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNumeroMenu7.Name = "lblNumeroMenu7"
        Me.lblNumeroMenu7.Size = New System.Drawing.Size(162, 13)
        Me.lblNumeroMenu7.TabIndex = 0
        Me.lblNumeroMenu7.Text = "Menú 07"
        Me.lblNumeroMenu7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKilocaloriasMenu7
        '
        Me.lblKilocaloriasMenu7.AutoSize = True
        Me.tlpMenu7.SetColumnSpan(Me.lblKilocaloriasMenu7, 3)
        Me.lblKilocaloriasMenu7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKilocaloriasMenu7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKilocaloriasMenu7.Location = New System.Drawing.Point(1, 102)
        Me.lblKilocaloriasMenu7.Margin = New System.Windows.Forms.Padding(0)
        Me.lblKilocaloriasMenu7.Name = "lblKilocaloriasMenu7"
        Me.lblKilocaloriasMenu7.Size = New System.Drawing.Size(162, 16)
        Me.lblKilocaloriasMenu7.TabIndex = 1
        Me.lblKilocaloriasMenu7.Text = "Kilocalorías: 0"
        Me.lblKilocaloriasMenu7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlatillosMenu7
        '
        Me.lblPlatillosMenu7.AutoSize = True
        Me.lblPlatillosMenu7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPlatillosMenu7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPlatillosMenu7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblPlatillosMenu7.Location = New System.Drawing.Point(1, 15)
        Me.lblPlatillosMenu7.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPlatillosMenu7.Name = "lblPlatillosMenu7"
        Me.tlpMenu7.SetRowSpan(Me.lblPlatillosMenu7, 3)
        Me.lblPlatillosMenu7.Size = New System.Drawing.Size(112, 86)
        Me.lblPlatillosMenu7.TabIndex = 2
        Me.lblPlatillosMenu7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblD7
        '
        Me.lblD7.AutoSize = True
        Me.lblD7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD7.Location = New System.Drawing.Point(114, 15)
        Me.lblD7.Margin = New System.Windows.Forms.Padding(0)
        Me.lblD7.Name = "lblD7"
        Me.lblD7.Size = New System.Drawing.Size(19, 28)
        Me.lblD7.TabIndex = 3
        Me.lblD7.Text = "D"
        Me.lblD7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblC7
        '
        Me.lblC7.AutoSize = True
        Me.lblC7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblC7.Location = New System.Drawing.Point(114, 44)
        Me.lblC7.Margin = New System.Windows.Forms.Padding(0)
        Me.lblC7.Name = "lblC7"
        Me.lblC7.Size = New System.Drawing.Size(19, 28)
        Me.lblC7.TabIndex = 4
        Me.lblC7.Text = "C"
        Me.lblC7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblM7
        '
        Me.lblM7.AutoSize = True
        Me.lblM7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblM7.Location = New System.Drawing.Point(114, 73)
        Me.lblM7.Margin = New System.Windows.Forms.Padding(0)
        Me.lblM7.Name = "lblM7"
        Me.lblM7.Size = New System.Drawing.Size(19, 28)
        Me.lblM7.TabIndex = 5
        Me.lblM7.Text = "M"
        Me.lblM7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMID7
        '
        Me.lblMID7.AutoSize = True
        Me.lblMID7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMID7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMID7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMID7.Location = New System.Drawing.Point(134, 15)
        Me.lblMID7.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMID7.Name = "lblMID7"
        Me.lblMID7.Size = New System.Drawing.Size(29, 28)
        Me.lblMID7.TabIndex = 6
        Me.lblMID7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIC7
        '
        Me.lblMIC7.AutoSize = True
        Me.lblMIC7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIC7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIC7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIC7.Location = New System.Drawing.Point(134, 44)
        Me.lblMIC7.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIC7.Name = "lblMIC7"
        Me.lblMIC7.Size = New System.Drawing.Size(29, 28)
        Me.lblMIC7.TabIndex = 7
        Me.lblMIC7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIM7
        '
        Me.lblMIM7.AutoSize = True
        Me.lblMIM7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIM7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIM7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIM7.Location = New System.Drawing.Point(134, 73)
        Me.lblMIM7.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIM7.Name = "lblMIM7"
        Me.lblMIM7.Size = New System.Drawing.Size(29, 28)
        Me.lblMIM7.TabIndex = 8
        Me.lblMIM7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpMenu8
        '
        Me.tlpMenu8.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpMenu8.ColumnCount = 3
        Me.tlpMenu8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tlpMenu8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.tlpMenu8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tlpMenu8.Controls.Add(Me.lblNumeroMenu8, 0, 0)
        Me.tlpMenu8.Controls.Add(Me.lblKilocaloriasMenu8, 0, 4)
        Me.tlpMenu8.Controls.Add(Me.lblPlatillosMenu8, 0, 1)
        Me.tlpMenu8.Controls.Add(Me.lblD8, 1, 1)
        Me.tlpMenu8.Controls.Add(Me.lblC8, 1, 2)
        Me.tlpMenu8.Controls.Add(Me.lblM8, 1, 3)
        Me.tlpMenu8.Controls.Add(Me.lblMID8, 2, 1)
        Me.tlpMenu8.Controls.Add(Me.lblMIC8, 2, 2)

    End Sub
End Class
