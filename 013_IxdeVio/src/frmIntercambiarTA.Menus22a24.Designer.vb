Partial Class frmIntercambiarTA
    Inherits AbstractForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart7()
        Me.lblMIM21.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIM21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIM21.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIM21.Location = New System.Drawing.Point(134, 73)
        Me.lblMIM21.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIM21.Name = "lblMIM21"
        Me.lblMIM21.Size = New System.Drawing.Size(29, 28)
        Me.lblMIM21.TabIndex = 8
        Me.lblMIM21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpMenu22
        '
        Me.tlpMenu22.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpMenu22.ColumnCount = 3
        Me.tlpMenu22.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tlpMenu22.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.tlpMenu22.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tlpMenu22.Controls.Add(Me.lblNumeroMenu22, 0, 0)
        Me.tlpMenu22.Controls.Add(Me.lblKilocaloriasMenu22, 0, 4)
        Me.tlpMenu22.Controls.Add(Me.lblPlatillosMenu22, 0, 1)
        Me.tlpMenu22.Controls.Add(Me.lblD22, 1, 1)
        Me.tlpMenu22.Controls.Add(Me.lblC22, 1, 2)
        Me.tlpMenu22.Controls.Add(Me.lblM22, 1, 3)
        Me.tlpMenu22.Controls.Add(Me.lblMID22, 2, 1)
        Me.tlpMenu22.Controls.Add(Me.lblMIC22, 2, 2)
        Me.tlpMenu22.Controls.Add(Me.lblMIM22, 2, 3)
        Me.tlpMenu22.Location = New System.Drawing.Point(164, 476)
        Me.tlpMenu22.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMenu22.Name = "tlpMenu22"
        Me.tlpMenu22.RowCount = 5
        Me.tlpMenu22.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu22.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu22.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu22.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu22.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu22.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMenu22.Size = New System.Drawing.Size(164, 119)
        Me.tlpMenu22.TabIndex = 21
        '
        'lblNumeroMenu22
        '
        Me.lblNumeroMenu22.AutoSize = True
        Me.tlpMenu22.SetColumnSpan(Me.lblNumeroMenu22, 3)
        Me.lblNumeroMenu22.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumeroMenu22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroMenu22.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNumeroMenu22.Location = New System.Drawing.Point(1, 1)
        Me.lblNumeroMenu22.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNumeroMenu22.Name = "lblNumeroMenu22"
        Me.lblNumeroMenu22.Size = New System.Drawing.Size(162, 13)
        Me.lblNumeroMenu22.TabIndex = 0
        Me.lblNumeroMenu22.Text = "Menú 22"
        Me.lblNumeroMenu22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKilocaloriasMenu22
        '
        Me.lblKilocaloriasMenu22.AutoSize = True
        Me.tlpMenu22.SetColumnSpan(Me.lblKilocaloriasMenu22, 3)
        Me.lblKilocaloriasMenu22.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKilocaloriasMenu22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKilocaloriasMenu22.Location = New System.Drawing.Point(1, 102)
        Me.lblKilocaloriasMenu22.Margin = New System.Windows.Forms.Padding(0)
        Me.lblKilocaloriasMenu22.Name = "lblKilocaloriasMenu22"
        Me.lblKilocaloriasMenu22.Size = New System.Drawing.Size(162, 16)
        Me.lblKilocaloriasMenu22.TabIndex = 1
        Me.lblKilocaloriasMenu22.Text = "Kilocalorías: 0"
        Me.lblKilocaloriasMenu22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlatillosMenu22
        '
        Me.lblPlatillosMenu22.AutoSize = True
        Me.lblPlatillosMenu22.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPlatillosMenu22.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPlatillosMenu22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblPlatillosMenu22.Location = New System.Drawing.Point(1, 15)
        Me.lblPlatillosMenu22.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPlatillosMenu22.Name = "lblPlatillosMenu22"
        Me.tlpMenu22.SetRowSpan(Me.lblPlatillosMenu22, 3)
        Me.lblPlatillosMenu22.Size = New System.Drawing.Size(112, 86)
        Me.lblPlatillosMenu22.TabIndex = 2
        Me.lblPlatillosMenu22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblD22
        '
        Me.lblD22.AutoSize = True
        Me.lblD22.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD22.Location = New System.Drawing.Point(114, 15)
        Me.lblD22.Margin = New System.Windows.Forms.Padding(0)
        Me.lblD22.Name = "lblD22"
        Me.lblD22.Size = New System.Drawing.Size(19, 28)
        Me.lblD22.TabIndex = 3
        Me.lblD22.Text = "D"
        Me.lblD22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblC22
        '
        Me.lblC22.AutoSize = True
        Me.lblC22.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblC22.Location = New System.Drawing.Point(114, 44)
        Me.lblC22.Margin = New System.Windows.Forms.Padding(0)
        Me.lblC22.Name = "lblC22"
        Me.lblC22.Size = New System.Drawing.Size(19, 28)
        Me.lblC22.TabIndex = 4
        Me.lblC22.Text = "C"
        Me.lblC22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblM22
        '
        Me.lblM22.AutoSize = True
        Me.lblM22.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblM22.Location = New System.Drawing.Point(114, 73)
        Me.lblM22.Margin = New System.Windows.Forms.Padding(0)
        Me.lblM22.Name = "lblM22"
        Me.lblM22.Size = New System.Drawing.Size(19, 28)
        Me.lblM22.TabIndex = 5
        Me.lblM22.Text = "M"
        Me.lblM22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMID22
        '
        Me.lblMID22.AutoSize = True
        Me.lblMID22.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMID22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMID22.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMID22.Location = New System.Drawing.Point(134, 15)
        Me.lblMID22.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMID22.Name = "lblMID22"
        Me.lblMID22.Size = New System.Drawing.Size(29, 28)
        Me.lblMID22.TabIndex = 6
        Me.lblMID22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIC22
        '
        Me.lblMIC22.AutoSize = True
        Me.lblMIC22.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIC22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIC22.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIC22.Location = New System.Drawing.Point(134, 44)
        Me.lblMIC22.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIC22.Name = "lblMIC22"
        Me.lblMIC22.Size = New System.Drawing.Size(29, 28)
        Me.lblMIC22.TabIndex = 7
        Me.lblMIC22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIM22
        '
        Me.lblMIM22.AutoSize = True
        Me.lblMIM22.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIM22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIM22.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIM22.Location = New System.Drawing.Point(134, 73)
        Me.lblMIM22.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIM22.Name = "lblMIM22"
        Me.lblMIM22.Size = New System.Drawing.Size(29, 28)
        Me.lblMIM22.TabIndex = 8
        Me.lblMIM22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpMenu23
        '
        Me.tlpMenu23.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpMenu23.ColumnCount = 3
        Me.tlpMenu23.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tlpMenu23.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.tlpMenu23.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tlpMenu23.Controls.Add(Me.lblNumeroMenu23, 0, 0)
        Me.tlpMenu23.Controls.Add(Me.lblKilocaloriasMenu23, 0, 4)
        Me.tlpMenu23.Controls.Add(Me.lblPlatillosMenu23, 0, 1)
        Me.tlpMenu23.Controls.Add(Me.lblD23, 1, 1)
        Me.tlpMenu23.Controls.Add(Me.lblC23, 1, 2)
        Me.tlpMenu23.Controls.Add(Me.lblM23, 1, 3)
        Me.tlpMenu23.Controls.Add(Me.lblMID23, 2, 1)
        Me.tlpMenu23.Controls.Add(Me.lblMIC23, 2, 2)
        Me.tlpMenu23.Controls.Add(Me.lblMIM23, 2, 3)
        Me.tlpMenu23.Location = New System.Drawing.Point(328, 476)
        Me.tlpMenu23.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMenu23.Name = "tlpMenu23"
        Me.tlpMenu23.RowCount = 5
        Me.tlpMenu23.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu23.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu23.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu23.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu23.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu23.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMenu23.Size = New System.Drawing.Size(164, 119)
        Me.tlpMenu23.TabIndex = 22
        '
        'lblNumeroMenu23
        '
        Me.lblNumeroMenu23.AutoSize = True
        Me.tlpMenu23.SetColumnSpan(Me.lblNumeroMenu23, 3)
        Me.lblNumeroMenu23.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumeroMenu23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroMenu23.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNumeroMenu23.Location = New System.Drawing.Point(1, 1)
        Me.lblNumeroMenu23.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNumeroMenu23.Name = "lblNumeroMenu23"
        Me.lblNumeroMenu23.Size = New System.Drawing.Size(162, 13)
        Me.lblNumeroMenu23.TabIndex = 0
        Me.lblNumeroMenu23.Text = "Menú 23"
        Me.lblNumeroMenu23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKilocaloriasMenu23
        '
        Me.lblKilocaloriasMenu23.AutoSize = True
        Me.tlpMenu23.SetColumnSpan(Me.lblKilocaloriasMenu23, 3)
        Me.lblKilocaloriasMenu23.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKilocaloriasMenu23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKilocaloriasMenu23.Location = New System.Drawing.Point(1, 102)
        Me.lblKilocaloriasMenu23.Margin = New System.Windows.Forms.Padding(0)
        Me.lblKilocaloriasMenu23.Name = "lblKilocaloriasMenu23"
        Me.lblKilocaloriasMenu23.Size = New System.Drawing.Size(162, 16)
        Me.lblKilocaloriasMenu23.TabIndex = 1
        Me.lblKilocaloriasMenu23.Text = "Kilocalorías: 0"
        Me.lblKilocaloriasMenu23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlatillosMenu23
        '
        Me.lblPlatillosMenu23.AutoSize = True
        Me.lblPlatillosMenu23.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPlatillosMenu23.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPlatillosMenu23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblPlatillosMenu23.Location = New System.Drawing.Point(1, 15)
        Me.lblPlatillosMenu23.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPlatillosMenu23.Name = "lblPlatillosMenu23"
        Me.tlpMenu23.SetRowSpan(Me.lblPlatillosMenu23, 3)
        Me.lblPlatillosMenu23.Size = New System.Drawing.Size(112, 86)
        Me.lblPlatillosMenu23.TabIndex = 2
        Me.lblPlatillosMenu23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblD23
        '
        Me.lblD23.AutoSize = True
        Me.lblD23.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD23.Location = New System.Drawing.Point(114, 15)
        Me.lblD23.Margin = New System.Windows.Forms.Padding(0)
        Me.lblD23.Name = "lblD23"
        Me.lblD23.Size = New System.Drawing.Size(19, 28)
        Me.lblD23.TabIndex = 3
        Me.lblD23.Text = "D"
        Me.lblD23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblC23
        '
        Me.lblC23.AutoSize = True
        Me.lblC23.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblC23.Location = New System.Drawing.Point(114, 44)
        Me.lblC23.Margin = New System.Windows.Forms.Padding(0)
        Me.lblC23.Name = "lblC23"
        Me.lblC23.Size = New System.Drawing.Size(19, 28)
        Me.lblC23.TabIndex = 4
        Me.lblC23.Text = "C"
        Me.lblC23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblM23
        '
        Me.lblM23.AutoSize = True
        Me.lblM23.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblM23.Location = New System.Drawing.Point(114, 73)
        Me.lblM23.Margin = New System.Windows.Forms.Padding(0)
        Me.lblM23.Name = "lblM23"
        Me.lblM23.Size = New System.Drawing.Size(19, 28)
        Me.lblM23.TabIndex = 5
        Me.lblM23.Text = "M"
        Me.lblM23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMID23
        '
        Me.lblMID23.AutoSize = True
        Me.lblMID23.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMID23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMID23.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMID23.Location = New System.Drawing.Point(134, 15)
        Me.lblMID23.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMID23.Name = "lblMID23"
        Me.lblMID23.Size = New System.Drawing.Size(29, 28)
        Me.lblMID23.TabIndex = 6
        Me.lblMID23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIC23
        '
        Me.lblMIC23.AutoSize = True
        Me.lblMIC23.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIC23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIC23.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIC23.Location = New System.Drawing.Point(134, 44)
        Me.lblMIC23.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIC23.Name = "lblMIC23"
        Me.lblMIC23.Size = New System.Drawing.Size(29, 28)
        Me.lblMIC23.TabIndex = 7
        Me.lblMIC23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIM23
        '
        Me.lblMIM23.AutoSize = True
        Me.lblMIM23.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIM23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIM23.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIM23.Location = New System.Drawing.Point(134, 73)
        Me.lblMIM23.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIM23.Name = "lblMIM23"
        Me.lblMIM23.Size = New System.Drawing.Size(29, 28)
        Me.lblMIM23.TabIndex = 8
        Me.lblMIM23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpMenu24
        '
        Me.tlpMenu24.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpMenu24.ColumnCount = 3
        Me.tlpMenu24.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tlpMenu24.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.tlpMenu24.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tlpMenu24.Controls.Add(Me.lblNumeroMenu24, 0, 0)
        Me.tlpMenu24.Controls.Add(Me.lblKilocaloriasMenu24, 0, 4)
        Me.tlpMenu24.Controls.Add(Me.lblPlatillosMenu24, 0, 1)
        Me.tlpMenu24.Controls.Add(Me.lblD24, 1, 1)
        Me.tlpMenu24.Controls.Add(Me.lblC24, 1, 2)
        Me.tlpMenu24.Controls.Add(Me.lblM24, 1, 3)
        Me.tlpMenu24.Controls.Add(Me.lblMID24, 2, 1)
        Me.tlpMenu24.Controls.Add(Me.lblMIC24, 2, 2)
        Me.tlpMenu24.Controls.Add(Me.lblMIM24, 2, 3)
        Me.tlpMenu24.Location = New System.Drawing.Point(492, 476)
        Me.tlpMenu24.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMenu24.Name = "tlpMenu24"
        Me.tlpMenu24.RowCount = 5
        Me.tlpMenu24.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu24.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu24.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu24.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu24.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu24.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMenu24.Size = New System.Drawing.Size(164, 119)
        Me.tlpMenu24.TabIndex = 23
        '
        'lblNumeroMenu24
        '
        Me.lblNumeroMenu24.AutoSize = True
        Me.tlpMenu24.SetColumnSpan(Me.lblNumeroMenu24, 3)
        Me.lblNumeroMenu24.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumeroMenu24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroMenu24.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNumeroMenu24.Location = New System.Drawing.Point(1, 1)
        Me.lblNumeroMenu24.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNumeroMenu24.Name = "lblNumeroMenu24"
        Me.lblNumeroMenu24.Size = New System.Drawing.Size(162, 13)
        Me.lblNumeroMenu24.TabIndex = 0
        Me.lblNumeroMenu24.Text = "Menú 24"
        Me.lblNumeroMenu24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKilocaloriasMenu24
        '
        Me.lblKilocaloriasMenu24.AutoSize = True
        Me.tlpMenu24.SetColumnSpan(Me.lblKilocaloriasMenu24, 3)
        Me.lblKilocaloriasMenu24.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKilocaloriasMenu24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKilocaloriasMenu24.Location = New System.Drawing.Point(1, 102)
        Me.lblKilocaloriasMenu24.Margin = New System.Windows.Forms.Padding(0)
        Me.lblKilocaloriasMenu24.Name = "lblKilocaloriasMenu24"
        Me.lblKilocaloriasMenu24.Size = New System.Drawing.Size(162, 16)
        Me.lblKilocaloriasMenu24.TabIndex = 1
        Me.lblKilocaloriasMenu24.Text = "Kilocalorías: 0"
        Me.lblKilocaloriasMenu24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlatillosMenu24
        '
        Me.lblPlatillosMenu24.AutoSize = True
        Me.lblPlatillosMenu24.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPlatillosMenu24.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPlatillosMenu24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblPlatillosMenu24.Location = New System.Drawing.Point(1, 15)
        Me.lblPlatillosMenu24.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPlatillosMenu24.Name = "lblPlatillosMenu24"
        Me.tlpMenu24.SetRowSpan(Me.lblPlatillosMenu24, 3)
        Me.lblPlatillosMenu24.Size = New System.Drawing.Size(112, 86)
        Me.lblPlatillosMenu24.TabIndex = 2
        Me.lblPlatillosMenu24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblD24
        '
        Me.lblD24.AutoSize = True
        Me.lblD24.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD24.Location = New System.Drawing.Point(114, 15)
        Me.lblD24.Margin = New System.Windows.Forms.Padding(0)
        Me.lblD24.Name = "lblD24"
        Me.lblD24.Size = New System.Drawing.Size(19, 28)
        Me.lblD24.TabIndex = 3
        Me.lblD24.Text = "D"
        Me.lblD24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblC24
        '
        Me.lblC24.AutoSize = True
        Me.lblC24.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblC24.Location = New System.Drawing.Point(114, 44)
        Me.lblC24.Margin = New System.Windows.Forms.Padding(0)
        Me.lblC24.Name = "lblC24"
        Me.lblC24.Size = New System.Drawing.Size(19, 28)
        Me.lblC24.TabIndex = 4
        Me.lblC24.Text = "C"
        Me.lblC24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblM24
        '
        Me.lblM24.AutoSize = True
        Me.lblM24.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblM24.Location = New System.Drawing.Point(114, 73)
        Me.lblM24.Margin = New System.Windows.Forms.Padding(0)
        Me.lblM24.Name = "lblM24"
        Me.lblM24.Size = New System.Drawing.Size(19, 28)
        Me.lblM24.TabIndex = 5
        Me.lblM24.Text = "M"
        Me.lblM24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMID24
        '
        Me.lblMID24.AutoSize = True
        Me.lblMID24.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMID24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMID24.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMID24.Location = New System.Drawing.Point(134, 15)
        Me.lblMID24.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMID24.Name = "lblMID24"
        Me.lblMID24.Size = New System.Drawing.Size(29, 28)
        Me.lblMID24.TabIndex = 6
        Me.lblMID24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIC24
        '
        Me.lblMIC24.AutoSize = True
        Me.lblMIC24.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIC24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIC24.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIC24.Location = New System.Drawing.Point(134, 44)
        Me.lblMIC24.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIC24.Name = "lblMIC24"
        Me.lblMIC24.Size = New System.Drawing.Size(29, 28)
        Me.lblMIC24.TabIndex = 7
        Me.lblMIC24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIM24
        '
        Me.lblMIM24.AutoSize = True
        Me.lblMIM24.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIM24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIM24.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIM24.Location = New System.Drawing.Point(134, 73)
        Me.lblMIM24.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIM24.Name = "lblMIM24"
        Me.lblMIM24.Size = New System.Drawing.Size(29, 28)
        Me.lblMIM24.TabIndex = 8
        Me.lblMIM24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmIntercambiarTA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1118, 523)
        Me.Controls.Add(Me.tlpMenus)
        Me.Controls.Add(Me.btnGuardarCambiosMD)
        Me.Controls.Add(Me.btnVistaPrevia)
        Me.Controls.Add(Me.btnLimpiar)
        Me.Controls.Add(Me.btnGuardarCambiosTA)
        Me.Controls.Add(Me.btnGuardarSinIntercambio)
        Me.Controls.Add(Me.gbxRegimenTiempoAlimentacion)
        Me.Controls.Add(Me.lblIndicadores)
        Me.Controls.Add(Me.gbxMinutasDesarrolladas)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmIntercambiarTA"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Intrecambiar Tiempos de Alimentación"
        Me.gbxMinutasDesarrolladas.ResumeLayout(False)
        CType(Me.dgvMinutasDesarrolladas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxRegimenTiempoAlimentacion.ResumeLayout(False)
        Me.tlpMenus.ResumeLayout(False)
        Me.tlpMenu40.ResumeLayout(False)
        Me.tlpMenu40.PerformLayout()
        Me.tlpMenu39.ResumeLayout(False)
        Me.tlpMenu39.PerformLayout()
        Me.tlpMenu38.ResumeLayout(False)
        Me.tlpMenu38.PerformLayout()
        Me.tlpMenu37.ResumeLayout(False)
        Me.tlpMenu37.PerformLayout()
        Me.tlpMenu36.ResumeLayout(False)
        Me.tlpMenu36.PerformLayout()
        Me.tlpMenu35.ResumeLayout(False)
        Me.tlpMenu35.PerformLayout()
        Me.tlpMenu34.ResumeLayout(False)
        Me.tlpMenu34.PerformLayout()
        Me.tlpMenu33.ResumeLayout(False)
        Me.tlpMenu33.PerformLayout()
        Me.tlpMenu32.ResumeLayout(False)
        Me.tlpMenu32.PerformLayout()
        Me.tlpMenu31.ResumeLayout(False)
        Me.tlpMenu31.PerformLayout()
        Me.tlpMenu30.ResumeLayout(False)
        Me.tlpMenu30.PerformLayout()
        Me.tlpMenu29.ResumeLayout(False)
        Me.tlpMenu29.PerformLayout()
        Me.tlpMenu28.ResumeLayout(False)
        Me.tlpMenu28.PerformLayout()
        Me.tlpMenu27.ResumeLayout(False)
        Me.tlpMenu27.PerformLayout()
        Me.tlpMenu26.ResumeLayout(False)
        Me.tlpMenu26.PerformLayout()
        Me.tlpMenu25.ResumeLayout(False)
        Me.tlpMenu25.PerformLayout()
        Me.tlpMenu1.ResumeLayout(False)
        Me.tlpMenu1.PerformLayout()
        Me.tlpMenu2.ResumeLayout(False)
        Me.tlpMenu2.PerformLayout()
        Me.tlpMenu3.ResumeLayout(False)
        Me.tlpMenu3.PerformLayout()
        Me.tlpMenu4.ResumeLayout(False)
        Me.tlpMenu4.PerformLayout()
        Me.tlpMenu5.ResumeLayout(False)
        Me.tlpMenu5.PerformLayout()
        Me.tlpMenu6.ResumeLayout(False)
        Me.tlpMenu6.PerformLayout()
        Me.tlpMenu7.ResumeLayout(False)
        Me.tlpMenu7.PerformLayout()
        Me.tlpMenu8.ResumeLayout(False)
        Me.tlpMenu8.PerformLayout()
        Me.tlpMenu9.ResumeLayout(False)
        Me.tlpMenu9.PerformLayout()
        Me.tlpMenu10.ResumeLayout(False)
        Me.tlpMenu10.PerformLayout()
        Me.tlpMenu11.ResumeLayout(False)
        Me.tlpMenu11.PerformLayout()
        Me.tlpMenu12.ResumeLayout(False)
        Me.tlpMenu12.PerformLayout()
        Me.tlpMenu13.ResumeLayout(False)
        Me.tlpMenu13.PerformLayout()
        Me.tlpMenu14.ResumeLayout(False)
        Me.tlpMenu14.PerformLayout()
        Me.tlpMenu15.ResumeLayout(False)
        Me.tlpMenu15.PerformLayout()
        Me.tlpMenu16.ResumeLayout(False)
        Me.tlpMenu16.PerformLayout()
        Me.tlpMenu17.ResumeLayout(False)
        Me.tlpMenu17.PerformLayout()
        Me.tlpMenu18.ResumeLayout(False)
        Me.tlpMenu18.PerformLayout()
        Me.tlpMenu19.ResumeLayout(False)
        Me.tlpMenu19.PerformLayout()
        Me.tlpMenu20.ResumeLayout(False)
        Me.tlpMenu20.PerformLayout()
        Me.tlpMenu21.ResumeLayout(False)
        Me.tlpMenu21.PerformLayout()
        Me.tlpMenu22.ResumeLayout(False)
        Me.tlpMenu22.PerformLayout()
        Me.tlpMenu23.ResumeLayout(False)
        Me.tlpMenu23.PerformLayout()
        Me.tlpMenu24.ResumeLayout(False)
        Me.tlpMenu24.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


End Class
