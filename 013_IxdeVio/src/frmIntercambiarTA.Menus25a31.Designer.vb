Partial Class frmIntercambiarTA
    Inherits IxdeVio.AbstractForm

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        Me.tlpMenu31.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMenu31.Size = New System.Drawing.Size(164, 119)
        Me.tlpMenu31.TabIndex = 30
        '
        'lblNumeroMenu31
        '
        Me.lblNumeroMenu31.AutoSize = True
        Me.tlpMenu31.SetColumnSpan(Me.lblNumeroMenu31, 3)
        Me.lblNumeroMenu31.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumeroMenu31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroMenu31.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNumeroMenu31.Location = New System.Drawing.Point(1, 1)
        Me.lblNumeroMenu31.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNumeroMenu31.Name = "lblNumeroMenu31"
        Me.lblNumeroMenu31.Size = New System.Drawing.Size(162, 13)
        Me.lblNumeroMenu31.TabIndex = 0
        Me.lblNumeroMenu31.Text = "Menú 31"
        Me.lblNumeroMenu31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKilocaloriasMenu31
        '
        Me.lblKilocaloriasMenu31.AutoSize = True
        Me.tlpMenu31.SetColumnSpan(Me.lblKilocaloriasMenu31, 3)
        Me.lblKilocaloriasMenu31.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKilocaloriasMenu31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKilocaloriasMenu31.Location = New System.Drawing.Point(1, 102)
        Me.lblKilocaloriasMenu31.Margin = New System.Windows.Forms.Padding(0)
        Me.lblKilocaloriasMenu31.Name = "lblKilocaloriasMenu31"
        Me.lblKilocaloriasMenu31.Size = New System.Drawing.Size(162, 16)
        Me.lblKilocaloriasMenu31.TabIndex = 1
        Me.lblKilocaloriasMenu31.Text = "Kilocalorías: 0"
        Me.lblKilocaloriasMenu31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlatillosMenu31
        '
        Me.lblPlatillosMenu31.AutoSize = True
        Me.lblPlatillosMenu31.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPlatillosMenu31.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPlatillosMenu31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblPlatillosMenu31.Location = New System.Drawing.Point(1, 15)
        Me.lblPlatillosMenu31.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPlatillosMenu31.Name = "lblPlatillosMenu31"
        Me.tlpMenu31.SetRowSpan(Me.lblPlatillosMenu31, 3)
        Me.lblPlatillosMenu31.Size = New System.Drawing.Size(112, 86)
        Me.lblPlatillosMenu31.TabIndex = 2
        Me.lblPlatillosMenu31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblD31
        '
        Me.lblD31.AutoSize = True
        Me.lblD31.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD31.Location = New System.Drawing.Point(114, 15)
        Me.lblD31.Margin = New System.Windows.Forms.Padding(0)
        Me.lblD31.Name = "lblD31"
        Me.lblD31.Size = New System.Drawing.Size(19, 28)
        Me.lblD31.TabIndex = 3
        Me.lblD31.Text = "D"
        Me.lblD31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblC31
        '
        Me.lblC31.AutoSize = True
        Me.lblC31.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblC31.Location = New System.Drawing.Point(114, 44)
        Me.lblC31.Margin = New System.Windows.Forms.Padding(0)
        Me.lblC31.Name = "lblC31"
        Me.lblC31.Size = New System.Drawing.Size(19, 28)
        Me.lblC31.TabIndex = 4
        Me.lblC31.Text = "C"
        Me.lblC31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblM31
        '
        Me.lblM31.AutoSize = True
        Me.lblM31.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblM31.Location = New System.Drawing.Point(114, 73)
        Me.lblM31.Margin = New System.Windows.Forms.Padding(0)
        Me.lblM31.Name = "lblM31"
        Me.lblM31.Size = New System.Drawing.Size(19, 28)
        Me.lblM31.TabIndex = 5
        Me.lblM31.Text = "M"
        Me.lblM31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMID31
        '
        Me.lblMID31.AutoSize = True
        Me.lblMID31.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMID31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMID31.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMID31.Location = New System.Drawing.Point(134, 15)
        Me.lblMID31.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMID31.Name = "lblMID31"
        Me.lblMID31.Size = New System.Drawing.Size(29, 28)
        Me.lblMID31.TabIndex = 6
        Me.lblMID31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIC31
        '
        Me.lblMIC31.AutoSize = True
        Me.lblMIC31.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIC31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIC31.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIC31.Location = New System.Drawing.Point(134, 44)
        Me.lblMIC31.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIC31.Name = "lblMIC31"
        Me.lblMIC31.Size = New System.Drawing.Size(29, 28)
        Me.lblMIC31.TabIndex = 7
        Me.lblMIC31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIM31
        '
        Me.lblMIM31.AutoSize = True
        Me.lblMIM31.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIM31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIM31.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIM31.Location = New System.Drawing.Point(134, 73)
        Me.lblMIM31.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIM31.Name = "lblMIM31"
        Me.lblMIM31.Size = New System.Drawing.Size(29, 28)
        Me.lblMIM31.TabIndex = 8
        Me.lblMIM31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpMenu30
        '
        Me.tlpMenu30.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpMenu30.ColumnCount = 3
        Me.tlpMenu30.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tlpMenu30.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.tlpMenu30.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tlpMenu30.Controls.Add(Me.lblNumeroMenu30, 0, 0)
        Me.tlpMenu30.Controls.Add(Me.lblKilocaloriasMenu30, 0, 4)
        Me.tlpMenu30.Controls.Add(Me.lblPlatillosMenu30, 0, 1)
        Me.tlpMenu30.Controls.Add(Me.lblD30, 1, 1)
        Me.tlpMenu30.Controls.Add(Me.lblC30, 1, 2)
        Me.tlpMenu30.Controls.Add(Me.lblM30, 1, 3)
        Me.tlpMenu30.Controls.Add(Me.lblMID30, 2, 1)
        Me.tlpMenu30.Controls.Add(Me.lblMIC30, 2, 2)
        Me.tlpMenu30.Controls.Add(Me.lblMIM30, 2, 3)
        Me.tlpMenu30.Location = New System.Drawing.Point(656, 595)
        Me.tlpMenu30.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMenu30.Name = "tlpMenu30"
        Me.tlpMenu30.RowCount = 5
        Me.tlpMenu30.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu30.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu30.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu30.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu30.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu30.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMenu30.Size = New System.Drawing.Size(164, 119)
        Me.tlpMenu30.TabIndex = 29
        '
        'lblNumeroMenu30
        '
        Me.lblNumeroMenu30.AutoSize = True
        Me.tlpMenu30.SetColumnSpan(Me.lblNumeroMenu30, 3)
        Me.lblNumeroMenu30.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumeroMenu30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroMenu30.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNumeroMenu30.Location = New System.Drawing.Point(1, 1)
        Me.lblNumeroMenu30.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNumeroMenu30.Name = "lblNumeroMenu30"
        Me.lblNumeroMenu30.Size = New System.Drawing.Size(162, 13)
        Me.lblNumeroMenu30.TabIndex = 0
        Me.lblNumeroMenu30.Text = "Menú 30"
        Me.lblNumeroMenu30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKilocaloriasMenu30
        '
        Me.lblKilocaloriasMenu30.AutoSize = True
        Me.tlpMenu30.SetColumnSpan(Me.lblKilocaloriasMenu30, 3)
        Me.lblKilocaloriasMenu30.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKilocaloriasMenu30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKilocaloriasMenu30.Location = New System.Drawing.Point(1, 102)
        Me.lblKilocaloriasMenu30.Margin = New System.Windows.Forms.Padding(0)
        Me.lblKilocaloriasMenu30.Name = "lblKilocaloriasMenu30"
        Me.lblKilocaloriasMenu30.Size = New System.Drawing.Size(162, 16)
        Me.lblKilocaloriasMenu30.TabIndex = 1
        Me.lblKilocaloriasMenu30.Text = "Kilocalorías: 0"
        Me.lblKilocaloriasMenu30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlatillosMenu30
        '
        Me.lblPlatillosMenu30.AutoSize = True
        Me.lblPlatillosMenu30.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPlatillosMenu30.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPlatillosMenu30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblPlatillosMenu30.Location = New System.Drawing.Point(1, 15)
        Me.lblPlatillosMenu30.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPlatillosMenu30.Name = "lblPlatillosMenu30"
        Me.tlpMenu30.SetRowSpan(Me.lblPlatillosMenu30, 3)
        Me.lblPlatillosMenu30.Size = New System.Drawing.Size(112, 86)
        Me.lblPlatillosMenu30.TabIndex = 2
        Me.lblPlatillosMenu30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblD30
        '
        Me.lblD30.AutoSize = True
        Me.lblD30.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD30.Location = New System.Drawing.Point(114, 15)
        Me.lblD30.Margin = New System.Windows.Forms.Padding(0)
        Me.lblD30.Name = "lblD30"
        Me.lblD30.Size = New System.Drawing.Size(19, 28)
        Me.lblD30.TabIndex = 3
        Me.lblD30.Text = "D"
        Me.lblD30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblC30
        '
        Me.lblC30.AutoSize = True
        Me.lblC30.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblC30.Location = New System.Drawing.Point(114, 44)
        Me.lblC30.Margin = New System.Windows.Forms.Padding(0)
        Me.lblC30.Name = "lblC30"
        Me.lblC30.Size = New System.Drawing.Size(19, 28)
        Me.lblC30.TabIndex = 4
        Me.lblC30.Text = "C"
        Me.lblC30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblM30
        '
        Me.lblM30.AutoSize = True
        Me.lblM30.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblM30.Location = New System.Drawing.Point(114, 73)
        Me.lblM30.Margin = New System.Windows.Forms.Padding(0)
        Me.lblM30.Name = "lblM30"
        Me.lblM30.Size = New System.Drawing.Size(19, 28)
        Me.lblM30.TabIndex = 5
        Me.lblM30.Text = "M"
        Me.lblM30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMID30
        '
        Me.lblMID30.AutoSize = True
        Me.lblMID30.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMID30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMID30.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMID30.Location = New System.Drawing.Point(134, 15)
        Me.lblMID30.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMID30.Name = "lblMID30"
        Me.lblMID30.Size = New System.Drawing.Size(29, 28)
        Me.lblMID30.TabIndex = 6
        Me.lblMID30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIC30
        '
        Me.lblMIC30.AutoSize = True
        Me.lblMIC30.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIC30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIC30.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIC30.Location = New System.Drawing.Point(134, 44)
        Me.lblMIC30.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIC30.Name = "lblMIC30"
        Me.lblMIC30.Size = New System.Drawing.Size(29, 28)
        Me.lblMIC30.TabIndex = 7
        Me.lblMIC30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIM30
        '
        Me.lblMIM30.AutoSize = True
        Me.lblMIM30.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIM30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIM30.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIM30.Location = New System.Drawing.Point(134, 73)
        Me.lblMIM30.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIM30.Name = "lblMIM30"
        Me.lblMIM30.Size = New System.Drawing.Size(29, 28)
        Me.lblMIM30.TabIndex = 8
        Me.lblMIM30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpMenu29
        '
        Me.tlpMenu29.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpMenu29.ColumnCount = 3
        Me.tlpMenu29.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tlpMenu29.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.tlpMenu29.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tlpMenu29.Controls.Add(Me.lblNumeroMenu29, 0, 0)
        Me.tlpMenu29.Controls.Add(Me.lblKilocaloriasMenu29, 0, 4)
        Me.tlpMenu29.Controls.Add(Me.lblPlatillosMenu29, 0, 1)
        Me.tlpMenu29.Controls.Add(Me.lblD29, 1, 1)
        Me.tlpMenu29.Controls.Add(Me.lblC29, 1, 2)
        Me.tlpMenu29.Controls.Add(Me.lblM29, 1, 3)
        Me.tlpMenu29.Controls.Add(Me.lblMID29, 2, 1)
        Me.tlpMenu29.Controls.Add(Me.lblMIC29, 2, 2)
        Me.tlpMenu29.Controls.Add(Me.lblMIM29, 2, 3)
        Me.tlpMenu29.Location = New System.Drawing.Point(492, 595)
        Me.tlpMenu29.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMenu29.Name = "tlpMenu29"
        Me.tlpMenu29.RowCount = 5
        Me.tlpMenu29.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu29.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu29.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu29.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu29.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu29.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMenu29.Size = New System.Drawing.Size(164, 119)
        Me.tlpMenu29.TabIndex = 28
        '
        'lblNumeroMenu29
        '
        Me.lblNumeroMenu29.AutoSize = True
        Me.tlpMenu29.SetColumnSpan(Me.lblNumeroMenu29, 3)
        Me.lblNumeroMenu29.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumeroMenu29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroMenu29.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNumeroMenu29.Location = New System.Drawing.Point(1, 1)
        Me.lblNumeroMenu29.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNumeroMenu29.Name = "lblNumeroMenu29"
        Me.lblNumeroMenu29.Size = New System.Drawing.Size(162, 13)
        Me.lblNumeroMenu29.TabIndex = 0
        Me.lblNumeroMenu29.Text = "Menú 29"
        Me.lblNumeroMenu29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKilocaloriasMenu29
        '
        Me.lblKilocaloriasMenu29.AutoSize = True
        Me.tlpMenu29.SetColumnSpan(Me.lblKilocaloriasMenu29, 3)
        Me.lblKilocaloriasMenu29.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKilocaloriasMenu29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKilocaloriasMenu29.Location = New System.Drawing.Point(1, 102)
        Me.lblKilocaloriasMenu29.Margin = New System.Windows.Forms.Padding(0)
        Me.lblKilocaloriasMenu29.Name = "lblKilocaloriasMenu29"
        Me.lblKilocaloriasMenu29.Size = New System.Drawing.Size(162, 16)
        Me.lblKilocaloriasMenu29.TabIndex = 1
        Me.lblKilocaloriasMenu29.Text = "Kilocalorías: 0"
        Me.lblKilocaloriasMenu29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlatillosMenu29
        '
        Me.lblPlatillosMenu29.AutoSize = True
        Me.lblPlatillosMenu29.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPlatillosMenu29.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPlatillosMenu29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblPlatillosMenu29.Location = New System.Drawing.Point(1, 15)
        Me.lblPlatillosMenu29.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPlatillosMenu29.Name = "lblPlatillosMenu29"
        Me.tlpMenu29.SetRowSpan(Me.lblPlatillosMenu29, 3)
        Me.lblPlatillosMenu29.Size = New System.Drawing.Size(112, 86)
        Me.lblPlatillosMenu29.TabIndex = 2
        Me.lblPlatillosMenu29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblD29
        '
        Me.lblD29.AutoSize = True
        Me.lblD29.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD29.Location = New System.Drawing.Point(114, 15)
        Me.lblD29.Margin = New System.Windows.Forms.Padding(0)
        Me.lblD29.Name = "lblD29"
        Me.lblD29.Size = New System.Drawing.Size(19, 28)
        Me.lblD29.TabIndex = 3
        Me.lblD29.Text = "D"
        Me.lblD29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblC29
        '
        Me.lblC29.AutoSize = True
        Me.lblC29.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblC29.Location = New System.Drawing.Point(114, 44)
        Me.lblC29.Margin = New System.Windows.Forms.Padding(0)
        Me.lblC29.Name = "lblC29"
        Me.lblC29.Size = New System.Drawing.Size(19, 28)
        Me.lblC29.TabIndex = 4
        Me.lblC29.Text = "C"
        Me.lblC29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblM29
        '
        Me.lblM29.AutoSize = True
        Me.lblM29.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblM29.Location = New System.Drawing.Point(114, 73)
        Me.lblM29.Margin = New System.Windows.Forms.Padding(0)
        Me.lblM29.Name = "lblM29"
        Me.lblM29.Size = New System.Drawing.Size(19, 28)
        Me.lblM29.TabIndex = 5
        Me.lblM29.Text = "M"
        Me.lblM29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMID29
        '
        Me.lblMID29.AutoSize = True
        Me.lblMID29.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMID29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMID29.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMID29.Location = New System.Drawing.Point(134, 15)
        Me.lblMID29.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMID29.Name = "lblMID29"
        Me.lblMID29.Size = New System.Drawing.Size(29, 28)
        Me.lblMID29.TabIndex = 6
        Me.lblMID29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIC29
        '
        Me.lblMIC29.AutoSize = True
        Me.lblMIC29.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIC29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIC29.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIC29.Location = New System.Drawing.Point(134, 44)
        Me.lblMIC29.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIC29.Name = "lblMIC29"
        Me.lblMIC29.Size = New System.Drawing.Size(29, 28)
        Me.lblMIC29.TabIndex = 7
        Me.lblMIC29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIM29
        '
        Me.lblMIM29.AutoSize = True
        Me.lblMIM29.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIM29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIM29.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIM29.Location = New System.Drawing.Point(134, 73)
        Me.lblMIM29.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIM29.Name = "lblMIM29"
        Me.lblMIM29.Size = New System.Drawing.Size(29, 28)
        Me.lblMIM29.TabIndex = 8
        Me.lblMIM29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpMenu28
        '
        Me.tlpMenu28.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpMenu28.ColumnCount = 3
        Me.tlpMenu28.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tlpMenu28.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.tlpMenu28.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tlpMenu28.Controls.Add(Me.lblNumeroMenu28, 0, 0)
        Me.tlpMenu28.Controls.Add(Me.lblKilocaloriasMenu28, 0, 4)
        Me.tlpMenu28.Controls.Add(Me.lblPlatillosMenu28, 0, 1)
        Me.tlpMenu28.Controls.Add(Me.lblD28, 1, 1)
        Me.tlpMenu28.Controls.Add(Me.lblC28, 1, 2)
        Me.tlpMenu28.Controls.Add(Me.lblM28, 1, 3)
        Me.tlpMenu28.Controls.Add(Me.lblMID28, 2, 1)
        Me.tlpMenu28.Controls.Add(Me.lblMIC28, 2, 2)
        Me.tlpMenu28.Controls.Add(Me.lblMIM28, 2, 3)
        Me.tlpMenu28.Location = New System.Drawing.Point(328, 595)
        Me.tlpMenu28.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMenu28.Name = "tlpMenu28"
        Me.tlpMenu28.RowCount = 5
        Me.tlpMenu28.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu28.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu28.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu28.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu28.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu28.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMenu28.Size = New System.Drawing.Size(164, 119)
        Me.tlpMenu28.TabIndex = 27
        '
        'lblNumeroMenu28
        '
        Me.lblNumeroMenu28.AutoSize = True
        Me.tlpMenu28.SetColumnSpan(Me.lblNumeroMenu28, 3)
        Me.lblNumeroMenu28.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumeroMenu28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroMenu28.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNumeroMenu28.Location = New System.Drawing.Point(1, 1)
        Me.lblNumeroMenu28.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNumeroMenu28.Name = "lblNumeroMenu28"
        Me.lblNumeroMenu28.Size = New System.Drawing.Size(162, 13)
        Me.lblNumeroMenu28.TabIndex = 0
        Me.lblNumeroMenu28.Text = "Menú 28"
        Me.lblNumeroMenu28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKilocaloriasMenu28
        '
        Me.lblKilocaloriasMenu28.AutoSize = True
        Me.tlpMenu28.SetColumnSpan(Me.lblKilocaloriasMenu28, 3)
        Me.lblKilocaloriasMenu28.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKilocaloriasMenu28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKilocaloriasMenu28.Location = New System.Drawing.Point(1, 102)
        Me.lblKilocaloriasMenu28.Margin = New System.Windows.Forms.Padding(0)
        Me.lblKilocaloriasMenu28.Name = "lblKilocaloriasMenu28"
        Me.lblKilocaloriasMenu28.Size = New System.Drawing.Size(162, 16)
        Me.lblKilocaloriasMenu28.TabIndex = 1
        Me.lblKilocaloriasMenu28.Text = "Kilocalorías: 0"
        Me.lblKilocaloriasMenu28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlatillosMenu28
        '
        Me.lblPlatillosMenu28.AutoSize = True
        Me.lblPlatillosMenu28.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPlatillosMenu28.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPlatillosMenu28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblPlatillosMenu28.Location = New System.Drawing.Point(1, 15)
        Me.lblPlatillosMenu28.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPlatillosMenu28.Name = "lblPlatillosMenu28"
        Me.tlpMenu28.SetRowSpan(Me.lblPlatillosMenu28, 3)
        Me.lblPlatillosMenu28.Size = New System.Drawing.Size(112, 86)
        Me.lblPlatillosMenu28.TabIndex = 2
        Me.lblPlatillosMenu28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblD28
        '
        Me.lblD28.AutoSize = True
        Me.lblD28.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD28.Location = New System.Drawing.Point(114, 15)
        Me.lblD28.Margin = New System.Windows.Forms.Padding(0)
        Me.lblD28.Name = "lblD28"
        Me.lblD28.Size = New System.Drawing.Size(19, 28)
        Me.lblD28.TabIndex = 3
        Me.lblD28.Text = "D"
        Me.lblD28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblC28
        '
        Me.lblC28.AutoSize = True
        Me.lblC28.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblC28.Location = New System.Drawing.Point(114, 44)
        Me.lblC28.Margin = New System.Windows.Forms.Padding(0)
        Me.lblC28.Name = "lblC28"
        Me.lblC28.Size = New System.Drawing.Size(19, 28)
        Me.lblC28.TabIndex = 4
        Me.lblC28.Text = "C"
        Me.lblC28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblM28
        '
        Me.lblM28.AutoSize = True
        Me.lblM28.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblM28.Location = New System.Drawing.Point(114, 73)
        Me.lblM28.Margin = New System.Windows.Forms.Padding(0)
        Me.lblM28.Name = "lblM28"
        Me.lblM28.Size = New System.Drawing.Size(19, 28)
        Me.lblM28.TabIndex = 5
        Me.lblM28.Text = "M"
        Me.lblM28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMID28
        '
        Me.lblMID28.AutoSize = True
        Me.lblMID28.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMID28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMID28.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMID28.Location = New System.Drawing.Point(134, 15)
        Me.lblMID28.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMID28.Name = "lblMID28"
        Me.lblMID28.Size = New System.Drawing.Size(29, 28)
        Me.lblMID28.TabIndex = 6
        Me.lblMID28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIC28
        '
        Me.lblMIC28.AutoSize = True
        Me.lblMIC28.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIC28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIC28.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIC28.Location = New System.Drawing.Point(134, 44)
        Me.lblMIC28.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIC28.Name = "lblMIC28"
        Me.lblMIC28.Size = New System.Drawing.Size(29, 28)
        Me.lblMIC28.TabIndex = 7
        Me.lblMIC28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIM28
        '
        Me.lblMIM28.AutoSize = True
        Me.lblMIM28.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIM28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIM28.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIM28.Location = New System.Drawing.Point(134, 73)
        Me.lblMIM28.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIM28.Name = "lblMIM28"
        Me.lblMIM28.Size = New System.Drawing.Size(29, 28)
        Me.lblMIM28.TabIndex = 8
        Me.lblMIM28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpMenu27
        '
        Me.tlpMenu27.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpMenu27.ColumnCount = 3
        Me.tlpMenu27.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tlpMenu27.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.tlpMenu27.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tlpMenu27.Controls.Add(Me.lblNumeroMenu27, 0, 0)
        Me.tlpMenu27.Controls.Add(Me.lblKilocaloriasMenu27, 0, 4)
        Me.tlpMenu27.Controls.Add(Me.lblPlatillosMenu27, 0, 1)
        Me.tlpMenu27.Controls.Add(Me.lblD27, 1, 1)
        Me.tlpMenu27.Controls.Add(Me.lblC27, 1, 2)
        Me.tlpMenu27.Controls.Add(Me.lblM27, 1, 3)
        Me.tlpMenu27.Controls.Add(Me.lblMID27, 2, 1)
        Me.tlpMenu27.Controls.Add(Me.lblMIC27, 2, 2)
        Me.tlpMenu27.Controls.Add(Me.lblMIM27, 2, 3)
        Me.tlpMenu27.Location = New System.Drawing.Point(164, 595)
        Me.tlpMenu27.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMenu27.Name = "tlpMenu27"
        Me.tlpMenu27.RowCount = 5
        Me.tlpMenu27.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu27.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu27.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu27.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu27.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu27.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMenu27.Size = New System.Drawing.Size(164, 119)
        Me.tlpMenu27.TabIndex = 26
        '
        'lblNumeroMenu27
        '
        Me.lblNumeroMenu27.AutoSize = True
        Me.tlpMenu27.SetColumnSpan(Me.lblNumeroMenu27, 3)
        Me.lblNumeroMenu27.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumeroMenu27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroMenu27.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNumeroMenu27.Location = New System.Drawing.Point(1, 1)
        Me.lblNumeroMenu27.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNumeroMenu27.Name = "lblNumeroMenu27"
        Me.lblNumeroMenu27.Size = New System.Drawing.Size(162, 13)
        Me.lblNumeroMenu27.TabIndex = 0
        Me.lblNumeroMenu27.Text = "Menú 27"
        Me.lblNumeroMenu27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKilocaloriasMenu27
        '
        Me.lblKilocaloriasMenu27.AutoSize = True
        Me.tlpMenu27.SetColumnSpan(Me.lblKilocaloriasMenu27, 3)
        Me.lblKilocaloriasMenu27.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKilocaloriasMenu27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKilocaloriasMenu27.Location = New System.Drawing.Point(1, 102)
        Me.lblKilocaloriasMenu27.Margin = New System.Windows.Forms.Padding(0)
        Me.lblKilocaloriasMenu27.Name = "lblKilocaloriasMenu27"
        Me.lblKilocaloriasMenu27.Size = New System.Drawing.Size(162, 16)
        Me.lblKilocaloriasMenu27.TabIndex = 1
        Me.lblKilocaloriasMenu27.Text = "Kilocalorías: 0"
        Me.lblKilocaloriasMenu27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlatillosMenu27
        '
        Me.lblPlatillosMenu27.AutoSize = True
        Me.lblPlatillosMenu27.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPlatillosMenu27.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPlatillosMenu27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblPlatillosMenu27.Location = New System.Drawing.Point(1, 15)
        Me.lblPlatillosMenu27.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPlatillosMenu27.Name = "lblPlatillosMenu27"
        Me.tlpMenu27.SetRowSpan(Me.lblPlatillosMenu27, 3)
        Me.lblPlatillosMenu27.Size = New System.Drawing.Size(112, 86)
        Me.lblPlatillosMenu27.TabIndex = 2
        Me.lblPlatillosMenu27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblD27
        '
        Me.lblD27.AutoSize = True
        Me.lblD27.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD27.Location = New System.Drawing.Point(114, 15)
        Me.lblD27.Margin = New System.Windows.Forms.Padding(0)
        Me.lblD27.Name = "lblD27"
        Me.lblD27.Size = New System.Drawing.Size(19, 28)
        Me.lblD27.TabIndex = 3
        Me.lblD27.Text = "D"
        Me.lblD27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblC27
        '
        Me.lblC27.AutoSize = True
        Me.lblC27.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblC27.Location = New System.Drawing.Point(114, 44)
        Me.lblC27.Margin = New System.Windows.Forms.Padding(0)
        Me.lblC27.Name = "lblC27"
        Me.lblC27.Size = New System.Drawing.Size(19, 28)
        Me.lblC27.TabIndex = 4
        Me.lblC27.Text = "C"
        Me.lblC27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblM27
        '
        Me.lblM27.AutoSize = True
        Me.lblM27.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblM27.Location = New System.Drawing.Point(114, 73)
        Me.lblM27.Margin = New System.Windows.Forms.Padding(0)
        Me.lblM27.Name = "lblM27"
        Me.lblM27.Size = New System.Drawing.Size(19, 28)
        Me.lblM27.TabIndex = 5
        Me.lblM27.Text = "M"
        Me.lblM27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMID27
        '
        Me.lblMID27.AutoSize = True
        Me.lblMID27.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMID27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMID27.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMID27.Location = New System.Drawing.Point(134, 15)
        Me.lblMID27.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMID27.Name = "lblMID27"
        Me.lblMID27.Size = New System.Drawing.Size(29, 28)
        Me.lblMID27.TabIndex = 6
        Me.lblMID27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIC27
        '
        Me.lblMIC27.AutoSize = True
        Me.lblMIC27.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIC27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIC27.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIC27.Location = New System.Drawing.Point(134, 44)
        Me.lblMIC27.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIC27.Name = "lblMIC27"
        Me.lblMIC27.Size = New System.Drawing.Size(29, 28)
        Me.lblMIC27.TabIndex = 7
        Me.lblMIC27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIM27
        '
        Me.lblMIM27.AutoSize = True
        Me.lblMIM27.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIM27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIM27.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIM27.Location = New System.Drawing.Point(134, 73)
        Me.lblMIM27.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIM27.Name = "lblMIM27"
        Me.lblMIM27.Size = New System.Drawing.Size(29, 28)
        Me.lblMIM27.TabIndex = 8
        Me.lblMIM27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpMenu26
        '
        Me.tlpMenu26.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpMenu26.ColumnCount = 3
        Me.tlpMenu26.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tlpMenu26.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.tlpMenu26.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tlpMenu26.Controls.Add(Me.lblNumeroMenu26, 0, 0)
        Me.tlpMenu26.Controls.Add(Me.lblKilocaloriasMenu26, 0, 4)
        Me.tlpMenu26.Controls.Add(Me.lblPlatillosMenu26, 0, 1)
        Me.tlpMenu26.Controls.Add(Me.lblD26, 1, 1)
        Me.tlpMenu26.Controls.Add(Me.lblC26, 1, 2)
        Me.tlpMenu26.Controls.Add(Me.lblM26, 1, 3)
        Me.tlpMenu26.Controls.Add(Me.lblMID26, 2, 1)
        Me.tlpMenu26.Controls.Add(Me.lblMIC26, 2, 2)
        Me.tlpMenu26.Controls.Add(Me.lblMIM26, 2, 3)
        Me.tlpMenu26.Location = New System.Drawing.Point(0, 595)
        Me.tlpMenu26.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMenu26.Name = "tlpMenu26"
        Me.tlpMenu26.RowCount = 5
        Me.tlpMenu26.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu26.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu26.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu26.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu26.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu26.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMenu26.Size = New System.Drawing.Size(164, 119)
        Me.tlpMenu26.TabIndex = 25
        '
        'lblNumeroMenu26
        '
        Me.lblNumeroMenu26.AutoSize = True
        Me.tlpMenu26.SetColumnSpan(Me.lblNumeroMenu26, 3)
        Me.lblNumeroMenu26.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumeroMenu26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroMenu26.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNumeroMenu26.Location = New System.Drawing.Point(1, 1)
        Me.lblNumeroMenu26.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNumeroMenu26.Name = "lblNumeroMenu26"
        Me.lblNumeroMenu26.Size = New System.Drawing.Size(162, 13)
        Me.lblNumeroMenu26.TabIndex = 0
        Me.lblNumeroMenu26.Text = "Menú 26"
        Me.lblNumeroMenu26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKilocaloriasMenu26
        '
        Me.lblKilocaloriasMenu26.AutoSize = True
        Me.tlpMenu26.SetColumnSpan(Me.lblKilocaloriasMenu26, 3)
        Me.lblKilocaloriasMenu26.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKilocaloriasMenu26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKilocaloriasMenu26.Location = New System.Drawing.Point(1, 102)
        Me.lblKilocaloriasMenu26.Margin = New System.Windows.Forms.Padding(0)
        Me.lblKilocaloriasMenu26.Name = "lblKilocaloriasMenu26"
        Me.lblKilocaloriasMenu26.Size = New System.Drawing.Size(162, 16)
        Me.lblKilocaloriasMenu26.TabIndex = 1
        Me.lblKilocaloriasMenu26.Text = "Kilocalorías: 0"
        Me.lblKilocaloriasMenu26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlatillosMenu26
        '
        Me.lblPlatillosMenu26.AutoSize = True
        Me.lblPlatillosMenu26.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPlatillosMenu26.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPlatillosMenu26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblPlatillosMenu26.Location = New System.Drawing.Point(1, 15)
        Me.lblPlatillosMenu26.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPlatillosMenu26.Name = "lblPlatillosMenu26"
        Me.tlpMenu26.SetRowSpan(Me.lblPlatillosMenu26, 3)
        Me.lblPlatillosMenu26.Size = New System.Drawing.Size(112, 86)
        Me.lblPlatillosMenu26.TabIndex = 2
        Me.lblPlatillosMenu26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblD26
        '
        Me.lblD26.AutoSize = True
        Me.lblD26.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD26.Location = New System.Drawing.Point(114, 15)
        Me.lblD26.Margin = New System.Windows.Forms.Padding(0)
        Me.lblD26.Name = "lblD26"
        Me.lblD26.Size = New System.Drawing.Size(19, 28)
        Me.lblD26.TabIndex = 3
        Me.lblD26.Text = "D"
        Me.lblD26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblC26
        '
        Me.lblC26.AutoSize = True
        Me.lblC26.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblC26.Location = New System.Drawing.Point(114, 44)
        Me.lblC26.Margin = New System.Windows.Forms.Padding(0)
        Me.lblC26.Name = "lblC26"
        Me.lblC26.Size = New System.Drawing.Size(19, 28)
        Me.lblC26.TabIndex = 4
        Me.lblC26.Text = "C"
        Me.lblC26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblM26
        '
        Me.lblM26.AutoSize = True
        Me.lblM26.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblM26.Location = New System.Drawing.Point(114, 73)
        Me.lblM26.Margin = New System.Windows.Forms.Padding(0)
        Me.lblM26.Name = "lblM26"
        Me.lblM26.Size = New System.Drawing.Size(19, 28)
        Me.lblM26.TabIndex = 5
        Me.lblM26.Text = "M"
        Me.lblM26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMID26
        '
        Me.lblMID26.AutoSize = True
        Me.lblMID26.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMID26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMID26.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMID26.Location = New System.Drawing.Point(134, 15)
        Me.lblMID26.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMID26.Name = "lblMID26"
        Me.lblMID26.Size = New System.Drawing.Size(29, 28)
        Me.lblMID26.TabIndex = 6
        Me.lblMID26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIC26
        '
        Me.lblMIC26.AutoSize = True
        Me.lblMIC26.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIC26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIC26.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIC26.Location = New System.Drawing.Point(134, 44)
        Me.lblMIC26.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIC26.Name = "lblMIC26"
        Me.lblMIC26.Size = New System.Drawing.Size(29, 28)
        Me.lblMIC26.TabIndex = 7
        Me.lblMIC26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIM26
        '
        Me.lblMIM26.AutoSize = True
        Me.lblMIM26.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIM26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIM26.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIM26.Location = New System.Drawing.Point(134, 73)
        Me.lblMIM26.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIM26.Name = "lblMIM26"
        Me.lblMIM26.Size = New System.Drawing.Size(29, 28)
        Me.lblMIM26.TabIndex = 8
        Me.lblMIM26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpMenu25
        '
        Me.tlpMenu25.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpMenu25.ColumnCount = 3
        Me.tlpMenu25.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tlpMenu25.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.tlpMenu25.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tlpMenu25.Controls.Add(Me.lblNumeroMenu25, 0, 0)
        Me.tlpMenu25.Controls.Add(Me.lblKilocaloriasMenu25, 0, 4)
        Me.tlpMenu25.Controls.Add(Me.lblPlatillosMenu25, 0, 1)
        Me.tlpMenu25.Controls.Add(Me.lblD25, 1, 1)
        Me.tlpMenu25.Controls.Add(Me.lblC25, 1, 2)
        Me.tlpMenu25.Controls.Add(Me.lblM25, 1, 3)
        Me.tlpMenu25.Controls.Add(Me.lblMID25, 2, 1)
        Me.tlpMenu25.Controls.Add(Me.lblMIC25, 2, 2)
        Me.tlpMenu25.Controls.Add(Me.lblMIM25, 2, 3)
        Me.tlpMenu25.Location = New System.Drawing.Point(656, 476)
        Me.tlpMenu25.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMenu25.Name = "tlpMenu25"
        Me.tlpMenu25.RowCount = 5
        Me.tlpMenu25.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu25.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu25.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu25.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu25.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu25.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMenu25.Size = New System.Drawing.Size(164, 119)
        Me.tlpMenu25.TabIndex = 24
        '
        'lblNumeroMenu25
        '
        Me.lblNumeroMenu25.AutoSize = True
        Me.tlpMenu25.SetColumnSpan(Me.lblNumeroMenu25, 3)
        Me.lblNumeroMenu25.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumeroMenu25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroMenu25.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNumeroMenu25.Location = New System.Drawing.Point(1, 1)
        Me.lblNumeroMenu25.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNumeroMenu25.Name = "lblNumeroMenu25"
        Me.lblNumeroMenu25.Size = New System.Drawing.Size(162, 13)
        Me.lblNumeroMenu25.TabIndex = 0
        Me.lblNumeroMenu25.Text = "Menú 25"
        Me.lblNumeroMenu25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKilocaloriasMenu25
        '
        Me.lblKilocaloriasMenu25.AutoSize = True
        Me.tlpMenu25.SetColumnSpan(Me.lblKilocaloriasMenu25, 3)
        Me.lblKilocaloriasMenu25.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKilocaloriasMenu25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKilocaloriasMenu25.Location = New System.Drawing.Point(1, 102)
        Me.lblKilocaloriasMenu25.Margin = New System.Windows.Forms.Padding(0)
        Me.lblKilocaloriasMenu25.Name = "lblKilocaloriasMenu25"
        Me.lblKilocaloriasMenu25.Size = New System.Drawing.Size(162, 16)
        Me.lblKilocaloriasMenu25.TabIndex = 1
        Me.lblKilocaloriasMenu25.Text = "Kilocalorías: 0"
        Me.lblKilocaloriasMenu25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlatillosMenu25
        '
        Me.lblPlatillosMenu25.AutoSize = True
        Me.lblPlatillosMenu25.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPlatillosMenu25.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPlatillosMenu25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblPlatillosMenu25.Location = New System.Drawing.Point(1, 15)
        Me.lblPlatillosMenu25.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPlatillosMenu25.Name = "lblPlatillosMenu25"
        Me.tlpMenu25.SetRowSpan(Me.lblPlatillosMenu25, 3)
        Me.lblPlatillosMenu25.Size = New System.Drawing.Size(112, 86)
        Me.lblPlatillosMenu25.TabIndex = 2
        Me.lblPlatillosMenu25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblD25
        '
        Me.lblD25.AutoSize = True
        Me.lblD25.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD25.Location = New System.Drawing.Point(114, 15)
        Me.lblD25.Margin = New System.Windows.Forms.Padding(0)
        Me.lblD25.Name = "lblD25"
        Me.lblD25.Size = New System.Drawing.Size(19, 28)
        Me.lblD25.TabIndex = 3
        Me.lblD25.Text = "D"
        Me.lblD25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblC25
        '
        Me.lblC25.AutoSize = True
        Me.lblC25.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblC25.Location = New System.Drawing.Point(114, 44)
        Me.lblC25.Margin = New System.Windows.Forms.Padding(0)
        Me.lblC25.Name = "lblC25"
        Me.lblC25.Size = New System.Drawing.Size(19, 28)
        Me.lblC25.TabIndex = 4
        Me.lblC25.Text = "C"
        Me.lblC25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblM25
        '
        Me.lblM25.AutoSize = True
        Me.lblM25.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblM25.Location = New System.Drawing.Point(114, 73)
        Me.lblM25.Margin = New System.Windows.Forms.Padding(0)
        Me.lblM25.Name = "lblM25"
        Me.lblM25.Size = New System.Drawing.Size(19, 28)
        Me.lblM25.TabIndex = 5
        Me.lblM25.Text = "M"
        Me.lblM25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMID25
        '
        Me.lblMID25.AutoSize = True
        Me.lblMID25.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMID25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMID25.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMID25.Location = New System.Drawing.Point(134, 15)
        Me.lblMID25.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMID25.Name = "lblMID25"
        Me.lblMID25.Size = New System.Drawing.Size(29, 28)
        Me.lblMID25.TabIndex = 6
        Me.lblMID25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIC25
        '
        Me.lblMIC25.AutoSize = True
        Me.lblMIC25.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIC25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIC25.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIC25.Location = New System.Drawing.Point(134, 44)
        Me.lblMIC25.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIC25.Name = "lblMIC25"
        Me.lblMIC25.Size = New System.Drawing.Size(29, 28)
        Me.lblMIC25.TabIndex = 7
        Me.lblMIC25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIM25
        '
        Me.lblMIM25.AutoSize = True
        Me.lblMIM25.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIM25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIM25.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIM25.Location = New System.Drawing.Point(134, 73)
        Me.lblMIM25.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIM25.Name = "lblMIM25"
        Me.lblMIM25.Size = New System.Drawing.Size(29, 28)
        Me.lblMIM25.TabIndex = 8
        Me.lblMIM25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpMenu1
        '
        Me.tlpMenu1.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpMenu1.ColumnCount = 3
        Me.tlpMenu1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tlpMenu1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.tlpMenu1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tlpMenu1.Controls.Add(Me.lblNumeroMenu1, 0, 0)
        Me.tlpMenu1.Controls.Add(Me.lblKilocaloriasMenu1, 0, 4)
        Me.tlpMenu1.Controls.Add(Me.lblPlatillosMenu1, 0, 1)
        Me.tlpMenu1.Controls.Add(Me.lblD1, 1, 1)
        Me.tlpMenu1.Controls.Add(Me.lblC1, 1, 2)
        Me.tlpMenu1.Controls.Add(Me.lblM1, 1, 3)
    End Sub

End Class
