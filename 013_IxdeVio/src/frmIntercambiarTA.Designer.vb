Partial Class frmIntercambiarTA
    Inherits IxdeVio.AbstractForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Me.lblNumeroMenu38.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKilocaloriasMenu38
        '
        Me.lblKilocaloriasMenu38.AutoSize = True
        Me.tlpMenu38.SetColumnSpan(Me.lblKilocaloriasMenu38, 3)
        Me.lblKilocaloriasMenu38.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKilocaloriasMenu38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKilocaloriasMenu38.Location = New System.Drawing.Point(1, 102)
        Me.lblKilocaloriasMenu38.Margin = New System.Windows.Forms.Padding(0)
        Me.lblKilocaloriasMenu38.Name = "lblKilocaloriasMenu38"
        Me.lblKilocaloriasMenu38.Size = New System.Drawing.Size(162, 16)
        Me.lblKilocaloriasMenu38.TabIndex = 1
        Me.lblKilocaloriasMenu38.Text = "Kilocalorías: 0"
        Me.lblKilocaloriasMenu38.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlatillosMenu38
        '
        Me.lblPlatillosMenu38.AutoSize = True
        Me.lblPlatillosMenu38.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPlatillosMenu38.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPlatillosMenu38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblPlatillosMenu38.Location = New System.Drawing.Point(1, 15)
        Me.lblPlatillosMenu38.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPlatillosMenu38.Name = "lblPlatillosMenu38"
        Me.tlpMenu38.SetRowSpan(Me.lblPlatillosMenu38, 3)
        Me.lblPlatillosMenu38.Size = New System.Drawing.Size(112, 86)
        Me.lblPlatillosMenu38.TabIndex = 2
        Me.lblPlatillosMenu38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblD38
        '
        Me.lblD38.AutoSize = True
        Me.lblD38.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD38.Location = New System.Drawing.Point(114, 15)
        Me.lblD38.Margin = New System.Windows.Forms.Padding(0)
        Me.lblD38.Name = "lblD38"
        Me.lblD38.Size = New System.Drawing.Size(19, 28)
        Me.lblD38.TabIndex = 3
        Me.lblD38.Text = "D"
        Me.lblD38.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblC38
        '
        Me.lblC38.AutoSize = True
        Me.lblC38.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblC38.Location = New System.Drawing.Point(114, 44)
        Me.lblC38.Margin = New System.Windows.Forms.Padding(0)
        Me.lblC38.Name = "lblC38"
        Me.lblC38.Size = New System.Drawing.Size(19, 28)
        Me.lblC38.TabIndex = 4
        Me.lblC38.Text = "C"
        Me.lblC38.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblM38
        '
        Me.lblM38.AutoSize = True
        Me.lblM38.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblM38.Location = New System.Drawing.Point(114, 73)
        Me.lblM38.Margin = New System.Windows.Forms.Padding(0)
        Me.lblM38.Name = "lblM38"
        Me.lblM38.Size = New System.Drawing.Size(19, 28)
        Me.lblM38.TabIndex = 5
        Me.lblM38.Text = "M"
        Me.lblM38.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMID38
        '
        Me.lblMID38.AutoSize = True
        Me.lblMID38.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMID38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMID38.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMID38.Location = New System.Drawing.Point(134, 15)
        Me.lblMID38.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMID38.Name = "lblMID38"
        Me.lblMID38.Size = New System.Drawing.Size(29, 28)
        Me.lblMID38.TabIndex = 6
        Me.lblMID38.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIC38
        '
        Me.lblMIC38.AutoSize = True
        Me.lblMIC38.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIC38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIC38.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIC38.Location = New System.Drawing.Point(134, 44)
        Me.lblMIC38.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIC38.Name = "lblMIC38"
        Me.lblMIC38.Size = New System.Drawing.Size(29, 28)
        Me.lblMIC38.TabIndex = 7
        Me.lblMIC38.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIM38
        '
        Me.lblMIM38.AutoSize = True
        Me.lblMIM38.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIM38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIM38.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIM38.Location = New System.Drawing.Point(134, 73)
        Me.lblMIM38.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIM38.Name = "lblMIM38"
        Me.lblMIM38.Size = New System.Drawing.Size(29, 28)
        Me.lblMIM38.TabIndex = 8
        Me.lblMIM38.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpMenu37
        '
        Me.tlpMenu37.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpMenu37.ColumnCount = 3
        Me.tlpMenu37.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tlpMenu37.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.tlpMenu37.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tlpMenu37.Controls.Add(Me.lblNumeroMenu37, 0, 0)
        Me.tlpMenu37.Controls.Add(Me.lblKilocaloriasMenu37, 0, 4)
        Me.tlpMenu37.Controls.Add(Me.lblPlatillosMenu37, 0, 1)
        Me.tlpMenu37.Controls.Add(Me.lblD37, 1, 1)
        Me.tlpMenu37.Controls.Add(Me.lblC37, 1, 2)
        Me.tlpMenu37.Controls.Add(Me.lblM37, 1, 3)
        Me.tlpMenu37.Controls.Add(Me.lblMID37, 2, 1)
        Me.tlpMenu37.Controls.Add(Me.lblMIC37, 2, 2)
        Me.tlpMenu37.Controls.Add(Me.lblMIM37, 2, 3)
        Me.tlpMenu37.Location = New System.Drawing.Point(164, 833)
        Me.tlpMenu37.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMenu37.Name = "tlpMenu37"
        Me.tlpMenu37.RowCount = 5
        Me.tlpMenu37.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu37.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu37.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu37.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu37.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu37.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMenu37.Size = New System.Drawing.Size(164, 119)
        Me.tlpMenu37.TabIndex = 36
        '
        'lblNumeroMenu37
        '
        Me.lblNumeroMenu37.AutoSize = True
        Me.tlpMenu37.SetColumnSpan(Me.lblNumeroMenu37, 3)
        Me.lblNumeroMenu37.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumeroMenu37.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroMenu37.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNumeroMenu37.Location = New System.Drawing.Point(1, 1)
        Me.lblNumeroMenu37.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNumeroMenu37.Name = "lblNumeroMenu37"
        Me.lblNumeroMenu37.Size = New System.Drawing.Size(162, 13)
        Me.lblNumeroMenu37.TabIndex = 0
        Me.lblNumeroMenu37.Text = "Menú 37"
        Me.lblNumeroMenu37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKilocaloriasMenu37
        '
        Me.lblKilocaloriasMenu37.AutoSize = True
        Me.tlpMenu37.SetColumnSpan(Me.lblKilocaloriasMenu37, 3)
        Me.lblKilocaloriasMenu37.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKilocaloriasMenu37.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKilocaloriasMenu37.Location = New System.Drawing.Point(1, 102)
        Me.lblKilocaloriasMenu37.Margin = New System.Windows.Forms.Padding(0)
        Me.lblKilocaloriasMenu37.Name = "lblKilocaloriasMenu37"
        Me.lblKilocaloriasMenu37.Size = New System.Drawing.Size(162, 16)
        Me.lblKilocaloriasMenu37.TabIndex = 1
        Me.lblKilocaloriasMenu37.Text = "Kilocalorías: 0"
        Me.lblKilocaloriasMenu37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlatillosMenu37
        '
        Me.lblPlatillosMenu37.AutoSize = True
        Me.lblPlatillosMenu37.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPlatillosMenu37.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPlatillosMenu37.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblPlatillosMenu37.Location = New System.Drawing.Point(1, 15)
        Me.lblPlatillosMenu37.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPlatillosMenu37.Name = "lblPlatillosMenu37"
        Me.tlpMenu37.SetRowSpan(Me.lblPlatillosMenu37, 3)
        Me.lblPlatillosMenu37.Size = New System.Drawing.Size(112, 86)
        Me.lblPlatillosMenu37.TabIndex = 2
        Me.lblPlatillosMenu37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblD37
        '
        Me.lblD37.AutoSize = True
        Me.lblD37.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD37.Location = New System.Drawing.Point(114, 15)
        Me.lblD37.Margin = New System.Windows.Forms.Padding(0)
        Me.lblD37.Name = "lblD37"
        Me.lblD37.Size = New System.Drawing.Size(19, 28)
        Me.lblD37.TabIndex = 3
        Me.lblD37.Text = "D"
        Me.lblD37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblC37
        '
        Me.lblC37.AutoSize = True
        Me.lblC37.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblC37.Location = New System.Drawing.Point(114, 44)
        Me.lblC37.Margin = New System.Windows.Forms.Padding(0)
        Me.lblC37.Name = "lblC37"
        Me.lblC37.Size = New System.Drawing.Size(19, 28)
        Me.lblC37.TabIndex = 4
        Me.lblC37.Text = "C"
        Me.lblC37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblM37
        '
        Me.lblM37.AutoSize = True
        Me.lblM37.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblM37.Location = New System.Drawing.Point(114, 73)
        Me.lblM37.Margin = New System.Windows.Forms.Padding(0)
        Me.lblM37.Name = "lblM37"
        Me.lblM37.Size = New System.Drawing.Size(19, 28)
        Me.lblM37.TabIndex = 5
        Me.lblM37.Text = "M"
        Me.lblM37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMID37
        '
        Me.lblMID37.AutoSize = True
        Me.lblMID37.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMID37.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMID37.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMID37.Location = New System.Drawing.Point(134, 15)
        Me.lblMID37.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMID37.Name = "lblMID37"
        Me.lblMID37.Size = New System.Drawing.Size(29, 28)
        Me.lblMID37.TabIndex = 6
        Me.lblMID37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIC37
        '
        Me.lblMIC37.AutoSize = True
        Me.lblMIC37.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIC37.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIC37.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIC37.Location = New System.Drawing.Point(134, 44)
        Me.lblMIC37.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIC37.Name = "lblMIC37"
        Me.lblMIC37.Size = New System.Drawing.Size(29, 28)
        Me.lblMIC37.TabIndex = 7
        Me.lblMIC37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIM37
        '
        Me.lblMIM37.AutoSize = True
        Me.lblMIM37.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIM37.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIM37.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIM37.Location = New System.Drawing.Point(134, 73)
        Me.lblMIM37.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIM37.Name = "lblMIM37"
        Me.lblMIM37.Size = New System.Drawing.Size(29, 28)
        Me.lblMIM37.TabIndex = 8
        Me.lblMIM37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpMenu36
        '
        Me.tlpMenu36.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpMenu36.ColumnCount = 3
        Me.tlpMenu36.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tlpMenu36.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.tlpMenu36.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tlpMenu36.Controls.Add(Me.lblNumeroMenu36, 0, 0)
        Me.tlpMenu36.Controls.Add(Me.lblKilocaloriasMenu36, 0, 4)
        Me.tlpMenu36.Controls.Add(Me.lblPlatillosMenu36, 0, 1)
        Me.tlpMenu36.Controls.Add(Me.lblD36, 1, 1)
        Me.tlpMenu36.Controls.Add(Me.lblC36, 1, 2)
        Me.tlpMenu36.Controls.Add(Me.lblM36, 1, 3)
        Me.tlpMenu36.Controls.Add(Me.lblMID36, 2, 1)
        Me.tlpMenu36.Controls.Add(Me.lblMIC36, 2, 2)
        Me.tlpMenu36.Controls.Add(Me.lblMIM36, 2, 3)
        Me.tlpMenu36.Location = New System.Drawing.Point(0, 833)
        Me.tlpMenu36.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMenu36.Name = "tlpMenu36"
        Me.tlpMenu36.RowCount = 5
        Me.tlpMenu36.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu36.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu36.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu36.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu36.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu36.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMenu36.Size = New System.Drawing.Size(164, 119)
        Me.tlpMenu36.TabIndex = 35
        '
        'lblNumeroMenu36
        '
        Me.lblNumeroMenu36.AutoSize = True
        Me.tlpMenu36.SetColumnSpan(Me.lblNumeroMenu36, 3)
        Me.lblNumeroMenu36.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumeroMenu36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroMenu36.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNumeroMenu36.Location = New System.Drawing.Point(1, 1)
        Me.lblNumeroMenu36.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNumeroMenu36.Name = "lblNumeroMenu36"
        Me.lblNumeroMenu36.Size = New System.Drawing.Size(162, 13)
        Me.lblNumeroMenu36.TabIndex = 0
        Me.lblNumeroMenu36.Text = "Menú 36"
        Me.lblNumeroMenu36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKilocaloriasMenu36
        '
        Me.lblKilocaloriasMenu36.AutoSize = True
        Me.tlpMenu36.SetColumnSpan(Me.lblKilocaloriasMenu36, 3)
        Me.lblKilocaloriasMenu36.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKilocaloriasMenu36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKilocaloriasMenu36.Location = New System.Drawing.Point(1, 102)
        Me.lblKilocaloriasMenu36.Margin = New System.Windows.Forms.Padding(0)
        Me.lblKilocaloriasMenu36.Name = "lblKilocaloriasMenu36"
        Me.lblKilocaloriasMenu36.Size = New System.Drawing.Size(162, 16)
        Me.lblKilocaloriasMenu36.TabIndex = 1
        Me.lblKilocaloriasMenu36.Text = "Kilocalorías: 0"
        Me.lblKilocaloriasMenu36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlatillosMenu36
        '
        Me.lblPlatillosMenu36.AutoSize = True
        Me.lblPlatillosMenu36.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPlatillosMenu36.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPlatillosMenu36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblPlatillosMenu36.Location = New System.Drawing.Point(1, 15)
        Me.lblPlatillosMenu36.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPlatillosMenu36.Name = "lblPlatillosMenu36"
        Me.tlpMenu36.SetRowSpan(Me.lblPlatillosMenu36, 3)
        Me.lblPlatillosMenu36.Size = New System.Drawing.Size(112, 86)
        Me.lblPlatillosMenu36.TabIndex = 2
        Me.lblPlatillosMenu36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblD36
        '
        Me.lblD36.AutoSize = True
        Me.lblD36.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD36.Location = New System.Drawing.Point(114, 15)
        Me.lblD36.Margin = New System.Windows.Forms.Padding(0)
        Me.lblD36.Name = "lblD36"
        Me.lblD36.Size = New System.Drawing.Size(19, 28)
        Me.lblD36.TabIndex = 3
        Me.lblD36.Text = "D"
        Me.lblD36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblC36
        '
        Me.lblC36.AutoSize = True
        Me.lblC36.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblC36.Location = New System.Drawing.Point(114, 44)
        Me.lblC36.Margin = New System.Windows.Forms.Padding(0)
        Me.lblC36.Name = "lblC36"
        Me.lblC36.Size = New System.Drawing.Size(19, 28)
        Me.lblC36.TabIndex = 4
        Me.lblC36.Text = "C"
        Me.lblC36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblM36
        '
        Me.lblM36.AutoSize = True
        Me.lblM36.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblM36.Location = New System.Drawing.Point(114, 73)
        Me.lblM36.Margin = New System.Windows.Forms.Padding(0)
        Me.lblM36.Name = "lblM36"
        Me.lblM36.Size = New System.Drawing.Size(19, 28)
        Me.lblM36.TabIndex = 5
        Me.lblM36.Text = "M"
        Me.lblM36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMID36
        '
        Me.lblMID36.AutoSize = True
        Me.lblMID36.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMID36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMID36.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMID36.Location = New System.Drawing.Point(134, 15)
        Me.lblMID36.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMID36.Name = "lblMID36"
        Me.lblMID36.Size = New System.Drawing.Size(29, 28)
        Me.lblMID36.TabIndex = 6
        Me.lblMID36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIC36
        '
        Me.lblMIC36.AutoSize = True
        Me.lblMIC36.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIC36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIC36.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIC36.Location = New System.Drawing.Point(134, 44)
        Me.lblMIC36.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIC36.Name = "lblMIC36"
        Me.lblMIC36.Size = New System.Drawing.Size(29, 28)
        Me.lblMIC36.TabIndex = 7
        Me.lblMIC36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIM36
        '
        Me.lblMIM36.AutoSize = True
        Me.lblMIM36.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIM36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIM36.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIM36.Location = New System.Drawing.Point(134, 73)
        Me.lblMIM36.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIM36.Name = "lblMIM36"
        Me.lblMIM36.Size = New System.Drawing.Size(29, 28)
        Me.lblMIM36.TabIndex = 8
        Me.lblMIM36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpMenu35
        '
        Me.tlpMenu35.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpMenu35.ColumnCount = 3
        Me.tlpMenu35.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tlpMenu35.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.tlpMenu35.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tlpMenu35.Controls.Add(Me.lblNumeroMenu35, 0, 0)
        Me.tlpMenu35.Controls.Add(Me.lblKilocaloriasMenu35, 0, 4)
        Me.tlpMenu35.Controls.Add(Me.lblPlatillosMenu35, 0, 1)
        Me.tlpMenu35.Controls.Add(Me.lblD35, 1, 1)
        Me.tlpMenu35.Controls.Add(Me.lblC35, 1, 2)
        Me.tlpMenu35.Controls.Add(Me.lblM35, 1, 3)
        Me.tlpMenu35.Controls.Add(Me.lblMID35, 2, 1)
        Me.tlpMenu35.Controls.Add(Me.lblMIC35, 2, 2)
        Me.tlpMenu35.Controls.Add(Me.lblMIM35, 2, 3)
        Me.tlpMenu35.Location = New System.Drawing.Point(656, 714)
        Me.tlpMenu35.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMenu35.Name = "tlpMenu35"
        Me.tlpMenu35.RowCount = 5
        Me.tlpMenu35.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu35.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu35.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu35.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu35.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu35.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMenu35.Size = New System.Drawing.Size(164, 119)
        Me.tlpMenu35.TabIndex = 34
        '
        'lblNumeroMenu35
        '
        Me.lblNumeroMenu35.AutoSize = True
        Me.tlpMenu35.SetColumnSpan(Me.lblNumeroMenu35, 3)
        Me.lblNumeroMenu35.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumeroMenu35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroMenu35.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNumeroMenu35.Location = New System.Drawing.Point(1, 1)
        Me.lblNumeroMenu35.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNumeroMenu35.Name = "lblNumeroMenu35"
        Me.lblNumeroMenu35.Size = New System.Drawing.Size(162, 13)
        Me.lblNumeroMenu35.TabIndex = 0
        Me.lblNumeroMenu35.Text = "Menú 35"
        Me.lblNumeroMenu35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKilocaloriasMenu35
        '
        Me.lblKilocaloriasMenu35.AutoSize = True
        Me.tlpMenu35.SetColumnSpan(Me.lblKilocaloriasMenu35, 3)
        Me.lblKilocaloriasMenu35.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKilocaloriasMenu35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKilocaloriasMenu35.Location = New System.Drawing.Point(1, 102)
        Me.lblKilocaloriasMenu35.Margin = New System.Windows.Forms.Padding(0)
        Me.lblKilocaloriasMenu35.Name = "lblKilocaloriasMenu35"
        Me.lblKilocaloriasMenu35.Size = New System.Drawing.Size(162, 16)
        Me.lblKilocaloriasMenu35.TabIndex = 1
        Me.lblKilocaloriasMenu35.Text = "Kilocalorías: 0"
        Me.lblKilocaloriasMenu35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlatillosMenu35
        '
        Me.lblPlatillosMenu35.AutoSize = True
        Me.lblPlatillosMenu35.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPlatillosMenu35.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPlatillosMenu35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblPlatillosMenu35.Location = New System.Drawing.Point(1, 15)
        Me.lblPlatillosMenu35.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPlatillosMenu35.Name = "lblPlatillosMenu35"
        Me.tlpMenu35.SetRowSpan(Me.lblPlatillosMenu35, 3)
        Me.lblPlatillosMenu35.Size = New System.Drawing.Size(112, 86)
        Me.lblPlatillosMenu35.TabIndex = 2
        Me.lblPlatillosMenu35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblD35
        '
        Me.lblD35.AutoSize = True
        Me.lblD35.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD35.Location = New System.Drawing.Point(114, 15)
        Me.lblD35.Margin = New System.Windows.Forms.Padding(0)
        Me.lblD35.Name = "lblD35"
        Me.lblD35.Size = New System.Drawing.Size(19, 28)
        Me.lblD35.TabIndex = 3
        Me.lblD35.Text = "D"
        Me.lblD35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblC35
        '
        Me.lblC35.AutoSize = True
        Me.lblC35.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblC35.Location = New System.Drawing.Point(114, 44)
        Me.lblC35.Margin = New System.Windows.Forms.Padding(0)
        Me.lblC35.Name = "lblC35"
        Me.lblC35.Size = New System.Drawing.Size(19, 28)
        Me.lblC35.TabIndex = 4
        Me.lblC35.Text = "C"
        Me.lblC35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblM35
        '
        Me.lblM35.AutoSize = True
        Me.lblM35.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblM35.Location = New System.Drawing.Point(114, 73)
        Me.lblM35.Margin = New System.Windows.Forms.Padding(0)
        Me.lblM35.Name = "lblM35"
        Me.lblM35.Size = New System.Drawing.Size(19, 28)
        Me.lblM35.TabIndex = 5
        Me.lblM35.Text = "M"
        Me.lblM35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMID35
        '
        Me.lblMID35.AutoSize = True
        Me.lblMID35.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMID35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMID35.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMID35.Location = New System.Drawing.Point(134, 15)
        Me.lblMID35.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMID35.Name = "lblMID35"
        Me.lblMID35.Size = New System.Drawing.Size(29, 28)
        Me.lblMID35.TabIndex = 6
        Me.lblMID35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIC35
        '
        Me.lblMIC35.AutoSize = True
        Me.lblMIC35.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIC35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIC35.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIC35.Location = New System.Drawing.Point(134, 44)
        Me.lblMIC35.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIC35.Name = "lblMIC35"
        Me.lblMIC35.Size = New System.Drawing.Size(29, 28)
        Me.lblMIC35.TabIndex = 7
        Me.lblMIC35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIM35
        '
        Me.lblMIM35.AutoSize = True
        Me.lblMIM35.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIM35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIM35.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIM35.Location = New System.Drawing.Point(134, 73)
        Me.lblMIM35.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIM35.Name = "lblMIM35"
        Me.lblMIM35.Size = New System.Drawing.Size(29, 28)
        Me.lblMIM35.TabIndex = 8
        Me.lblMIM35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpMenu34
        '
        Me.tlpMenu34.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpMenu34.ColumnCount = 3
        Me.tlpMenu34.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tlpMenu34.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.tlpMenu34.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tlpMenu34.Controls.Add(Me.lblNumeroMenu34, 0, 0)
        Me.tlpMenu34.Controls.Add(Me.lblKilocaloriasMenu34, 0, 4)
        Me.tlpMenu34.Controls.Add(Me.lblPlatillosMenu34, 0, 1)
        Me.tlpMenu34.Controls.Add(Me.lblD34, 1, 1)
        Me.tlpMenu34.Controls.Add(Me.lblC34, 1, 2)
        Me.tlpMenu34.Controls.Add(Me.lblM34, 1, 3)
        Me.tlpMenu34.Controls.Add(Me.lblMID34, 2, 1)
        Me.tlpMenu34.Controls.Add(Me.lblMIC34, 2, 2)
        Me.tlpMenu34.Controls.Add(Me.lblMIM34, 2, 3)
        Me.tlpMenu34.Location = New System.Drawing.Point(492, 714)
        Me.tlpMenu34.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMenu34.Name = "tlpMenu34"
        Me.tlpMenu34.RowCount = 5
        Me.tlpMenu34.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu34.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu34.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu34.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu34.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu34.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMenu34.Size = New System.Drawing.Size(164, 119)
        Me.tlpMenu34.TabIndex = 33
        '
        'lblNumeroMenu34
        '
        Me.lblNumeroMenu34.AutoSize = True
        Me.tlpMenu34.SetColumnSpan(Me.lblNumeroMenu34, 3)
        Me.lblNumeroMenu34.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumeroMenu34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroMenu34.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNumeroMenu34.Location = New System.Drawing.Point(1, 1)
        Me.lblNumeroMenu34.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNumeroMenu34.Name = "lblNumeroMenu34"
        Me.lblNumeroMenu34.Size = New System.Drawing.Size(162, 13)
        Me.lblNumeroMenu34.TabIndex = 0
        Me.lblNumeroMenu34.Text = "Menú 34"
        Me.lblNumeroMenu34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKilocaloriasMenu34
        '
        Me.lblKilocaloriasMenu34.AutoSize = True
        Me.tlpMenu34.SetColumnSpan(Me.lblKilocaloriasMenu34, 3)
        Me.lblKilocaloriasMenu34.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKilocaloriasMenu34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKilocaloriasMenu34.Location = New System.Drawing.Point(1, 102)
        Me.lblKilocaloriasMenu34.Margin = New System.Windows.Forms.Padding(0)
        Me.lblKilocaloriasMenu34.Name = "lblKilocaloriasMenu34"
        Me.lblKilocaloriasMenu34.Size = New System.Drawing.Size(162, 16)
        Me.lblKilocaloriasMenu34.TabIndex = 1
        Me.lblKilocaloriasMenu34.Text = "Kilocalorías: 0"
        Me.lblKilocaloriasMenu34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlatillosMenu34
        '
        Me.lblPlatillosMenu34.AutoSize = True
        Me.lblPlatillosMenu34.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPlatillosMenu34.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPlatillosMenu34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblPlatillosMenu34.Location = New System.Drawing.Point(1, 15)
        Me.lblPlatillosMenu34.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPlatillosMenu34.Name = "lblPlatillosMenu34"
        Me.tlpMenu34.SetRowSpan(Me.lblPlatillosMenu34, 3)
        Me.lblPlatillosMenu34.Size = New System.Drawing.Size(112, 86)
        Me.lblPlatillosMenu34.TabIndex = 2
        Me.lblPlatillosMenu34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblD34
        '
        Me.lblD34.AutoSize = True
        Me.lblD34.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD34.Location = New System.Drawing.Point(114, 15)
        Me.lblD34.Margin = New System.Windows.Forms.Padding(0)
        Me.lblD34.Name = "lblD34"
        Me.lblD34.Size = New System.Drawing.Size(19, 28)
        Me.lblD34.TabIndex = 3
        Me.lblD34.Text = "D"
        Me.lblD34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblC34
        '
        Me.lblC34.AutoSize = True
        Me.lblC34.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblC34.Location = New System.Drawing.Point(114, 44)
        Me.lblC34.Margin = New System.Windows.Forms.Padding(0)
        Me.lblC34.Name = "lblC34"
        Me.lblC34.Size = New System.Drawing.Size(19, 28)
        Me.lblC34.TabIndex = 4
        Me.lblC34.Text = "C"
        Me.lblC34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblM34
        '
        Me.lblM34.AutoSize = True
        Me.lblM34.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblM34.Location = New System.Drawing.Point(114, 73)
        Me.lblM34.Margin = New System.Windows.Forms.Padding(0)
        Me.lblM34.Name = "lblM34"
        Me.lblM34.Size = New System.Drawing.Size(19, 28)
        Me.lblM34.TabIndex = 5
        Me.lblM34.Text = "M"
        Me.lblM34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMID34
        '
        Me.lblMID34.AutoSize = True
        Me.lblMID34.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMID34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMID34.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMID34.Location = New System.Drawing.Point(134, 15)
        Me.lblMID34.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMID34.Name = "lblMID34"
        Me.lblMID34.Size = New System.Drawing.Size(29, 28)
        Me.lblMID34.TabIndex = 6
        Me.lblMID34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIC34
        '
        Me.lblMIC34.AutoSize = True
        Me.lblMIC34.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIC34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIC34.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIC34.Location = New System.Drawing.Point(134, 44)
        Me.lblMIC34.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIC34.Name = "lblMIC34"
        Me.lblMIC34.Size = New System.Drawing.Size(29, 28)
        Me.lblMIC34.TabIndex = 7
        Me.lblMIC34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIM34
        '
        Me.lblMIM34.AutoSize = True
        Me.lblMIM34.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIM34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIM34.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIM34.Location = New System.Drawing.Point(134, 73)
        Me.lblMIM34.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIM34.Name = "lblMIM34"
        Me.lblMIM34.Size = New System.Drawing.Size(29, 28)
        Me.lblMIM34.TabIndex = 8
        Me.lblMIM34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpMenu33
        '
        Me.tlpMenu33.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpMenu33.ColumnCount = 3
        Me.tlpMenu33.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tlpMenu33.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.tlpMenu33.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tlpMenu33.Controls.Add(Me.lblNumeroMenu33, 0, 0)
        Me.tlpMenu33.Controls.Add(Me.lblKilocaloriasMenu33, 0, 4)
        Me.tlpMenu33.Controls.Add(Me.lblPlatillosMenu33, 0, 1)
        Me.tlpMenu33.Controls.Add(Me.lblD33, 1, 1)
        Me.tlpMenu33.Controls.Add(Me.lblC33, 1, 2)
        Me.tlpMenu33.Controls.Add(Me.lblM33, 1, 3)
        Me.tlpMenu33.Controls.Add(Me.lblMID33, 2, 1)
        Me.tlpMenu33.Controls.Add(Me.lblMIC33, 2, 2)
        Me.tlpMenu33.Controls.Add(Me.lblMIM33, 2, 3)
        Me.tlpMenu33.Location = New System.Drawing.Point(328, 714)
        Me.tlpMenu33.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMenu33.Name = "tlpMenu33"
        Me.tlpMenu33.RowCount = 5
        Me.tlpMenu33.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu33.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu33.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu33.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu33.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu33.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMenu33.Size = New System.Drawing.Size(164, 119)
        Me.tlpMenu33.TabIndex = 32
        '
        'lblNumeroMenu33
        '
        Me.lblNumeroMenu33.AutoSize = True
        Me.tlpMenu33.SetColumnSpan(Me.lblNumeroMenu33, 3)
        Me.lblNumeroMenu33.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumeroMenu33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroMenu33.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNumeroMenu33.Location = New System.Drawing.Point(1, 1)
        Me.lblNumeroMenu33.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNumeroMenu33.Name = "lblNumeroMenu33"
        Me.lblNumeroMenu33.Size = New System.Drawing.Size(162, 13)
        Me.lblNumeroMenu33.TabIndex = 0
        Me.lblNumeroMenu33.Text = "Menú 33"
        Me.lblNumeroMenu33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKilocaloriasMenu33
        '
        Me.lblKilocaloriasMenu33.AutoSize = True
        Me.tlpMenu33.SetColumnSpan(Me.lblKilocaloriasMenu33, 3)
        Me.lblKilocaloriasMenu33.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKilocaloriasMenu33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKilocaloriasMenu33.Location = New System.Drawing.Point(1, 102)
        Me.lblKilocaloriasMenu33.Margin = New System.Windows.Forms.Padding(0)
        Me.lblKilocaloriasMenu33.Name = "lblKilocaloriasMenu33"
        Me.lblKilocaloriasMenu33.Size = New System.Drawing.Size(162, 16)
        Me.lblKilocaloriasMenu33.TabIndex = 1
        Me.lblKilocaloriasMenu33.Text = "Kilocalorías: 0"
        Me.lblKilocaloriasMenu33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlatillosMenu33
        '
        Me.lblPlatillosMenu33.AutoSize = True
        Me.lblPlatillosMenu33.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPlatillosMenu33.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPlatillosMenu33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblPlatillosMenu33.Location = New System.Drawing.Point(1, 15)
        Me.lblPlatillosMenu33.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPlatillosMenu33.Name = "lblPlatillosMenu33"
        Me.tlpMenu33.SetRowSpan(Me.lblPlatillosMenu33, 3)
        Me.lblPlatillosMenu33.Size = New System.Drawing.Size(112, 86)
        Me.lblPlatillosMenu33.TabIndex = 2
        Me.lblPlatillosMenu33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblD33
        '
        Me.lblD33.AutoSize = True
        Me.lblD33.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD33.Location = New System.Drawing.Point(114, 15)
        Me.lblD33.Margin = New System.Windows.Forms.Padding(0)
        Me.lblD33.Name = "lblD33"
        Me.lblD33.Size = New System.Drawing.Size(19, 28)
        Me.lblD33.TabIndex = 3
        Me.lblD33.Text = "D"
        Me.lblD33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblC33
        '
        Me.lblC33.AutoSize = True
        Me.lblC33.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblC33.Location = New System.Drawing.Point(114, 44)
        Me.lblC33.Margin = New System.Windows.Forms.Padding(0)
        Me.lblC33.Name = "lblC33"
        Me.lblC33.Size = New System.Drawing.Size(19, 28)
        Me.lblC33.TabIndex = 4
        Me.lblC33.Text = "C"
        Me.lblC33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblM33
        '
        Me.lblM33.AutoSize = True
        Me.lblM33.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblM33.Location = New System.Drawing.Point(114, 73)
        Me.lblM33.Margin = New System.Windows.Forms.Padding(0)
        Me.lblM33.Name = "lblM33"
        Me.lblM33.Size = New System.Drawing.Size(19, 28)
        Me.lblM33.TabIndex = 5
        Me.lblM33.Text = "M"
        Me.lblM33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMID33
        '
        Me.lblMID33.AutoSize = True
        Me.lblMID33.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMID33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMID33.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMID33.Location = New System.Drawing.Point(134, 15)
        Me.lblMID33.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMID33.Name = "lblMID33"
        Me.lblMID33.Size = New System.Drawing.Size(29, 28)
        Me.lblMID33.TabIndex = 6
        Me.lblMID33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIC33
        '
        Me.lblMIC33.AutoSize = True
        Me.lblMIC33.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIC33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIC33.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIC33.Location = New System.Drawing.Point(134, 44)
        Me.lblMIC33.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIC33.Name = "lblMIC33"
        Me.lblMIC33.Size = New System.Drawing.Size(29, 28)
        Me.lblMIC33.TabIndex = 7
        Me.lblMIC33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIM33
        '
        Me.lblMIM33.AutoSize = True
        Me.lblMIM33.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIM33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIM33.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIM33.Location = New System.Drawing.Point(134, 73)
        Me.lblMIM33.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIM33.Name = "lblMIM33"
        Me.lblMIM33.Size = New System.Drawing.Size(29, 28)
        Me.lblMIM33.TabIndex = 8
        Me.lblMIM33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpMenu32
        '
        Me.tlpMenu32.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpMenu32.ColumnCount = 3
        Me.tlpMenu32.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tlpMenu32.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.tlpMenu32.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tlpMenu32.Controls.Add(Me.lblNumeroMenu32, 0, 0)
        Me.tlpMenu32.Controls.Add(Me.lblKilocaloriasMenu32, 0, 4)
        Me.tlpMenu32.Controls.Add(Me.lblPlatillosMenu32, 0, 1)
        Me.tlpMenu32.Controls.Add(Me.lblD32, 1, 1)
        Me.tlpMenu32.Controls.Add(Me.lblC32, 1, 2)
        Me.tlpMenu32.Controls.Add(Me.lblM32, 1, 3)
        Me.tlpMenu32.Controls.Add(Me.lblMID32, 2, 1)
        Me.tlpMenu32.Controls.Add(Me.lblMIC32, 2, 2)
        Me.tlpMenu32.Controls.Add(Me.lblMIM32, 2, 3)
        Me.tlpMenu32.Location = New System.Drawing.Point(164, 714)
        Me.tlpMenu32.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMenu32.Name = "tlpMenu32"
        Me.tlpMenu32.RowCount = 5
        Me.tlpMenu32.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu32.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu32.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu32.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu32.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu32.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMenu32.Size = New System.Drawing.Size(164, 119)
        Me.tlpMenu32.TabIndex = 31
        '
        'lblNumeroMenu32
        '
        Me.lblNumeroMenu32.AutoSize = True
        Me.tlpMenu32.SetColumnSpan(Me.lblNumeroMenu32, 3)
        Me.lblNumeroMenu32.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumeroMenu32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroMenu32.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNumeroMenu32.Location = New System.Drawing.Point(1, 1)
        Me.lblNumeroMenu32.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNumeroMenu32.Name = "lblNumeroMenu32"
        Me.lblNumeroMenu32.Size = New System.Drawing.Size(162, 13)
        Me.lblNumeroMenu32.TabIndex = 0
        Me.lblNumeroMenu32.Text = "Menú 32"
        Me.lblNumeroMenu32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKilocaloriasMenu32
        '
        Me.lblKilocaloriasMenu32.AutoSize = True
        Me.tlpMenu32.SetColumnSpan(Me.lblKilocaloriasMenu32, 3)
        Me.lblKilocaloriasMenu32.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKilocaloriasMenu32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKilocaloriasMenu32.Location = New System.Drawing.Point(1, 102)
        Me.lblKilocaloriasMenu32.Margin = New System.Windows.Forms.Padding(0)
        Me.lblKilocaloriasMenu32.Name = "lblKilocaloriasMenu32"
        Me.lblKilocaloriasMenu32.Size = New System.Drawing.Size(162, 16)
        Me.lblKilocaloriasMenu32.TabIndex = 1
        Me.lblKilocaloriasMenu32.Text = "Kilocalorías: 0"
        Me.lblKilocaloriasMenu32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlatillosMenu32
        '
        Me.lblPlatillosMenu32.AutoSize = True
        Me.lblPlatillosMenu32.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPlatillosMenu32.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPlatillosMenu32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblPlatillosMenu32.Location = New System.Drawing.Point(1, 15)
        Me.lblPlatillosMenu32.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPlatillosMenu32.Name = "lblPlatillosMenu32"
        Me.tlpMenu32.SetRowSpan(Me.lblPlatillosMenu32, 3)
        Me.lblPlatillosMenu32.Size = New System.Drawing.Size(112, 86)
        Me.lblPlatillosMenu32.TabIndex = 2
        Me.lblPlatillosMenu32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblD32
        '
        Me.lblD32.AutoSize = True
        Me.lblD32.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD32.Location = New System.Drawing.Point(114, 15)
        Me.lblD32.Margin = New System.Windows.Forms.Padding(0)
        Me.lblD32.Name = "lblD32"
        Me.lblD32.Size = New System.Drawing.Size(19, 28)
        Me.lblD32.TabIndex = 3
        Me.lblD32.Text = "D"
        Me.lblD32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblC32
        '
        Me.lblC32.AutoSize = True
        Me.lblC32.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblC32.Location = New System.Drawing.Point(114, 44)
        Me.lblC32.Margin = New System.Windows.Forms.Padding(0)
        Me.lblC32.Name = "lblC32"
        Me.lblC32.Size = New System.Drawing.Size(19, 28)
        Me.lblC32.TabIndex = 4
        Me.lblC32.Text = "C"
        Me.lblC32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblM32
        '
        Me.lblM32.AutoSize = True
        Me.lblM32.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblM32.Location = New System.Drawing.Point(114, 73)
        Me.lblM32.Margin = New System.Windows.Forms.Padding(0)
        Me.lblM32.Name = "lblM32"
        Me.lblM32.Size = New System.Drawing.Size(19, 28)
        Me.lblM32.TabIndex = 5
        Me.lblM32.Text = "M"
        Me.lblM32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMID32
        '
        Me.lblMID32.AutoSize = True
        Me.lblMID32.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMID32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMID32.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMID32.Location = New System.Drawing.Point(134, 15)
        Me.lblMID32.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMID32.Name = "lblMID32"
        Me.lblMID32.Size = New System.Drawing.Size(29, 28)
        Me.lblMID32.TabIndex = 6
        Me.lblMID32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIC32
        '
        Me.lblMIC32.AutoSize = True
        Me.lblMIC32.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIC32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIC32.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIC32.Location = New System.Drawing.Point(134, 44)
        Me.lblMIC32.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIC32.Name = "lblMIC32"
        Me.lblMIC32.Size = New System.Drawing.Size(29, 28)
        Me.lblMIC32.TabIndex = 7
        Me.lblMIC32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIM32
        '
        Me.lblMIM32.AutoSize = True
        Me.lblMIM32.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIM32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIM32.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIM32.Location = New System.Drawing.Point(134, 73)
        Me.lblMIM32.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIM32.Name = "lblMIM32"
        Me.lblMIM32.Size = New System.Drawing.Size(29, 28)
        Me.lblMIM32.TabIndex = 8
        Me.lblMIM32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpMenu31
        '
        Me.tlpMenu31.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpMenu31.ColumnCount = 3
        Me.tlpMenu31.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tlpMenu31.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.tlpMenu31.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tlpMenu31.Controls.Add(Me.lblNumeroMenu31, 0, 0)
        Me.tlpMenu31.Controls.Add(Me.lblKilocaloriasMenu31, 0, 4)
        Me.tlpMenu31.Controls.Add(Me.lblPlatillosMenu31, 0, 1)
        Me.tlpMenu31.Controls.Add(Me.lblD31, 1, 1)
        Me.tlpMenu31.Controls.Add(Me.lblC31, 1, 2)
        Me.tlpMenu31.Controls.Add(Me.lblM31, 1, 3)
        Me.tlpMenu31.Controls.Add(Me.lblMID31, 2, 1)
        Me.tlpMenu31.Controls.Add(Me.lblMIC31, 2, 2)
        Me.tlpMenu31.Controls.Add(Me.lblMIM31, 2, 3)
        Me.tlpMenu31.Location = New System.Drawing.Point(0, 714)
        Me.tlpMenu31.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMenu31.Name = "tlpMenu31"
        Me.tlpMenu31.RowCount = 5
        Me.tlpMenu31.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu31.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu31.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu31.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu31.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
    End Sub

End Class
