Partial Class frmIntercambiarTA
    Inherits AbstractForm

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart6()
        Me.tlpMenu15.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tlpMenu15.Controls.Add(Me.lblNumeroMenu15, 0, 0)
        Me.tlpMenu15.Controls.Add(Me.lblKilocaloriasMenu15, 0, 4)
        Me.tlpMenu15.Controls.Add(Me.lblPlatillosMenu15, 0, 1)
        Me.tlpMenu15.Controls.Add(Me.lblD15, 1, 1)
        Me.tlpMenu15.Controls.Add(Me.lblC15, 1, 2)
        Me.tlpMenu15.Controls.Add(Me.lblM15, 1, 3)
        Me.tlpMenu15.Controls.Add(Me.lblMID15, 2, 1)
        Me.tlpMenu15.Controls.Add(Me.lblMIC15, 2, 2)
        Me.tlpMenu15.Controls.Add(Me.lblMIM15, 2, 3)
        Me.tlpMenu15.Location = New System.Drawing.Point(656, 238)
        Me.tlpMenu15.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMenu15.Name = "tlpMenu15"
        Me.tlpMenu15.RowCount = 5
        Me.tlpMenu15.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu15.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu15.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu15.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu15.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu15.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMenu15.Size = New System.Drawing.Size(164, 119)
        Me.tlpMenu15.TabIndex = 14
        '
        'lblNumeroMenu15
        '
        Me.lblNumeroMenu15.AutoSize = True
        Me.tlpMenu15.SetColumnSpan(Me.lblNumeroMenu15, 3)
        Me.lblNumeroMenu15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumeroMenu15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroMenu15.ForeColor = System.Drawing.Color.FromArgb(192, 0, 0)
        Me.lblNumeroMenu15.Location = New System.Drawing.Point(1, 1)
        Me.lblNumeroMenu15.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNumeroMenu15.Name = "lblNumeroMenu15"
        Me.lblNumeroMenu15.Size = New System.Drawing.Size(162, 13)
        Me.lblNumeroMenu15.TabIndex = 0
        Me.lblNumeroMenu15.Text = "Menú 15"
        Me.lblNumeroMenu15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKilocaloriasMenu15
        '
        Me.lblKilocaloriasMenu15.AutoSize = True
        Me.tlpMenu15.SetColumnSpan(Me.lblKilocaloriasMenu15, 3)
        Me.lblKilocaloriasMenu15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKilocaloriasMenu15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKilocaloriasMenu15.Location = New System.Drawing.Point(1, 102)
        Me.lblKilocaloriasMenu15.Margin = New System.Windows.Forms.Padding(0)
        Me.lblKilocaloriasMenu15.Name = "lblKilocaloriasMenu15"
        Me.lblKilocaloriasMenu15.Size = New System.Drawing.Size(162, 16)
        Me.lblKilocaloriasMenu15.TabIndex = 1
        Me.lblKilocaloriasMenu15.Text = "Kilocalorías: 0"
        Me.lblKilocaloriasMenu15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlatillosMenu15
        '
        Me.lblPlatillosMenu15.AutoSize = True
        Me.lblPlatillosMenu15.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPlatillosMenu15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPlatillosMenu15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblPlatillosMenu15.Location = New System.Drawing.Point(1, 15)
        Me.lblPlatillosMenu15.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPlatillosMenu15.Name = "lblPlatillosMenu15"
        Me.tlpMenu15.SetRowSpan(Me.lblPlatillosMenu15, 3)
        Me.lblPlatillosMenu15.Size = New System.Drawing.Size(112, 86)
        Me.lblPlatillosMenu15.TabIndex = 2
        Me.lblPlatillosMenu15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblD15
        '
        Me.lblD15.AutoSize = True
        Me.lblD15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD15.Location = New System.Drawing.Point(114, 15)
        Me.lblD15.Margin = New System.Windows.Forms.Padding(0)
        Me.lblD15.Name = "lblD15"
        Me.lblD15.Size = New System.Drawing.Size(19, 28)
        Me.lblD15.TabIndex = 3
        Me.lblD15.Text = "D"
        Me.lblD15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblC15
        '
        Me.lblC15.AutoSize = True
        Me.lblC15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblC15.Location = New System.Drawing.Point(114, 44)
        Me.lblC15.Margin = New System.Windows.Forms.Padding(0)
        Me.lblC15.Name = "lblC15"
        Me.lblC15.Size = New System.Drawing.Size(19, 28)
        Me.lblC15.TabIndex = 4
        Me.lblC15.Text = "C"
        Me.lblC15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblM15
        '
        Me.lblM15.AutoSize = True
        Me.lblM15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblM15.Location = New System.Drawing.Point(114, 73)
        Me.lblM15.Margin = New System.Windows.Forms.Padding(0)
        Me.lblM15.Name = "lblM15"
        Me.lblM15.Size = New System.Drawing.Size(19, 28)
        Me.lblM15.TabIndex = 5
        Me.lblM15.Text = "M"
        Me.lblM15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMID15
        '
        Me.lblMID15.AutoSize = True
        Me.lblMID15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMID15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMID15.ForeColor = System.Drawing.Color.FromArgb(0, 192, 0)
        Me.lblMID15.Location = New System.Drawing.Point(134, 15)
        Me.lblMID15.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMID15.Name = "lblMID15"
        Me.lblMID15.Size = New System.Drawing.Size(29, 28)
        Me.lblMID15.TabIndex = 6
        Me.lblMID15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIC15
        '
        Me.lblMIC15.AutoSize = True
        Me.lblMIC15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIC15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIC15.ForeColor = System.Drawing.Color.FromArgb(0, 192, 0)
        Me.lblMIC15.Location = New System.Drawing.Point(134, 44)
        Me.lblMIC15.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIC15.Name = "lblMIC15"
        Me.lblMIC15.Size = New System.Drawing.Size(29, 28)
        Me.lblMIC15.TabIndex = 7
        Me.lblMIC15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIM15
        '
        Me.lblMIM15.AutoSize = True
        Me.lblMIM15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIM15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIM15.ForeColor = System.Drawing.Color.FromArgb(0, 192, 0)
        Me.lblMIM15.Location = New System.Drawing.Point(134, 73)
        Me.lblMIM15.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIM15.Name = "lblMIM15"
        Me.lblMIM15.Size = New System.Drawing.Size(29, 28)
        Me.lblMIM15.TabIndex = 8
        Me.lblMIM15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpMenu16
        '
        Me.tlpMenu16.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Single
        Me.tlpMenu16.ColumnCount = 3
        Me.tlpMenu16.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tlpMenu16.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.tlpMenu16.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tlpMenu16.Controls.Add(Me.lblNumeroMenu16, 0, 0)
        Me.tlpMenu16.Controls.Add(Me.lblKilocaloriasMenu16, 0, 4)
        Me.tlpMenu16.Controls.Add(Me.lblPlatillosMenu16, 0, 1)
        Me.tlpMenu16.Controls.Add(Me.lblD16, 1, 1)
        Me.tlpMenu16.Controls.Add(Me.lblC16, 1, 2)
        Me.tlpMenu16.Controls.Add(Me.lblM16, 1, 3)
        Me.tlpMenu16.Controls.Add(Me.lblMID16, 2, 1)
        Me.tlpMenu16.Controls.Add(Me.lblMIC16, 2, 2)
        Me.tlpMenu16.Controls.Add(Me.lblMIM16, 2, 3)
        Me.tlpMenu16.Location = New System.Drawing.Point(0, 357)
        Me.tlpMenu16.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMenu16.Name = "tlpMenu16"
        Me.tlpMenu16.RowCount = 5
        Me.tlpMenu16.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu16.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu16.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu16.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu16.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu16.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMenu16.Size = New System.Drawing.Size(164, 119)
        Me.tlpMenu16.TabIndex = 15
        '
        'lblNumeroMenu16
        '
        Me.lblNumeroMenu16.AutoSize = True
        Me.tlpMenu16.SetColumnSpan(Me.lblNumeroMenu16, 3)
        Me.lblNumeroMenu16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumeroMenu16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroMenu16.ForeColor = System.Drawing.Color.FromArgb(192, 0, 0)
        Me.lblNumeroMenu16.Location = New System.Drawing.Point(1, 1)
        Me.lblNumeroMenu16.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNumeroMenu16.Name = "lblNumeroMenu16"
        Me.lblNumeroMenu16.Size = New System.Drawing.Size(162, 13)
        Me.lblNumeroMenu16.TabIndex = 0
        Me.lblNumeroMenu16.Text = "Menú 16"
        Me.lblNumeroMenu16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKilocaloriasMenu16
        '
        Me.lblKilocaloriasMenu16.AutoSize = True
        Me.tlpMenu16.SetColumnSpan(Me.lblKilocaloriasMenu16, 3)
        Me.lblKilocaloriasMenu16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKilocaloriasMenu16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKilocaloriasMenu16.Location = New System.Drawing.Point(1, 102)
        Me.lblKilocaloriasMenu16.Margin = New System.Windows.Forms.Padding(0)
        Me.lblKilocaloriasMenu16.Name = "lblKilocaloriasMenu16"
        Me.lblKilocaloriasMenu16.Size = New System.Drawing.Size(162, 16)
        Me.lblKilocaloriasMenu16.TabIndex = 1
        Me.lblKilocaloriasMenu16.Text = "Kilocalorías: 0"
        Me.lblKilocaloriasMenu16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlatillosMenu16
        '
        Me.lblPlatillosMenu16.AutoSize = True
        Me.lblPlatillosMenu16.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPlatillosMenu16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPlatillosMenu16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblPlatillosMenu16.Location = New System.Drawing.Point(1, 15)
        Me.lblPlatillosMenu16.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPlatillosMenu16.Name = "lblPlatillosMenu16"
        Me.tlpMenu16.SetRowSpan(Me.lblPlatillosMenu16, 3)
        Me.lblPlatillosMenu16.Size = New System.Drawing.Size(112, 86)
        Me.lblPlatillosMenu16.TabIndex = 2
        Me.lblPlatillosMenu16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblD16
        '
        Me.lblD16.AutoSize = True
        Me.lblD16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD16.Location = New System.Drawing.Point(114, 15)
        Me.lblD16.Margin = New System.Windows.Forms.Padding(0)
        Me.lblD16.Name = "lblD16"
        Me.lblD16.Size = New System.Drawing.Size(19, 28)
        Me.lblD16.TabIndex = 3
        Me.lblD16.Text = "D"
        Me.lblD16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblC16
        '
        Me.lblC16.AutoSize = True
        Me.lblC16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblC16.Location = New System.Drawing.Point(114, 44)
        Me.lblC16.Margin = New System.Windows.Forms.Padding(0)
        Me.lblC16.Name = "lblC16"
        Me.lblC16.Size = New System.Drawing.Size(19, 28)
        Me.lblC16.TabIndex = 4
        Me.lblC16.Text = "C"
        Me.lblC16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblM16
        '
        Me.lblM16.AutoSize = True
        Me.lblM16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblM16.Location = New System.Drawing.Point(114, 73)
        Me.lblM16.Margin = New System.Windows.Forms.Padding(0)
        Me.lblM16.Name = "lblM16"
        Me.lblM16.Size = New System.Drawing.Size(19, 28)
        Me.lblM16.TabIndex = 5
        Me.lblM16.Text = "M"
        Me.lblM16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMID16
        '
        Me.lblMID16.AutoSize = True
        Me.lblMID16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMID16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMID16.ForeColor = System.Drawing.Color.FromArgb(0, 192, 0)
        Me.lblMID16.Location = New System.Drawing.Point(134, 15)
        Me.lblMID16.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMID16.Name = "lblMID16"
        Me.lblMID16.Size = New System.Drawing.Size(29, 28)
        Me.lblMID16.TabIndex = 6
        Me.lblMID16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIC16
        '
        Me.lblMIC16.AutoSize = True
        Me.lblMIC16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIC16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIC16.ForeColor = System.Drawing.Color.FromArgb(0, 192, 0)
        Me.lblMIC16.Location = New System.Drawing.Point(134, 44)
        Me.lblMIC16.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIC16.Name = "lblMIC16"
        Me.lblMIC16.Size = New System.Drawing.Size(29, 28)
        Me.lblMIC16.TabIndex = 7
        Me.lblMIC16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIM16
        '
        Me.lblMIM16.AutoSize = True
        Me.lblMIM16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIM16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIM16.ForeColor = System.Drawing.Color.FromArgb(0, 192, 0)
        Me.lblMIM16.Location = New System.Drawing.Point(134, 73)
        Me.lblMIM16.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIM16.Name = "lblMIM16"
        Me.lblMIM16.Size = New System.Drawing.Size(29, 28)
        Me.lblMIM16.TabIndex = 8
        Me.lblMIM16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpMenu17
        '
        Me.tlpMenu17.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Single
        Me.tlpMenu17.ColumnCount = 3
        Me.tlpMenu17.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tlpMenu17.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.tlpMenu17.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tlpMenu17.Controls.Add(Me.lblNumeroMenu17, 0, 0)
        Me.tlpMenu17.Controls.Add(Me.lblKilocaloriasMenu17, 0, 4)
        Me.tlpMenu17.Controls.Add(Me.lblPlatillosMenu17, 0, 1)
        Me.tlpMenu17.Controls.Add(Me.lblD17, 1, 1)
        Me.tlpMenu17.Controls.Add(Me.lblC17, 1, 2)
        Me.tlpMenu17.Controls.Add(Me.lblM17, 1, 3)
        Me.tlpMenu17.Controls.Add(Me.lblMID17, 2, 1)
        Me.tlpMenu17.Controls.Add(Me.lblMIC17, 2, 2)
        Me.tlpMenu17.Controls.Add(Me.lblMIM17, 2, 3)
        Me.tlpMenu17.Location = New System.Drawing.Point(164, 357)
        Me.tlpMenu17.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMenu17.Name = "tlpMenu17"
        Me.tlpMenu17.RowCount = 5
        Me.tlpMenu17.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu17.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu17.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu17.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu17.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu17.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMenu17.Size = New System.Drawing.Size(164, 119)
        Me.tlpMenu17.TabIndex = 16
        '
        'lblNumeroMenu17
        '
        Me.lblNumeroMenu17.AutoSize = True
        Me.tlpMenu17.SetColumnSpan(Me.lblNumeroMenu17, 3)
        Me.lblNumeroMenu17.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumeroMenu17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroMenu17.ForeColor = System.Drawing.Color.FromArgb(192, 0, 0)
        Me.lblNumeroMenu17.Location = New System.Drawing.Point(1, 1)
        Me.lblNumeroMenu17.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNumeroMenu17.Name = "lblNumeroMenu17"
        Me.lblNumeroMenu17.Size = New System.Drawing.Size(162, 13)
        Me.lblNumeroMenu17.TabIndex = 0
        Me.lblNumeroMenu17.Text = "Menú 17"
        Me.lblNumeroMenu17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKilocaloriasMenu17
        '
        Me.lblKilocaloriasMenu17.AutoSize = True
        Me.tlpMenu17.SetColumnSpan(Me.lblKilocaloriasMenu17, 3)
        Me.lblKilocaloriasMenu17.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKilocaloriasMenu17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKilocaloriasMenu17.Location = New System.Drawing.Point(1, 102)
        Me.lblKilocaloriasMenu17.Margin = New System.Windows.Forms.Padding(0)
        Me.lblKilocaloriasMenu17.Name = "lblKilocaloriasMenu17"
        Me.lblKilocaloriasMenu17.Size = New System.Drawing.Size(162, 16)
        Me.lblKilocaloriasMenu17.TabIndex = 1
        Me.lblKilocaloriasMenu17.Text = "Kilocalorías: 0"
        Me.lblKilocaloriasMenu17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlatillosMenu17
        '
        Me.lblPlatillosMenu17.AutoSize = True
        Me.lblPlatillosMenu17.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPlatillosMenu17.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPlatillosMenu17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblPlatillosMenu17.Location = New System.Drawing.Point(1, 15)
        Me.lblPlatillosMenu17.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPlatillosMenu17.Name = "lblPlatillosMenu17"
        Me.tlpMenu17.SetRowSpan(Me.lblPlatillosMenu17, 3)
        Me.lblPlatillosMenu17.Size = New System.Drawing.Size(112, 86)
        Me.lblPlatillosMenu17.TabIndex = 2
        Me.lblPlatillosMenu17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblD17
        '
        Me.lblD17.AutoSize = True
        Me.lblD17.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD17.Location = New System.Drawing.Point(114, 15)
        Me.lblD17.Margin = New System.Windows.Forms.Padding(0)
        Me.lblD17.Name = "lblD17"
        Me.lblD17.Size = New System.Drawing.Size(19, 28)
        Me.lblD17.TabIndex = 3
        Me.lblD17.Text = "D"
        Me.lblD17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblC17
        '
        Me.lblC17.AutoSize = True
        Me.lblC17.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblC17.Location = New System.Drawing.Point(114, 44)
        Me.lblC17.Margin = New System.Windows.Forms.Padding(0)
        Me.lblC17.Name = "lblC17"
        Me.lblC17.Size = New System.Drawing.Size(19, 28)
        Me.lblC17.TabIndex = 4
        Me.lblC17.Text = "C"
        Me.lblC17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblM17
        '
        Me.lblM17.AutoSize = True
        Me.lblM17.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblM17.Location = New System.Drawing.Point(114, 73)
        Me.lblM17.Margin = New System.Windows.Forms.Padding(0)
        Me.lblM17.Name = "lblM17"
        Me.lblM17.Size = New System.Drawing.Size(19, 28)
        Me.lblM17.TabIndex = 5
        Me.lblM17.Text = "M"
        Me.lblM17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMID17
        '
        Me.lblMID17.AutoSize = True
        Me.lblMID17.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMID17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMID17.ForeColor = System.Drawing.Color.FromArgb(0, 192, 0)
        Me.lblMID17.Location = New System.Drawing.Point(134, 15)
        Me.lblMID17.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMID17.Name = "lblMID17"
        Me.lblMID17.Size = New System.Drawing.Size(29, 28)
        Me.lblMID17.TabIndex = 6
        Me.lblMID17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIC17
        '
        Me.lblMIC17.AutoSize = True
        Me.lblMIC17.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIC17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIC17.ForeColor = System.Drawing.Color.FromArgb(0, 192, 0)
        Me.lblMIC17.Location = New System.Drawing.Point(134, 44)
        Me.lblMIC17.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIC17.Name = "lblMIC17"
        Me.lblMIC17.Size = New System.Drawing.Size(29, 28)
        Me.lblMIC17.TabIndex = 7
        Me.lblMIC17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIM17
        '
        Me.lblMIM17.AutoSize = True
        Me.lblMIM17.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIM17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIM17.ForeColor = System.Drawing.Color.FromArgb(0, 192, 0)
        Me.lblMIM17.Location = New System.Drawing.Point(134, 73)
        Me.lblMIM17.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIM17.Name = "lblMIM17"
        Me.lblMIM17.Size = New System.Drawing.Size(29, 28)
        Me.lblMIM17.TabIndex = 8
        Me.lblMIM17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpMenu18
        '
        Me.tlpMenu18.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Single
        Me.tlpMenu18.ColumnCount = 3
        Me.tlpMenu18.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tlpMenu18.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.tlpMenu18.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tlpMenu18.Controls.Add(Me.lblNumeroMenu18, 0, 0)
        Me.tlpMenu18.Controls.Add(Me.lblKilocaloriasMenu18, 0, 4)
        Me.tlpMenu18.Controls.Add(Me.lblPlatillosMenu18, 0, 1)
        Me.tlpMenu18.Controls.Add(Me.lblD18, 1, 1)
        Me.tlpMenu18.Controls.Add(Me.lblC18, 1, 2)
        Me.tlpMenu18.Controls.Add(Me.lblM18, 1, 3)
        Me.tlpMenu18.Controls.Add(Me.lblMID18, 2, 1)
        Me.tlpMenu18.Controls.Add(Me.lblMIC18, 2, 2)
        Me.tlpMenu18.Controls.Add(Me.lblMIM18, 2, 3)
        Me.tlpMenu18.Location = New System.Drawing.Point(328, 357)
        Me.tlpMenu18.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMenu18.Name = "tlpMenu18"
        Me.tlpMenu18.RowCount = 5
        Me.tlpMenu18.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu18.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu18.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu18.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu18.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu18.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMenu18.Size = New System.Drawing.Size(164, 119)
        Me.tlpMenu18.TabIndex = 17
        '
        'lblNumeroMenu18
        '
        Me.lblNumeroMenu18.AutoSize = True
        Me.tlpMenu18.SetColumnSpan(Me.lblNumeroMenu18, 3)
        Me.lblNumeroMenu18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumeroMenu18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroMenu18.ForeColor = System.Drawing.Color.FromArgb(192, 0, 0)
        Me.lblNumeroMenu18.Location = New System.Drawing.Point(1, 1)
        Me.lblNumeroMenu18.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNumeroMenu18.Name = "lblNumeroMenu18"
        Me.lblNumeroMenu18.Size = New System.Drawing.Size(162, 13)
        Me.lblNumeroMenu18.TabIndex = 0
        Me.lblNumeroMenu18.Text = "Menú 18"
        Me.lblNumeroMenu18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKilocaloriasMenu18
        '
        Me.lblKilocaloriasMenu18.AutoSize = True
        Me.tlpMenu18.SetColumnSpan(Me.lblKilocaloriasMenu18, 3)
        Me.lblKilocaloriasMenu18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKilocaloriasMenu18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKilocaloriasMenu18.Location = New System.Drawing.Point(1, 102)
        Me.lblKilocaloriasMenu18.Margin = New System.Windows.Forms.Padding(0)
        Me.lblKilocaloriasMenu18.Name = "lblKilocaloriasMenu18"
        Me.lblKilocaloriasMenu18.Size = New System.Drawing.Size(162, 16)
        Me.lblKilocaloriasMenu18.TabIndex = 1
        Me.lblKilocaloriasMenu18.Text = "Kilocalorías: 0"
        Me.lblKilocaloriasMenu18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlatillosMenu18
        '
        Me.lblPlatillosMenu18.AutoSize = True
        Me.lblPlatillosMenu18.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPlatillosMenu18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPlatillosMenu18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblPlatillosMenu18.Location = New System.Drawing.Point(1, 15)
        Me.lblPlatillosMenu18.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPlatillosMenu18.Name = "lblPlatillosMenu18"
        Me.tlpMenu18.SetRowSpan(Me.lblPlatillosMenu18, 3)
        Me.lblPlatillosMenu18.Size = New System.Drawing.Size(112, 86)
        Me.lblPlatillosMenu18.TabIndex = 2
        Me.lblPlatillosMenu18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblD18
        '
        Me.lblD18.AutoSize = True
        Me.lblD18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD18.Location = New System.Drawing.Point(114, 15)
        Me.lblD18.Margin = New System.Windows.Forms.Padding(0)
        Me.lblD18.Name = "lblD18"
        Me.lblD18.Size = New System.Drawing.Size(19, 28)
        Me.lblD18.TabIndex = 3
        Me.lblD18.Text = "D"
        Me.lblD18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblC18
        '
        Me.lblC18.AutoSize = True
        Me.lblC18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblC18.Location = New System.Drawing.Point(114, 44)
        Me.lblC18.Margin = New System.Windows.Forms.Padding(0)
        Me.lblC18.Name = "lblC18"
        Me.lblC18.Size = New System.Drawing.Size(19, 28)
        Me.lblC18.TabIndex = 4
        Me.lblC18.Text = "C"
        Me.lblC18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblM18
        '
        Me.lblM18.AutoSize = True
        Me.lblM18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblM18.Location = New System.Drawing.Point(114, 73)
        Me.lblM18.Margin = New System.Windows.Forms.Padding(0)
        Me.lblM18.Name = "lblM18"
        Me.lblM18.Size = New System.Drawing.Size(19, 28)
        Me.lblM18.TabIndex = 5
        Me.lblM18.Text = "M"
        Me.lblM18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMID18
        '
        Me.lblMID18.AutoSize = True
        Me.lblMID18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMID18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMID18.ForeColor = System.Drawing.Color.FromArgb(0, 192, 0)
        Me.lblMID18.Location = New System.Drawing.Point(134, 15)
        Me.lblMID18.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMID18.Name = "lblMID18"
        Me.lblMID18.Size = New System.Drawing.Size(29, 28)
        Me.lblMID18.TabIndex = 6
        Me.lblMID18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIC18
        '
        Me.lblMIC18.AutoSize = True
        Me.lblMIC18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIC18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIC18.ForeColor = System.Drawing.Color.FromArgb(0, 192, 0)
        Me.lblMIC18.Location = New System.Drawing.Point(134, 44)
        Me.lblMIC18.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIC18.Name = "lblMIC18"
        Me.lblMIC18.Size = New System.Drawing.Size(29, 28)
        Me.lblMIC18.TabIndex = 7
        Me.lblMIC18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIM18
        '
        Me.lblMIM18.AutoSize = True
        Me.lblMIM18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIM18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIM18.ForeColor = System.Drawing.Color.FromArgb(0, 192, 0)
        Me.lblMIM18.Location = New System.Drawing.Point(134, 73)
        Me.lblMIM18.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIM18.Name = "lblMIM18"
        Me.lblMIM18.Size = New System.Drawing.Size(29, 28)
        Me.lblMIM18.TabIndex = 8
        Me.lblMIM18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpMenu19
        '
        Me.tlpMenu19.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Single
        Me.tlpMenu19.ColumnCount = 3
        Me.tlpMenu19.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tlpMenu19.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.tlpMenu19.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tlpMenu19.Controls.Add(Me.lblNumeroMenu19, 0, 0)
        Me.tlpMenu19.Controls.Add(Me.lblKilocaloriasMenu19, 0, 4)
        Me.tlpMenu19.Controls.Add(Me.lblPlatillosMenu19, 0, 1)
        Me.tlpMenu19.Controls.Add(Me.lblD19, 1, 1)
        Me.tlpMenu19.Controls.Add(Me.lblC19, 1, 2)
        Me.tlpMenu19.Controls.Add(Me.lblM19, 1, 3)
        Me.tlpMenu19.Controls.Add(Me.lblMID19, 2, 1)
        Me.tlpMenu19.Controls.Add(Me.lblMIC19, 2, 2)
        Me.tlpMenu19.Controls.Add(Me.lblMIM19, 2, 3)
        Me.tlpMenu19.Location = New System.Drawing.Point(492, 357)
        Me.tlpMenu19.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMenu19.Name = "tlpMenu19"
        Me.tlpMenu19.RowCount = 5
        Me.tlpMenu19.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu19.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu19.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu19.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu19.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu19.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMenu19.Size = New System.Drawing.Size(164, 119)
        Me.tlpMenu19.TabIndex = 18
        '
        'lblNumeroMenu19
        '
        Me.lblNumeroMenu19.AutoSize = True
        Me.tlpMenu19.SetColumnSpan(Me.lblNumeroMenu19, 3)
        Me.lblNumeroMenu19.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumeroMenu19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroMenu19.ForeColor = System.Drawing.Color.FromArgb(192, 0, 0)
        Me.lblNumeroMenu19.Location = New System.Drawing.Point(1, 1)
        Me.lblNumeroMenu19.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNumeroMenu19.Name = "lblNumeroMenu19"
        Me.lblNumeroMenu19.Size = New System.Drawing.Size(162, 13)
        Me.lblNumeroMenu19.TabIndex = 0
        Me.lblNumeroMenu19.Text = "Menú 19"
        Me.lblNumeroMenu19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKilocaloriasMenu19
        '
        Me.lblKilocaloriasMenu19.AutoSize = True
        Me.tlpMenu19.SetColumnSpan(Me.lblKilocaloriasMenu19, 3)
        Me.lblKilocaloriasMenu19.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKilocaloriasMenu19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKilocaloriasMenu19.Location = New System.Drawing.Point(1, 102)
        Me.lblKilocaloriasMenu19.Margin = New System.Windows.Forms.Padding(0)
        Me.lblKilocaloriasMenu19.Name = "lblKilocaloriasMenu19"
        Me.lblKilocaloriasMenu19.Size = New System.Drawing.Size(162, 16)
        Me.lblKilocaloriasMenu19.TabIndex = 1
        Me.lblKilocaloriasMenu19.Text = "Kilocalorías: 0"
        Me.lblKilocaloriasMenu19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlatillosMenu19
        '
        Me.lblPlatillosMenu19.AutoSize = True
        Me.lblPlatillosMenu19.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPlatillosMenu19.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPlatillosMenu19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblPlatillosMenu19.Location = New System.Drawing.Point(1, 15)
        Me.lblPlatillosMenu19.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPlatillosMenu19.Name = "lblPlatillosMenu19"
        Me.tlpMenu19.SetRowSpan(Me.lblPlatillosMenu19, 3)
        Me.lblPlatillosMenu19.Size = New System.Drawing.Size(112, 86)
        Me.lblPlatillosMenu19.TabIndex = 2
        Me.lblPlatillosMenu19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblD19
        '
        Me.lblD19.AutoSize = True
        Me.lblD19.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD19.Location = New System.Drawing.Point(114, 15)
        Me.lblD19.Margin = New System.Windows.Forms.Padding(0)
        Me.lblD19.Name = "lblD19"
        Me.lblD19.Size = New System.Drawing.Size(19, 28)
        Me.lblD19.TabIndex = 3
        Me.lblD19.Text = "D"
        Me.lblD19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblC19
        '
        Me.lblC19.AutoSize = True
        Me.lblC19.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblC19.Location = New System.Drawing.Point(114, 44)
        Me.lblC19.Margin = New System.Windows.Forms.Padding(0)
        Me.lblC19.Name = "lblC19"
        Me.lblC19.Size = New System.Drawing.Size(19, 28)
        Me.lblC19.TabIndex = 4
        Me.lblC19.Text = "C"
        Me.lblC19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblM19
        '
        Me.lblM19.AutoSize = True
        Me.lblM19.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblM19.Location = New System.Drawing.Point(114, 73)
        Me.lblM19.Margin = New System.Windows.Forms.Padding(0)
        Me.lblM19.Name = "lblM19"
        Me.lblM19.Size = New System.Drawing.Size(19, 28)
        Me.lblM19.TabIndex = 5
        Me.lblM19.Text = "M"
        Me.lblM19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMID19
        '
        Me.lblMID19.AutoSize = True
        Me.lblMID19.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMID19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMID19.ForeColor = System.Drawing.Color.FromArgb(0, 192, 0)
        Me.lblMID19.Location = New System.Drawing.Point(134, 15)
        Me.lblMID19.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMID19.Name = "lblMID19"
        Me.lblMID19.Size = New System.Drawing.Size(29, 28)
        Me.lblMID19.TabIndex = 6
        Me.lblMID19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIC19
        '
        Me.lblMIC19.AutoSize = True
        Me.lblMIC19.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIC19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIC19.ForeColor = System.Drawing.Color.FromArgb(0, 192, 0)
        Me.lblMIC19.Location = New System.Drawing.Point(134, 44)
        Me.lblMIC19.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIC19.Name = "lblMIC19"
        Me.lblMIC19.Size = New System.Drawing.Size(29, 28)
        Me.lblMIC19.TabIndex = 7
        Me.lblMIC19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIM19
        '
        Me.lblMIM19.AutoSize = True
        Me.lblMIM19.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIM19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIM19.ForeColor = System.Drawing.Color.FromArgb(0, 192, 0)
        Me.lblMIM19.Location = New System.Drawing.Point(134, 73)
        Me.lblMIM19.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIM19.Name = "lblMIM19"
        Me.lblMIM19.Size = New System.Drawing.Size(29, 28)
        Me.lblMIM19.TabIndex = 8
        Me.lblMIM19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpMenu20
        '
        Me.tlpMenu20.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Single
        Me.tlpMenu20.ColumnCount = 3
        Me.tlpMenu20.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tlpMenu20.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.tlpMenu20.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tlpMenu20.Controls.Add(Me.lblNumeroMenu20, 0, 0)
        Me.tlpMenu20.Controls.Add(Me.lblKilocaloriasMenu20, 0, 4)
        Me.tlpMenu20.Controls.Add(Me.lblPlatillosMenu20, 0, 1)
        Me.tlpMenu20.Controls.Add(Me.lblD20, 1, 1)
        Me.tlpMenu20.Controls.Add(Me.lblC20, 1, 2)
        Me.tlpMenu20.Controls.Add(Me.lblM20, 1, 3)
        Me.tlpMenu20.Controls.Add(Me.lblMID20, 2, 1)
        Me.tlpMenu20.Controls.Add(Me.lblMIC20, 2, 2)
        Me.tlpMenu20.Controls.Add(Me.lblMIM20, 2, 3)
        Me.tlpMenu20.Location = New System.Drawing.Point(656, 357)
        Me.tlpMenu20.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMenu20.Name = "tlpMenu20"
        Me.tlpMenu20.RowCount = 5
        Me.tlpMenu20.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu20.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu20.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu20.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu20.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu20.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMenu20.Size = New System.Drawing.Size(164, 119)
        Me.tlpMenu20.TabIndex = 19
        '
        'lblNumeroMenu20
        '
        Me.lblNumeroMenu20.AutoSize = True
        Me.tlpMenu20.SetColumnSpan(Me.lblNumeroMenu20, 3)
        Me.lblNumeroMenu20.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumeroMenu20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroMenu20.ForeColor = System.Drawing.Color.FromArgb(192, 0, 0)
        Me.lblNumeroMenu20.Location = New System.Drawing.Point(1, 1)
        Me.lblNumeroMenu20.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNumeroMenu20.Name = "lblNumeroMenu20"
        Me.lblNumeroMenu20.Size = New System.Drawing.Size(162, 13)
        Me.lblNumeroMenu20.TabIndex = 0
        Me.lblNumeroMenu20.Text = "Menú 20"
        Me.lblNumeroMenu20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKilocaloriasMenu20
        '
        Me.lblKilocaloriasMenu20.AutoSize = True
        Me.tlpMenu20.SetColumnSpan(Me.lblKilocaloriasMenu20, 3)
        Me.lblKilocaloriasMenu20.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKilocaloriasMenu20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKilocaloriasMenu20.Location = New System.Drawing.Point(1, 102)
        Me.lblKilocaloriasMenu20.Margin = New System.Windows.Forms.Padding(0)
        Me.lblKilocaloriasMenu20.Name = "lblKilocaloriasMenu20"
        Me.lblKilocaloriasMenu20.Size = New System.Drawing.Size(162, 16)
        Me.lblKilocaloriasMenu20.TabIndex = 1
        Me.lblKilocaloriasMenu20.Text = "Kilocalorías: 0"
        Me.lblKilocaloriasMenu20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlatillosMenu20
        '
        Me.lblPlatillosMenu20.AutoSize = True
        Me.lblPlatillosMenu20.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPlatillosMenu20.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPlatillosMenu20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblPlatillosMenu20.Location = New System.Drawing.Point(1, 15)
        Me.lblPlatillosMenu20.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPlatillosMenu20.Name = "lblPlatillosMenu20"
        Me.tlpMenu20.SetRowSpan(Me.lblPlatillosMenu20, 3)
        Me.lblPlatillosMenu20.Size = New System.Drawing.Size(112, 86)
        Me.lblPlatillosMenu20.TabIndex = 2
        Me.lblPlatillosMenu20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblD20
        '
        Me.lblD20.AutoSize = True
        Me.lblD20.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD20.Location = New System.Drawing.Point(114, 15)
        Me.lblD20.Margin = New System.Windows.Forms.Padding(0)
        Me.lblD20.Name = "lblD20"
        Me.lblD20.Size = New System.Drawing.Size(19, 28)
        Me.lblD20.TabIndex = 3
        Me.lblD20.Text = "D"
        Me.lblD20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblC20
        '
        Me.lblC20.AutoSize = True
        Me.lblC20.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblC20.Location = New System.Drawing.Point(114, 44)
        Me.lblC20.Margin = New System.Windows.Forms.Padding(0)
        Me.lblC20.Name = "lblC20"
        Me.lblC20.Size = New System.Drawing.Size(19, 28)
        Me.lblC20.TabIndex = 4
        Me.lblC20.Text = "C"
        Me.lblC20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblM20
        '
        Me.lblM20.AutoSize = True
        Me.lblM20.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblM20.Location = New System.Drawing.Point(114, 73)
        Me.lblM20.Margin = New System.Windows.Forms.Padding(0)
        Me.lblM20.Name = "lblM20"
        Me.lblM20.Size = New System.Drawing.Size(19, 28)
        Me.lblM20.TabIndex = 5
        Me.lblM20.Text = "M"
        Me.lblM20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMID20
        '
        Me.lblMID20.AutoSize = True
        Me.lblMID20.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMID20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMID20.ForeColor = System.Drawing.Color.FromArgb(0, 192, 0)
        Me.lblMID20.Location = New System.Drawing.Point(134, 15)
        Me.lblMID20.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMID20.Name = "lblMID20"
        Me.lblMID20.Size = New System.Drawing.Size(29, 28)
        Me.lblMID20.TabIndex = 6
        Me.lblMID20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIC20
        '
        Me.lblMIC20.AutoSize = True
        Me.lblMIC20.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIC20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIC20.ForeColor = System.Drawing.Color.FromArgb(0, 192, 0)
        Me.lblMIC20.Location = New System.Drawing.Point(134, 44)
        Me.lblMIC20.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIC20.Name = "lblMIC20"
        Me.lblMIC20.Size = New System.Drawing.Size(29, 28)
        Me.lblMIC20.TabIndex = 7
        Me.lblMIC20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIM20
        '
        Me.lblMIM20.AutoSize = True
        Me.lblMIM20.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIM20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIM20.ForeColor = System.Drawing.Color.FromArgb(0, 192, 0)
        Me.lblMIM20.Location = New System.Drawing.Point(134, 73)
        Me.lblMIM20.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIM20.Name = "lblMIM20"
        Me.lblMIM20.Size = New System.Drawing.Size(29, 28)
        Me.lblMIM20.TabIndex = 8
        Me.lblMIM20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpMenu21
        '
        Me.tlpMenu21.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Single
        Me.tlpMenu21.ColumnCount = 3
        Me.tlpMenu21.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tlpMenu21.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.tlpMenu21.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tlpMenu21.Controls.Add(Me.lblNumeroMenu21, 0, 0)
        Me.tlpMenu21.Controls.Add(Me.lblKilocaloriasMenu21, 0, 4)
        Me.tlpMenu21.Controls.Add(Me.lblPlatillosMenu21, 0, 1)
        Me.tlpMenu21.Controls.Add(Me.lblD21, 1, 1)
        Me.tlpMenu21.Controls.Add(Me.lblC21, 1, 2)
        Me.tlpMenu21.Controls.Add(Me.lblM21, 1, 3)
        Me.tlpMenu21.Controls.Add(Me.lblMID21, 2, 1)
        Me.tlpMenu21.Controls.Add(Me.lblMIC21, 2, 2)
        Me.tlpMenu21.Controls.Add(Me.lblMIM21, 2, 3)
        Me.tlpMenu21.Location = New System.Drawing.Point(0, 476)
        Me.tlpMenu21.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMenu21.Name = "tlpMenu21"
        Me.tlpMenu21.RowCount = 5
        Me.tlpMenu21.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu21.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu21.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu21.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu21.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu21.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMenu21.Size = New System.Drawing.Size(164, 119)
        Me.tlpMenu21.TabIndex = 20
        '
        'lblNumeroMenu21
        '
        Me.lblNumeroMenu21.AutoSize = True
        Me.tlpMenu21.SetColumnSpan(Me.lblNumeroMenu21, 3)
        Me.lblNumeroMenu21.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumeroMenu21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroMenu21.ForeColor = System.Drawing.Color.FromArgb(192, 0, 0)
        Me.lblNumeroMenu21.Location = New System.Drawing.Point(1, 1)
        Me.lblNumeroMenu21.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNumeroMenu21.Name = "lblNumeroMenu21"
        Me.lblNumeroMenu21.Size = New System.Drawing.Size(162, 13)
        Me.lblNumeroMenu21.TabIndex = 0
        Me.lblNumeroMenu21.Text = "Menú 21"
        Me.lblNumeroMenu21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKilocaloriasMenu21
        '
        Me.lblKilocaloriasMenu21.AutoSize = True
        Me.tlpMenu21.SetColumnSpan(Me.lblKilocaloriasMenu21, 3)
        Me.lblKilocaloriasMenu21.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKilocaloriasMenu21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKilocaloriasMenu21.Location = New System.Drawing.Point(1, 102)
        Me.lblKilocaloriasMenu21.Margin = New System.Windows.Forms.Padding(0)
        Me.lblKilocaloriasMenu21.Name = "lblKilocaloriasMenu21"
        Me.lblKilocaloriasMenu21.Size = New System.Drawing.Size(162, 16)
        Me.lblKilocaloriasMenu21.TabIndex = 1
        Me.lblKilocaloriasMenu21.Text = "Kilocalorías: 0"
        Me.lblKilocaloriasMenu21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlatillosMenu21
        '
        Me.lblPlatillosMenu21.AutoSize = True
        Me.lblPlatillosMenu21.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPlatillosMenu21.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPlatillosMenu21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblPlatillosMenu21.Location = New System.Drawing.Point(1, 15)
        Me.lblPlatillosMenu21.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPlatillosMenu21.Name = "lblPlatillosMenu21"
        Me.tlpMenu21.SetRowSpan(Me.lblPlatillosMenu21, 3)
        Me.lblPlatillosMenu21.Size = New System.Drawing.Size(112, 86)
        Me.lblPlatillosMenu21.TabIndex = 2
        Me.lblPlatillosMenu21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblD21
        '
        Me.lblD21.AutoSize = True
        Me.lblD21.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD21.Location = New System.Drawing.Point(114, 15)
        Me.lblD21.Margin = New System.Windows.Forms.Padding(0)
        Me.lblD21.Name = "lblD21"
        Me.lblD21.Size = New System.Drawing.Size(19, 28)
        Me.lblD21.TabIndex = 3
        Me.lblD21.Text = "D"
        Me.lblD21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblC21
        '
        Me.lblC21.AutoSize = True
        Me.lblC21.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblC21.Location = New System.Drawing.Point(114, 44)
        Me.lblC21.Margin = New System.Windows.Forms.Padding(0)
        Me.lblC21.Name = "lblC21"
        Me.lblC21.Size = New System.Drawing.Size(19, 28)
        Me.lblC21.TabIndex = 4
        Me.lblC21.Text = "C"
        Me.lblC21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblM21
        '
        Me.lblM21.AutoSize = True
        Me.lblM21.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblM21.Location = New System.Drawing.Point(114, 73)
        Me.lblM21.Margin = New System.Windows.Forms.Padding(0)
        Me.lblM21.Name = "lblM21"
        Me.lblM21.Size = New System.Drawing.Size(19, 28)
        Me.lblM21.TabIndex = 5
        Me.lblM21.Text = "M"
        Me.lblM21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMID21
        '
        Me.lblMID21.AutoSize = True
        Me.lblMID21.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMID21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMID21.ForeColor = System.Drawing.Color.FromArgb(0, 192, 0)
        Me.lblMID21.Location = New System.Drawing.Point(134, 15)
        Me.lblMID21.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMID21.Name = "lblMID21"
        Me.lblMID21.Size = New System.Drawing.Size(29, 28)
        Me.lblMID21.TabIndex = 6
        Me.lblMID21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIC21
        '
        Me.lblMIC21.AutoSize = True
        Me.lblMIC21.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIC21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIC21.ForeColor = System.Drawing.Color.FromArgb(0, 192, 0)
        Me.lblMIC21.Location = New System.Drawing.Point(134, 44)
        Me.lblMIC21.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIC21.Name = "lblMIC21"
        Me.lblMIC21.Size = New System.Drawing.Size(29, 28)
        Me.lblMIC21.TabIndex = 7
        Me.lblMIC21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIM21
        '
        Me.lblMIM21.AutoSize = True
    End Sub

    'Menú 15
    Friend WithEvents tlpMenu15 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblNumeroMenu15 As System.Windows.Forms.Label
    Friend WithEvents lblKilocaloriasMenu15 As System.Windows.Forms.Label
    Friend WithEvents lblPlatillosMenu15 As System.Windows.Forms.Label
    Friend WithEvents lblD15 As System.Windows.Forms.Label
    Friend WithEvents lblC15 As System.Windows.Forms.Label
    Friend WithEvents lblM15 As System.Windows.Forms.Label
    Friend WithEvents lblMID15 As System.Windows.Forms.Label
    Friend WithEvents lblMIC15 As System.Windows.Forms.Label
    Friend WithEvents lblMIM15 As System.Windows.Forms.Label

    'Menú 16
    Friend WithEvents tlpMenu16 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblNumeroMenu16 As System.Windows.Forms.Label
    Friend WithEvents lblKilocaloriasMenu16 As System.Windows.Forms.Label
    Friend WithEvents lblPlatillosMenu16 As System.Windows.Forms.Label
    Friend WithEvents lblD16 As System.Windows.Forms.Label
    Friend WithEvents lblC16 As System.Windows.Forms.Label
    Friend WithEvents lblM16 As System.Windows.Forms.Label
    Friend WithEvents lblMID16 As System.Windows.Forms.Label
    Friend WithEvents lblMIC16 As System.Windows.Forms.Label
    Friend WithEvents lblMIM16 As System.Windows.Forms.Label

    'Menú 17
    Friend WithEvents tlpMenu17 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblNumeroMenu17 As System.Windows.Forms.Label
    Friend WithEvents lblKilocaloriasMenu17 As System.Windows.Forms.Label
    Friend WithEvents lblPlatillosMenu17 As System.Windows.Forms.Label
    Friend WithEvents lblD17 As System.Windows.Forms.Label
    Friend WithEvents lblC17 As System.Windows.Forms.Label
    Friend WithEvents lblM17 As System.Windows.Forms.Label
    Friend WithEvents lblMID17 As System.Windows.Forms.Label
    Friend WithEvents lblMIC17 As System.Windows.Forms.Label
    Friend WithEvents lblMIM17 As System.Windows.Forms.Label

    'Menú 18
    Friend WithEvents tlpMenu18 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblNumeroMenu18 As System.Windows.Forms.Label
    Friend WithEvents lblKilocaloriasMenu18 As System.Windows.Forms.Label
    Friend WithEvents lblPlatillosMenu18 As System.Windows.Forms.Label
    Friend WithEvents lblD18 As System.Windows.Forms.Label
    Friend WithEvents lblC18 As System.Windows.Forms.Label
    Friend WithEvents lblM18 As System.Windows.Forms.Label
    Friend WithEvents lblMID18 As System.Windows.Forms.Label
    Friend WithEvents lblMIC18 As System.Windows.Forms.Label
    Friend WithEvents lblMIM18 As System.Windows.Forms.Label

    'Menú 19
    Friend WithEvents tlpMenu19 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblNumeroMenu19 As System.Windows.Forms.Label
    Friend WithEvents lblKilocaloriasMenu19 As System.Windows.Forms.Label
    Friend WithEvents lblPlatillosMenu19 As System.Windows.Forms.Label
    Friend WithEvents lblD19 As System.Windows.Forms.Label
    Friend WithEvents lblC19 As System.Windows.Forms.Label
    Friend WithEvents lblM19 As System.Windows.Forms.Label
    Friend WithEvents lblMID19 As System.Windows.Forms.Label
    Friend WithEvents lblMIC19 As System.Windows.Forms.Label
    Friend WithEvents lblMIM19 As System.Windows.Forms.Label

    'Menú 20
    Friend WithEvents tlpMenu20 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblNumeroMenu20 As System.Windows.Forms.Label
    Friend WithEvents lblKilocaloriasMenu20 As System.Windows.Forms.Label
    Friend WithEvents lblPlatillosMenu20 As System.Windows.Forms.Label
    Friend WithEvents lblD20 As System.Windows.Forms.Label
    Friend WithEvents lblC20 As System.Windows.Forms.Label
    Friend WithEvents lblM20 As System.Windows.Forms.Label
    Friend WithEvents lblMID20 As System.Windows.Forms.Label
    Friend WithEvents lblMIC20 As System.Windows.Forms.Label
    Friend WithEvents lblMIM20 As System.Windows.Forms.Label

    'Menú 21
    Friend WithEvents tlpMenu21 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblNumeroMenu21 As System.Windows.Forms.Label
    Friend WithEvents lblKilocaloriasMenu21 As System.Windows.Forms.Label
    Friend WithEvents lblPlatillosMenu21 As System.Windows.Forms.Label
    Friend WithEvents lblD21 As System.Windows.Forms.Label
    Friend WithEvents lblC21 As System.Windows.Forms.Label
    Friend WithEvents lblM21 As System.Windows.Forms.Label
    Friend WithEvents lblMID21 As System.Windows.Forms.Label
    Friend WithEvents lblMIC21 As System.Windows.Forms.Label
    Friend WithEvents lblMIM21 As System.Windows.Forms.Label
End Class
