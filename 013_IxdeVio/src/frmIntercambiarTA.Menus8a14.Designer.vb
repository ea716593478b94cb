Partial Class frmIntercambiarTA
    Inherits AbstractForm

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Me.tlpMenu8.Controls.Add(Me.lblMIM8, 2, 3)
        Me.tlpMenu8.Location = New System.Drawing.Point(328, 119)
        Me.tlpMenu8.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMenu8.Name = "tlpMenu8"
        Me.tlpMenu8.RowCount = 5
        Me.tlpMenu8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMenu8.Size = New System.Drawing.Size(164, 119)
        Me.tlpMenu8.TabIndex = 7
        '
        'lblNumeroMenu8
        '
        Me.lblNumeroMenu8.AutoSize = True
        Me.tlpMenu8.SetColumnSpan(Me.lblNumeroMenu8, 3)
        Me.lblNumeroMenu8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumeroMenu8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroMenu8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNumeroMenu8.Location = New System.Drawing.Point(1, 1)
        Me.lblNumeroMenu8.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNumeroMenu8.Name = "lblNumeroMenu8"
        Me.lblNumeroMenu8.Size = New System.Drawing.Size(162, 13)
        Me.lblNumeroMenu8.TabIndex = 0
        Me.lblNumeroMenu8.Text = "Menú 08"
        Me.lblNumeroMenu8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKilocaloriasMenu8
        '
        Me.lblKilocaloriasMenu8.AutoSize = True
        Me.tlpMenu8.SetColumnSpan(Me.lblKilocaloriasMenu8, 3)
        Me.lblKilocaloriasMenu8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKilocaloriasMenu8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKilocaloriasMenu8.Location = New System.Drawing.Point(1, 102)
        Me.lblKilocaloriasMenu8.Margin = New System.Windows.Forms.Padding(0)
        Me.lblKilocaloriasMenu8.Name = "lblKilocaloriasMenu8"
        Me.lblKilocaloriasMenu8.Size = New System.Drawing.Size(162, 16)
        Me.lblKilocaloriasMenu8.TabIndex = 1
        Me.lblKilocaloriasMenu8.Text = "Kilocalorías: 0"
        Me.lblKilocaloriasMenu8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlatillosMenu8
        '
        Me.lblPlatillosMenu8.AutoSize = True
        Me.lblPlatillosMenu8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPlatillosMenu8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPlatillosMenu8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblPlatillosMenu8.Location = New System.Drawing.Point(1, 15)
        Me.lblPlatillosMenu8.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPlatillosMenu8.Name = "lblPlatillosMenu8"
        Me.tlpMenu8.SetRowSpan(Me.lblPlatillosMenu8, 3)
        Me.lblPlatillosMenu8.Size = New System.Drawing.Size(112, 86)
        Me.lblPlatillosMenu8.TabIndex = 2
        Me.lblPlatillosMenu8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblD8
        '
        Me.lblD8.AutoSize = True
        Me.lblD8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD8.Location = New System.Drawing.Point(114, 15)
        Me.lblD8.Margin = New System.Windows.Forms.Padding(0)
        Me.lblD8.Name = "lblD8"
        Me.lblD8.Size = New System.Drawing.Size(19, 28)
        Me.lblD8.TabIndex = 3
        Me.lblD8.Text = "D"
        Me.lblD8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblC8
        '
        Me.lblC8.AutoSize = True
        Me.lblC8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblC8.Location = New System.Drawing.Point(114, 44)
        Me.lblC8.Margin = New System.Windows.Forms.Padding(0)
        Me.lblC8.Name = "lblC8"
        Me.lblC8.Size = New System.Drawing.Size(19, 28)
        Me.lblC8.TabIndex = 4
        Me.lblC8.Text = "C"
        Me.lblC8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblM8
        '
        Me.lblM8.AutoSize = True
        Me.lblM8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblM8.Location = New System.Drawing.Point(114, 73)
        Me.lblM8.Margin = New System.Windows.Forms.Padding(0)
        Me.lblM8.Name = "lblM8"
        Me.lblM8.Size = New System.Drawing.Size(19, 28)
        Me.lblM8.TabIndex = 5
        Me.lblM8.Text = "M"
        Me.lblM8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMID8
        '
        Me.lblMID8.AutoSize = True
        Me.lblMID8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMID8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMID8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMID8.Location = New System.Drawing.Point(134, 15)
        Me.lblMID8.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMID8.Name = "lblMID8"
        Me.lblMID8.Size = New System.Drawing.Size(29, 28)
        Me.lblMID8.TabIndex = 6
        Me.lblMID8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIC8
        '
        Me.lblMIC8.AutoSize = True
        Me.lblMIC8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIC8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIC8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIC8.Location = New System.Drawing.Point(134, 44)
        Me.lblMIC8.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIC8.Name = "lblMIC8"
        Me.lblMIC8.Size = New System.Drawing.Size(29, 28)
        Me.lblMIC8.TabIndex = 7
        Me.lblMIC8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIM8
        '
        Me.lblMIM8.AutoSize = True
        Me.lblMIM8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIM8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIM8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIM8.Location = New System.Drawing.Point(134, 73)
        Me.lblMIM8.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIM8.Name = "lblMIM8"
        Me.lblMIM8.Size = New System.Drawing.Size(29, 28)
        Me.lblMIM8.TabIndex = 8
        Me.lblMIM8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpMenu9
        '
        Me.tlpMenu9.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpMenu9.ColumnCount = 3
        Me.tlpMenu9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tlpMenu9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.tlpMenu9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tlpMenu9.Controls.Add(Me.lblNumeroMenu9, 0, 0)
        Me.tlpMenu9.Controls.Add(Me.lblKilocaloriasMenu9, 0, 4)
        Me.tlpMenu9.Controls.Add(Me.lblPlatillosMenu9, 0, 1)
        Me.tlpMenu9.Controls.Add(Me.lblD9, 1, 1)
        Me.tlpMenu9.Controls.Add(Me.lblC9, 1, 2)
        Me.tlpMenu9.Controls.Add(Me.lblM9, 1, 3)
        Me.tlpMenu9.Controls.Add(Me.lblMID9, 2, 1)
        Me.tlpMenu9.Controls.Add(Me.lblMIC9, 2, 2)
        Me.tlpMenu9.Controls.Add(Me.lblMIM9, 2, 3)
        Me.tlpMenu9.Location = New System.Drawing.Point(492, 119)
        Me.tlpMenu9.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMenu9.Name = "tlpMenu9"
        Me.tlpMenu9.RowCount = 5
        Me.tlpMenu9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMenu9.Size = New System.Drawing.Size(164, 119)
        Me.tlpMenu9.TabIndex = 8
        '
        'lblNumeroMenu9
        '
        Me.lblNumeroMenu9.AutoSize = True
        Me.tlpMenu9.SetColumnSpan(Me.lblNumeroMenu9, 3)
        Me.lblNumeroMenu9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumeroMenu9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroMenu9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNumeroMenu9.Location = New System.Drawing.Point(1, 1)
        Me.lblNumeroMenu9.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNumeroMenu9.Name = "lblNumeroMenu9"
        Me.lblNumeroMenu9.Size = New System.Drawing.Size(162, 13)
        Me.lblNumeroMenu9.TabIndex = 0
        Me.lblNumeroMenu9.Text = "Menú 09"
        Me.lblNumeroMenu9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKilocaloriasMenu9
        '
        Me.lblKilocaloriasMenu9.AutoSize = True
        Me.tlpMenu9.SetColumnSpan(Me.lblKilocaloriasMenu9, 3)
        Me.lblKilocaloriasMenu9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKilocaloriasMenu9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKilocaloriasMenu9.Location = New System.Drawing.Point(1, 102)
        Me.lblKilocaloriasMenu9.Margin = New System.Windows.Forms.Padding(0)
        Me.lblKilocaloriasMenu9.Name = "lblKilocaloriasMenu9"
        Me.lblKilocaloriasMenu9.Size = New System.Drawing.Size(162, 16)
        Me.lblKilocaloriasMenu9.TabIndex = 1
        Me.lblKilocaloriasMenu9.Text = "Kilocalorías: 0"
        Me.lblKilocaloriasMenu9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlatillosMenu9
        '
        Me.lblPlatillosMenu9.AutoSize = True
        Me.lblPlatillosMenu9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPlatillosMenu9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPlatillosMenu9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblPlatillosMenu9.Location = New System.Drawing.Point(1, 15)
        Me.lblPlatillosMenu9.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPlatillosMenu9.Name = "lblPlatillosMenu9"
        Me.tlpMenu9.SetRowSpan(Me.lblPlatillosMenu9, 3)
        Me.lblPlatillosMenu9.Size = New System.Drawing.Size(112, 86)
        Me.lblPlatillosMenu9.TabIndex = 2
        Me.lblPlatillosMenu9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblD9
        '
        Me.lblD9.AutoSize = True
        Me.lblD9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD9.Location = New System.Drawing.Point(114, 15)
        Me.lblD9.Margin = New System.Windows.Forms.Padding(0)
        Me.lblD9.Name = "lblD9"
        Me.lblD9.Size = New System.Drawing.Size(19, 28)
        Me.lblD9.TabIndex = 3
        Me.lblD9.Text = "D"
        Me.lblD9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblC9
        '
        Me.lblC9.AutoSize = True
        Me.lblC9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblC9.Location = New System.Drawing.Point(114, 44)
        Me.lblC9.Margin = New System.Windows.Forms.Padding(0)
        Me.lblC9.Name = "lblC9"
        Me.lblC9.Size = New System.Drawing.Size(19, 28)
        Me.lblC9.TabIndex = 4
        Me.lblC9.Text = "C"
        Me.lblC9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblM9
        '
        Me.lblM9.AutoSize = True
        Me.lblM9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblM9.Location = New System.Drawing.Point(114, 73)
        Me.lblM9.Margin = New System.Windows.Forms.Padding(0)
        Me.lblM9.Name = "lblM9"
        Me.lblM9.Size = New System.Drawing.Size(19, 28)
        Me.lblM9.TabIndex = 5
        Me.lblM9.Text = "M"
        Me.lblM9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMID9
        '
        Me.lblMID9.AutoSize = True
        Me.lblMID9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMID9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMID9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMID9.Location = New System.Drawing.Point(134, 15)
        Me.lblMID9.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMID9.Name = "lblMID9"
        Me.lblMID9.Size = New System.Drawing.Size(29, 28)
        Me.lblMID9.TabIndex = 6
        Me.lblMID9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIC9
        '
        Me.lblMIC9.AutoSize = True
        Me.lblMIC9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIC9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIC9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIC9.Location = New System.Drawing.Point(134, 44)
        Me.lblMIC9.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIC9.Name = "lblMIC9"
        Me.lblMIC9.Size = New System.Drawing.Size(29, 28)
        Me.lblMIC9.TabIndex = 7
        Me.lblMIC9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIM9
        '
        Me.lblMIM9.AutoSize = True
        Me.lblMIM9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIM9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIM9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIM9.Location = New System.Drawing.Point(134, 73)
        Me.lblMIM9.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIM9.Name = "lblMIM9"
        Me.lblMIM9.Size = New System.Drawing.Size(29, 28)
        Me.lblMIM9.TabIndex = 8
        Me.lblMIM9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpMenu10
        '
        Me.tlpMenu10.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpMenu10.ColumnCount = 3
        Me.tlpMenu10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tlpMenu10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.tlpMenu10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tlpMenu10.Controls.Add(Me.lblNumeroMenu10, 0, 0)
        Me.tlpMenu10.Controls.Add(Me.lblKilocaloriasMenu10, 0, 4)
        Me.tlpMenu10.Controls.Add(Me.lblPlatillosMenu10, 0, 1)
        Me.tlpMenu10.Controls.Add(Me.lblD10, 1, 1)
        Me.tlpMenu10.Controls.Add(Me.lblC10, 1, 2)
        Me.tlpMenu10.Controls.Add(Me.lblM10, 1, 3)
        Me.tlpMenu10.Controls.Add(Me.lblMID10, 2, 1)
        Me.tlpMenu10.Controls.Add(Me.lblMIC10, 2, 2)
        Me.tlpMenu10.Controls.Add(Me.lblMIM10, 2, 3)
        Me.tlpMenu10.Location = New System.Drawing.Point(656, 119)
        Me.tlpMenu10.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMenu10.Name = "tlpMenu10"
        Me.tlpMenu10.RowCount = 5
        Me.tlpMenu10.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu10.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu10.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu10.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu10.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu10.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMenu10.Size = New System.Drawing.Size(164, 119)
        Me.tlpMenu10.TabIndex = 9
        '
        'lblNumeroMenu10
        '
        Me.lblNumeroMenu10.AutoSize = True
        Me.tlpMenu10.SetColumnSpan(Me.lblNumeroMenu10, 3)
        Me.lblNumeroMenu10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumeroMenu10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroMenu10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNumeroMenu10.Location = New System.Drawing.Point(1, 1)
        Me.lblNumeroMenu10.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNumeroMenu10.Name = "lblNumeroMenu10"
        Me.lblNumeroMenu10.Size = New System.Drawing.Size(162, 13)
        Me.lblNumeroMenu10.TabIndex = 0
        Me.lblNumeroMenu10.Text = "Menú 10"
        Me.lblNumeroMenu10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKilocaloriasMenu10
        '
        Me.lblKilocaloriasMenu10.AutoSize = True
        Me.tlpMenu10.SetColumnSpan(Me.lblKilocaloriasMenu10, 3)
        Me.lblKilocaloriasMenu10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKilocaloriasMenu10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKilocaloriasMenu10.Location = New System.Drawing.Point(1, 102)
        Me.lblKilocaloriasMenu10.Margin = New System.Windows.Forms.Padding(0)
        Me.lblKilocaloriasMenu10.Name = "lblKilocaloriasMenu10"
        Me.lblKilocaloriasMenu10.Size = New System.Drawing.Size(162, 16)
        Me.lblKilocaloriasMenu10.TabIndex = 1
        Me.lblKilocaloriasMenu10.Text = "Kilocalorías: 0"
        Me.lblKilocaloriasMenu10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlatillosMenu10
        '
        Me.lblPlatillosMenu10.AutoSize = True
        Me.lblPlatillosMenu10.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPlatillosMenu10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPlatillosMenu10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblPlatillosMenu10.Location = New System.Drawing.Point(1, 15)
        Me.lblPlatillosMenu10.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPlatillosMenu10.Name = "lblPlatillosMenu10"
        Me.tlpMenu10.SetRowSpan(Me.lblPlatillosMenu10, 3)
        Me.lblPlatillosMenu10.Size = New System.Drawing.Size(112, 86)
        Me.lblPlatillosMenu10.TabIndex = 2
        Me.lblPlatillosMenu10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblD10
        '
        Me.lblD10.AutoSize = True
        Me.lblD10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD10.Location = New System.Drawing.Point(114, 15)
        Me.lblD10.Margin = New System.Windows.Forms.Padding(0)
        Me.lblD10.Name = "lblD10"
        Me.lblD10.Size = New System.Drawing.Size(19, 28)
        Me.lblD10.TabIndex = 3
        Me.lblD10.Text = "D"
        Me.lblD10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblC10
        '
        Me.lblC10.AutoSize = True
        Me.lblC10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblC10.Location = New System.Drawing.Point(114, 44)
        Me.lblC10.Margin = New System.Windows.Forms.Padding(0)
        Me.lblC10.Name = "lblC10"
        Me.lblC10.Size = New System.Drawing.Size(19, 28)
        Me.lblC10.TabIndex = 4
        Me.lblC10.Text = "C"
        Me.lblC10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblM10
        '
        Me.lblM10.AutoSize = True
        Me.lblM10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblM10.Location = New System.Drawing.Point(114, 73)
        Me.lblM10.Margin = New System.Windows.Forms.Padding(0)
        Me.lblM10.Name = "lblM10"
        Me.lblM10.Size = New System.Drawing.Size(19, 28)
        Me.lblM10.TabIndex = 5
        Me.lblM10.Text = "M"
        Me.lblM10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMID10
        '
        Me.lblMID10.AutoSize = True
        Me.lblMID10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMID10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMID10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMID10.Location = New System.Drawing.Point(134, 15)
        Me.lblMID10.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMID10.Name = "lblMID10"
        Me.lblMID10.Size = New System.Drawing.Size(29, 28)
        Me.lblMID10.TabIndex = 6
        Me.lblMID10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIC10
        '
        Me.lblMIC10.AutoSize = True
        Me.lblMIC10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIC10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIC10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIC10.Location = New System.Drawing.Point(134, 44)
        Me.lblMIC10.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIC10.Name = "lblMIC10"
        Me.lblMIC10.Size = New System.Drawing.Size(29, 28)
        Me.lblMIC10.TabIndex = 7
        Me.lblMIC10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIM10
        '
        Me.lblMIM10.AutoSize = True
        Me.lblMIM10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIM10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIM10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIM10.Location = New System.Drawing.Point(134, 73)
        Me.lblMIM10.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIM10.Name = "lblMIM10"
        Me.lblMIM10.Size = New System.Drawing.Size(29, 28)
        Me.lblMIM10.TabIndex = 8
        Me.lblMIM10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpMenu11
        '
        Me.tlpMenu11.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpMenu11.ColumnCount = 3
        Me.tlpMenu11.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tlpMenu11.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.tlpMenu11.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tlpMenu11.Controls.Add(Me.lblNumeroMenu11, 0, 0)
        Me.tlpMenu11.Controls.Add(Me.lblKilocaloriasMenu11, 0, 4)
        Me.tlpMenu11.Controls.Add(Me.lblPlatillosMenu11, 0, 1)
        Me.tlpMenu11.Controls.Add(Me.lblD11, 1, 1)
        Me.tlpMenu11.Controls.Add(Me.lblC11, 1, 2)
        Me.tlpMenu11.Controls.Add(Me.lblM11, 1, 3)
        Me.tlpMenu11.Controls.Add(Me.lblMID11, 2, 1)
        Me.tlpMenu11.Controls.Add(Me.lblMIC11, 2, 2)
        Me.tlpMenu11.Controls.Add(Me.lblMIM11, 2, 3)
        Me.tlpMenu11.Location = New System.Drawing.Point(0, 238)
        Me.tlpMenu11.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMenu11.Name = "tlpMenu11"
        Me.tlpMenu11.RowCount = 5
        Me.tlpMenu11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMenu11.Size = New System.Drawing.Size(164, 119)
        Me.tlpMenu11.TabIndex = 10
        '
        'lblNumeroMenu11
        '
        Me.lblNumeroMenu11.AutoSize = True
        Me.tlpMenu11.SetColumnSpan(Me.lblNumeroMenu11, 3)
        Me.lblNumeroMenu11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumeroMenu11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroMenu11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNumeroMenu11.Location = New System.Drawing.Point(1, 1)
        Me.lblNumeroMenu11.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNumeroMenu11.Name = "lblNumeroMenu11"
        Me.lblNumeroMenu11.Size = New System.Drawing.Size(162, 13)
        Me.lblNumeroMenu11.TabIndex = 0
        Me.lblNumeroMenu11.Text = "Menú 11"
        Me.lblNumeroMenu11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKilocaloriasMenu11
        '
        Me.lblKilocaloriasMenu11.AutoSize = True
        Me.tlpMenu11.SetColumnSpan(Me.lblKilocaloriasMenu11, 3)
        Me.lblKilocaloriasMenu11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKilocaloriasMenu11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKilocaloriasMenu11.Location = New System.Drawing.Point(1, 102)
        Me.lblKilocaloriasMenu11.Margin = New System.Windows.Forms.Padding(0)
        Me.lblKilocaloriasMenu11.Name = "lblKilocaloriasMenu11"
        Me.lblKilocaloriasMenu11.Size = New System.Drawing.Size(162, 16)
        Me.lblKilocaloriasMenu11.TabIndex = 1
        Me.lblKilocaloriasMenu11.Text = "Kilocalorías: 0"
        Me.lblKilocaloriasMenu11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlatillosMenu11
        '
        Me.lblPlatillosMenu11.AutoSize = True
        Me.lblPlatillosMenu11.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPlatillosMenu11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPlatillosMenu11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblPlatillosMenu11.Location = New System.Drawing.Point(1, 15)
        Me.lblPlatillosMenu11.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPlatillosMenu11.Name = "lblPlatillosMenu11"
        Me.tlpMenu11.SetRowSpan(Me.lblPlatillosMenu11, 3)
        Me.lblPlatillosMenu11.Size = New System.Drawing.Size(112, 86)
        Me.lblPlatillosMenu11.TabIndex = 2
        Me.lblPlatillosMenu11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblD11
        '
        Me.lblD11.AutoSize = True
        Me.lblD11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD11.Location = New System.Drawing.Point(114, 15)
        Me.lblD11.Margin = New System.Windows.Forms.Padding(0)
        Me.lblD11.Name = "lblD11"
        Me.lblD11.Size = New System.Drawing.Size(19, 28)
        Me.lblD11.TabIndex = 3
        Me.lblD11.Text = "D"
        Me.lblD11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblC11
        '
        Me.lblC11.AutoSize = True
        Me.lblC11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblC11.Location = New System.Drawing.Point(114, 44)
        Me.lblC11.Margin = New System.Windows.Forms.Padding(0)
        Me.lblC11.Name = "lblC11"
        Me.lblC11.Size = New System.Drawing.Size(19, 28)
        Me.lblC11.TabIndex = 4
        Me.lblC11.Text = "C"
        Me.lblC11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblM11
        '
        Me.lblM11.AutoSize = True
        Me.lblM11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblM11.Location = New System.Drawing.Point(114, 73)
        Me.lblM11.Margin = New System.Windows.Forms.Padding(0)
        Me.lblM11.Name = "lblM11"
        Me.lblM11.Size = New System.Drawing.Size(19, 28)
        Me.lblM11.TabIndex = 5
        Me.lblM11.Text = "M"
        Me.lblM11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMID11
        '
        Me.lblMID11.AutoSize = True
        Me.lblMID11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMID11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMID11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMID11.Location = New System.Drawing.Point(134, 15)
        Me.lblMID11.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMID11.Name = "lblMID11"
        Me.lblMID11.Size = New System.Drawing.Size(29, 28)
        Me.lblMID11.TabIndex = 6
        Me.lblMID11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIC11
        '
        Me.lblMIC11.AutoSize = True
        Me.lblMIC11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIC11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIC11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIC11.Location = New System.Drawing.Point(134, 44)
        Me.lblMIC11.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIC11.Name = "lblMIC11"
        Me.lblMIC11.Size = New System.Drawing.Size(29, 28)
        Me.lblMIC11.TabIndex = 7
        Me.lblMIC11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIM11
        '
        Me.lblMIM11.AutoSize = True
        Me.lblMIM11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIM11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIM11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIM11.Location = New System.Drawing.Point(134, 73)
        Me.lblMIM11.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIM11.Name = "lblMIM11"
        Me.lblMIM11.Size = New System.Drawing.Size(29, 28)
        Me.lblMIM11.TabIndex = 8
        Me.lblMIM11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpMenu12
        '
        Me.tlpMenu12.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpMenu12.ColumnCount = 3
        Me.tlpMenu12.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tlpMenu12.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.tlpMenu12.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tlpMenu12.Controls.Add(Me.lblNumeroMenu12, 0, 0)
        Me.tlpMenu12.Controls.Add(Me.lblKilocaloriasMenu12, 0, 4)
        Me.tlpMenu12.Controls.Add(Me.lblPlatillosMenu12, 0, 1)
        Me.tlpMenu12.Controls.Add(Me.lblD12, 1, 1)
        Me.tlpMenu12.Controls.Add(Me.lblC12, 1, 2)
        Me.tlpMenu12.Controls.Add(Me.lblM12, 1, 3)
        Me.tlpMenu12.Controls.Add(Me.lblMID12, 2, 1)
        Me.tlpMenu12.Controls.Add(Me.lblMIC12, 2, 2)
        Me.tlpMenu12.Controls.Add(Me.lblMIM12, 2, 3)
        Me.tlpMenu12.Location = New System.Drawing.Point(164, 238)
        Me.tlpMenu12.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMenu12.Name = "tlpMenu12"
        Me.tlpMenu12.RowCount = 5
        Me.tlpMenu12.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu12.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu12.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu12.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu12.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu12.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMenu12.Size = New System.Drawing.Size(164, 119)
        Me.tlpMenu12.TabIndex = 11
        '
        'lblNumeroMenu12
        '
        Me.lblNumeroMenu12.AutoSize = True
        Me.tlpMenu12.SetColumnSpan(Me.lblNumeroMenu12, 3)
        Me.lblNumeroMenu12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumeroMenu12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroMenu12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNumeroMenu12.Location = New System.Drawing.Point(1, 1)
        Me.lblNumeroMenu12.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNumeroMenu12.Name = "lblNumeroMenu12"
        Me.lblNumeroMenu12.Size = New System.Drawing.Size(162, 13)
        Me.lblNumeroMenu12.TabIndex = 0
        Me.lblNumeroMenu12.Text = "Menú 12"
        Me.lblNumeroMenu12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKilocaloriasMenu12
        '
        Me.lblKilocaloriasMenu12.AutoSize = True
        Me.tlpMenu12.SetColumnSpan(Me.lblKilocaloriasMenu12, 3)
        Me.lblKilocaloriasMenu12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKilocaloriasMenu12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKilocaloriasMenu12.Location = New System.Drawing.Point(1, 102)
        Me.lblKilocaloriasMenu12.Margin = New System.Windows.Forms.Padding(0)
        Me.lblKilocaloriasMenu12.Name = "lblKilocaloriasMenu12"
        Me.lblKilocaloriasMenu12.Size = New System.Drawing.Size(162, 16)
        Me.lblKilocaloriasMenu12.TabIndex = 1
        Me.lblKilocaloriasMenu12.Text = "Kilocalorías: 0"
        Me.lblKilocaloriasMenu12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlatillosMenu12
        '
        Me.lblPlatillosMenu12.AutoSize = True
        Me.lblPlatillosMenu12.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPlatillosMenu12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPlatillosMenu12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblPlatillosMenu12.Location = New System.Drawing.Point(1, 15)
        Me.lblPlatillosMenu12.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPlatillosMenu12.Name = "lblPlatillosMenu12"
        Me.tlpMenu12.SetRowSpan(Me.lblPlatillosMenu12, 3)
        Me.lblPlatillosMenu12.Size = New System.Drawing.Size(112, 86)
        Me.lblPlatillosMenu12.TabIndex = 2
        Me.lblPlatillosMenu12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblD12
        '
        Me.lblD12.AutoSize = True
        Me.lblD12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD12.Location = New System.Drawing.Point(114, 15)
        Me.lblD12.Margin = New System.Windows.Forms.Padding(0)
        Me.lblD12.Name = "lblD12"
        Me.lblD12.Size = New System.Drawing.Size(19, 28)
        Me.lblD12.TabIndex = 3
        Me.lblD12.Text = "D"
        Me.lblD12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblC12
        '
        Me.lblC12.AutoSize = True
        Me.lblC12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblC12.Location = New System.Drawing.Point(114, 44)
        Me.lblC12.Margin = New System.Windows.Forms.Padding(0)
        Me.lblC12.Name = "lblC12"
        Me.lblC12.Size = New System.Drawing.Size(19, 28)
        Me.lblC12.TabIndex = 4
        Me.lblC12.Text = "C"
        Me.lblC12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblM12
        '
        Me.lblM12.AutoSize = True
        Me.lblM12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblM12.Location = New System.Drawing.Point(114, 73)
        Me.lblM12.Margin = New System.Windows.Forms.Padding(0)
        Me.lblM12.Name = "lblM12"
        Me.lblM12.Size = New System.Drawing.Size(19, 28)
        Me.lblM12.TabIndex = 5
        Me.lblM12.Text = "M"
        Me.lblM12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMID12
        '
        Me.lblMID12.AutoSize = True
        Me.lblMID12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMID12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMID12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMID12.Location = New System.Drawing.Point(134, 15)
        Me.lblMID12.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMID12.Name = "lblMID12"
        Me.lblMID12.Size = New System.Drawing.Size(29, 28)
        Me.lblMID12.TabIndex = 6
        Me.lblMID12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIC12
        '
        Me.lblMIC12.AutoSize = True
        Me.lblMIC12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIC12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIC12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIC12.Location = New System.Drawing.Point(134, 44)
        Me.lblMIC12.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIC12.Name = "lblMIC12"
        Me.lblMIC12.Size = New System.Drawing.Size(29, 28)
        Me.lblMIC12.TabIndex = 7
        Me.lblMIC12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIM12
        '
        Me.lblMIM12.AutoSize = True
        Me.lblMIM12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIM12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIM12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIM12.Location = New System.Drawing.Point(134, 73)
        Me.lblMIM12.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIM12.Name = "lblMIM12"
        Me.lblMIM12.Size = New System.Drawing.Size(29, 28)
        Me.lblMIM12.TabIndex = 8
        Me.lblMIM12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpMenu13
        '
        Me.tlpMenu13.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpMenu13.ColumnCount = 3
        Me.tlpMenu13.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tlpMenu13.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.tlpMenu13.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tlpMenu13.Controls.Add(Me.lblNumeroMenu13, 0, 0)
        Me.tlpMenu13.Controls.Add(Me.lblKilocaloriasMenu13, 0, 4)
        Me.tlpMenu13.Controls.Add(Me.lblPlatillosMenu13, 0, 1)
        Me.tlpMenu13.Controls.Add(Me.lblD13, 1, 1)
        Me.tlpMenu13.Controls.Add(Me.lblC13, 1, 2)
        Me.tlpMenu13.Controls.Add(Me.lblM13, 1, 3)
        Me.tlpMenu13.Controls.Add(Me.lblMID13, 2, 1)
        Me.tlpMenu13.Controls.Add(Me.lblMIC13, 2, 2)
        Me.tlpMenu13.Controls.Add(Me.lblMIM13, 2, 3)
        Me.tlpMenu13.Location = New System.Drawing.Point(328, 238)
        Me.tlpMenu13.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMenu13.Name = "tlpMenu13"
        Me.tlpMenu13.RowCount = 5
        Me.tlpMenu13.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu13.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu13.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu13.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu13.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu13.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMenu13.Size = New System.Drawing.Size(164, 119)
        Me.tlpMenu13.TabIndex = 12
        '
        'lblNumeroMenu13
        '
        Me.lblNumeroMenu13.AutoSize = True
        Me.tlpMenu13.SetColumnSpan(Me.lblNumeroMenu13, 3)
        Me.lblNumeroMenu13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumeroMenu13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroMenu13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNumeroMenu13.Location = New System.Drawing.Point(1, 1)
        Me.lblNumeroMenu13.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNumeroMenu13.Name = "lblNumeroMenu13"
        Me.lblNumeroMenu13.Size = New System.Drawing.Size(162, 13)
        Me.lblNumeroMenu13.TabIndex = 0
        Me.lblNumeroMenu13.Text = "Menú 13"
        Me.lblNumeroMenu13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKilocaloriasMenu13
        '
        Me.lblKilocaloriasMenu13.AutoSize = True
        Me.tlpMenu13.SetColumnSpan(Me.lblKilocaloriasMenu13, 3)
        Me.lblKilocaloriasMenu13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKilocaloriasMenu13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKilocaloriasMenu13.Location = New System.Drawing.Point(1, 102)
        Me.lblKilocaloriasMenu13.Margin = New System.Windows.Forms.Padding(0)
        Me.lblKilocaloriasMenu13.Name = "lblKilocaloriasMenu13"
        Me.lblKilocaloriasMenu13.Size = New System.Drawing.Size(162, 16)
        Me.lblKilocaloriasMenu13.TabIndex = 1
        Me.lblKilocaloriasMenu13.Text = "Kilocalorías: 0"
        Me.lblKilocaloriasMenu13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlatillosMenu13
        '
        Me.lblPlatillosMenu13.AutoSize = True
        Me.lblPlatillosMenu13.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPlatillosMenu13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPlatillosMenu13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblPlatillosMenu13.Location = New System.Drawing.Point(1, 15)
        Me.lblPlatillosMenu13.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPlatillosMenu13.Name = "lblPlatillosMenu13"
        Me.tlpMenu13.SetRowSpan(Me.lblPlatillosMenu13, 3)
        Me.lblPlatillosMenu13.Size = New System.Drawing.Size(112, 86)
        Me.lblPlatillosMenu13.TabIndex = 2
        Me.lblPlatillosMenu13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblD13
        '
        Me.lblD13.AutoSize = True
        Me.lblD13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD13.Location = New System.Drawing.Point(114, 15)
        Me.lblD13.Margin = New System.Windows.Forms.Padding(0)
        Me.lblD13.Name = "lblD13"
        Me.lblD13.Size = New System.Drawing.Size(19, 28)
        Me.lblD13.TabIndex = 3
        Me.lblD13.Text = "D"
        Me.lblD13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblC13
        '
        Me.lblC13.AutoSize = True
        Me.lblC13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblC13.Location = New System.Drawing.Point(114, 44)
        Me.lblC13.Margin = New System.Windows.Forms.Padding(0)
        Me.lblC13.Name = "lblC13"
        Me.lblC13.Size = New System.Drawing.Size(19, 28)
        Me.lblC13.TabIndex = 4
        Me.lblC13.Text = "C"
        Me.lblC13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblM13
        '
        Me.lblM13.AutoSize = True
        Me.lblM13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblM13.Location = New System.Drawing.Point(114, 73)
        Me.lblM13.Margin = New System.Windows.Forms.Padding(0)
        Me.lblM13.Name = "lblM13"
        Me.lblM13.Size = New System.Drawing.Size(19, 28)
        Me.lblM13.TabIndex = 5
        Me.lblM13.Text = "M"
        Me.lblM13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMID13
        '
        Me.lblMID13.AutoSize = True
        Me.lblMID13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMID13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMID13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMID13.Location = New System.Drawing.Point(134, 15)
        Me.lblMID13.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMID13.Name = "lblMID13"
        Me.lblMID13.Size = New System.Drawing.Size(29, 28)
        Me.lblMID13.TabIndex = 6
        Me.lblMID13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIC13
        '
        Me.lblMIC13.AutoSize = True
        Me.lblMIC13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIC13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIC13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIC13.Location = New System.Drawing.Point(134, 44)
        Me.lblMIC13.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIC13.Name = "lblMIC13"
        Me.lblMIC13.Size = New System.Drawing.Size(29, 28)
        Me.lblMIC13.TabIndex = 7
        Me.lblMIC13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIM13
        '
        Me.lblMIM13.AutoSize = True
        Me.lblMIM13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIM13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIM13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIM13.Location = New System.Drawing.Point(134, 73)
        Me.lblMIM13.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIM13.Name = "lblMIM13"
        Me.lblMIM13.Size = New System.Drawing.Size(29, 28)
        Me.lblMIM13.TabIndex = 8
        Me.lblMIM13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpMenu14
        '
        Me.tlpMenu14.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpMenu14.ColumnCount = 3
        Me.tlpMenu14.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tlpMenu14.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.tlpMenu14.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tlpMenu14.Controls.Add(Me.lblNumeroMenu14, 0, 0)
        Me.tlpMenu14.Controls.Add(Me.lblKilocaloriasMenu14, 0, 4)
        Me.tlpMenu14.Controls.Add(Me.lblPlatillosMenu14, 0, 1)
        Me.tlpMenu14.Controls.Add(Me.lblD14, 1, 1)
        Me.tlpMenu14.Controls.Add(Me.lblC14, 1, 2)
        Me.tlpMenu14.Controls.Add(Me.lblM14, 1, 3)
        Me.tlpMenu14.Controls.Add(Me.lblMID14, 2, 1)
        Me.tlpMenu14.Controls.Add(Me.lblMIC14, 2, 2)
        Me.tlpMenu14.Controls.Add(Me.lblMIM14, 2, 3)
        Me.tlpMenu14.Location = New System.Drawing.Point(492, 238)
        Me.tlpMenu14.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMenu14.Name = "tlpMenu14"
        Me.tlpMenu14.RowCount = 5
        Me.tlpMenu14.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu14.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu14.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu14.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMenu14.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.tlpMenu14.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMenu14.Size = New System.Drawing.Size(164, 119)
        Me.tlpMenu14.TabIndex = 13
        '
        'lblNumeroMenu14
        '
        Me.lblNumeroMenu14.AutoSize = True
        Me.tlpMenu14.SetColumnSpan(Me.lblNumeroMenu14, 3)
        Me.lblNumeroMenu14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumeroMenu14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroMenu14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNumeroMenu14.Location = New System.Drawing.Point(1, 1)
        Me.lblNumeroMenu14.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNumeroMenu14.Name = "lblNumeroMenu14"
        Me.lblNumeroMenu14.Size = New System.Drawing.Size(162, 13)
        Me.lblNumeroMenu14.TabIndex = 0
        Me.lblNumeroMenu14.Text = "Menú 14"
        Me.lblNumeroMenu14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKilocaloriasMenu14
        '
        Me.lblKilocaloriasMenu14.AutoSize = True
        Me.tlpMenu14.SetColumnSpan(Me.lblKilocaloriasMenu14, 3)
        Me.lblKilocaloriasMenu14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKilocaloriasMenu14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKilocaloriasMenu14.Location = New System.Drawing.Point(1, 102)
        Me.lblKilocaloriasMenu14.Margin = New System.Windows.Forms.Padding(0)
        Me.lblKilocaloriasMenu14.Name = "lblKilocaloriasMenu14"
        Me.lblKilocaloriasMenu14.Size = New System.Drawing.Size(162, 16)
        Me.lblKilocaloriasMenu14.TabIndex = 1
        Me.lblKilocaloriasMenu14.Text = "Kilocalorías: 0"
        Me.lblKilocaloriasMenu14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlatillosMenu14
        '
        Me.lblPlatillosMenu14.AutoSize = True
        Me.lblPlatillosMenu14.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPlatillosMenu14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPlatillosMenu14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblPlatillosMenu14.Location = New System.Drawing.Point(1, 15)
        Me.lblPlatillosMenu14.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPlatillosMenu14.Name = "lblPlatillosMenu14"
        Me.tlpMenu14.SetRowSpan(Me.lblPlatillosMenu14, 3)
        Me.lblPlatillosMenu14.Size = New System.Drawing.Size(112, 86)
        Me.lblPlatillosMenu14.TabIndex = 2
        Me.lblPlatillosMenu14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblD14
        '
        Me.lblD14.AutoSize = True
        Me.lblD14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD14.Location = New System.Drawing.Point(114, 15)
        Me.lblD14.Margin = New System.Windows.Forms.Padding(0)
        Me.lblD14.Name = "lblD14"
        Me.lblD14.Size = New System.Drawing.Size(19, 28)
        Me.lblD14.TabIndex = 3
        Me.lblD14.Text = "D"
        Me.lblD14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblC14
        '
        Me.lblC14.AutoSize = True
        Me.lblC14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblC14.Location = New System.Drawing.Point(114, 44)
        Me.lblC14.Margin = New System.Windows.Forms.Padding(0)
        Me.lblC14.Name = "lblC14"
        Me.lblC14.Size = New System.Drawing.Size(19, 28)
        Me.lblC14.TabIndex = 4
        Me.lblC14.Text = "C"
        Me.lblC14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblM14
        '
        Me.lblM14.AutoSize = True
        Me.lblM14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblM14.Location = New System.Drawing.Point(114, 73)
        Me.lblM14.Margin = New System.Windows.Forms.Padding(0)
        Me.lblM14.Name = "lblM14"
        Me.lblM14.Size = New System.Drawing.Size(19, 28)
        Me.lblM14.TabIndex = 5
        Me.lblM14.Text = "M"
        Me.lblM14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMID14
        '
        Me.lblMID14.AutoSize = True
        Me.lblMID14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMID14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMID14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMID14.Location = New System.Drawing.Point(134, 15)
        Me.lblMID14.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMID14.Name = "lblMID14"
        Me.lblMID14.Size = New System.Drawing.Size(29, 28)
        Me.lblMID14.TabIndex = 6
        Me.lblMID14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIC14
        '
        Me.lblMIC14.AutoSize = True
        Me.lblMIC14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIC14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIC14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIC14.Location = New System.Drawing.Point(134, 44)
        Me.lblMIC14.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIC14.Name = "lblMIC14"
        Me.lblMIC14.Size = New System.Drawing.Size(29, 28)
        Me.lblMIC14.TabIndex = 7
        Me.lblMIC14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIM14
        '
        Me.lblMIM14.AutoSize = True
        Me.lblMIM14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMIM14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMIM14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMIM14.Location = New System.Drawing.Point(134, 73)
        Me.lblMIM14.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMIM14.Name = "lblMIM14"
        Me.lblMIM14.Size = New System.Drawing.Size(29, 28)
        Me.lblMIM14.TabIndex = 8
        Me.lblMIM14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpMenu15
        '
        Me.tlpMenu15.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpMenu15.ColumnCount = 3
        Me.tlpMenu15.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tlpMenu15.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
    End Sub

End Class
