Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.grdEcm = New System.Windows.Forms.DataGridView
        Me.Year = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Month = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Day = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Hour = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TotalPower = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Ch1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ch1Polar = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Ch2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Ch2Polar = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Aux1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Aux2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Aux3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Aux4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Aux5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.tmrStartup = New System.Windows.Forms.Timer(Me.components)
        Me.picChart = New System.Windows.Forms.PictureBox
        Me.tabEcm = New System.Windows.Forms.TabControl
        Me.pagChartOptions = New System.Windows.Forms.TabPage
        Me.btnSaveReceiveTimeout = New System.Windows.Forms.Button
        Me.txtReceiveTimeout = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.btnSaveInterfaces = New System.Windows.Forms.Button
        Me.cboNetworkInterfaces = New System.Windows.Forms.ComboBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.btnDbFilePath = New System.Windows.Forms.Button
        Me.txtDbFilePath = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.btnColor0 = New System.Windows.Forms.Button
        Me.btnClearChannels = New System.Windows.Forms.Button
        Me.btnColor2 = New System.Windows.Forms.Button
        Me.btnColor3 = New System.Windows.Forms.Button
        Me.btnColor4 = New System.Windows.Forms.Button
        Me.btnColor5 = New System.Windows.Forms.Button
        Me.btnColor6 = New System.Windows.Forms.Button
        Me.btnColor7 = New System.Windows.Forms.Button
        Me.btnColor8 = New System.Windows.Forms.Button
        Me.btnColor9 = New System.Windows.Forms.Button
        Me.btnColor1 = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.radBoth = New System.Windows.Forms.RadioButton
        Me.radCh2 = New System.Windows.Forms.RadioButton
        Me.radCh1 = New System.Windows.Forms.RadioButton
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.cboChannelSelect7 = New System.Windows.Forms.ComboBox
        Me.cboChannelSelect8 = New System.Windows.Forms.ComboBox
        Me.cboChannelSelect9 = New System.Windows.Forms.ComboBox
        Me.cbochannelSelect6 = New System.Windows.Forms.ComboBox
        Me.cboChannelSelect5 = New System.Windows.Forms.ComboBox
        Me.cboChannelSelect4 = New System.Windows.Forms.ComboBox
        Me.cboChannelSelect3 = New System.Windows.Forms.ComboBox
        Me.cboChannelSelect2 = New System.Windows.Forms.ComboBox
        Me.cboChannelSelect1 = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.btnSaveChannels = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtAux5 = New System.Windows.Forms.TextBox
        Me.txtAux4 = New System.Windows.Forms.TextBox
        Me.txtAux3 = New System.Windows.Forms.TextBox
        Me.txtAux2 = New System.Windows.Forms.TextBox
        Me.txtAux1 = New System.Windows.Forms.TextBox
        Me.txtCh2Polar = New System.Windows.Forms.TextBox
        Me.txtCh1Polar = New System.Windows.Forms.TextBox
        Me.txtCh2 = New System.Windows.Forms.TextBox
        Me.txtCh1 = New System.Windows.Forms.TextBox
        Me.btnSavePort = New System.Windows.Forms.Button
        Me.txtUdpPort = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.pagData = New System.Windows.Forms.TabPage
        Me.lblDataTitle = New System.Windows.Forms.Label
        Me.pagChart = New System.Windows.Forms.TabPage
        Me.lblPacketsReceived = New System.Windows.Forms.Label
        Me.cboShowLastMinutes = New System.Windows.Forms.ComboBox
        Me.lblShowLastMinutes = New System.Windows.Forms.Label
        Me.lblShowLast = New System.Windows.Forms.Label
        Me.lblChartTitle = New System.Windows.Forms.Label
        Me.btnUpdateChart = New System.Windows.Forms.Button
        Me.pagLog = New System.Windows.Forms.TabPage
        Me.CheckedListBox1 = New System.Windows.Forms.CheckedListBox
        Me.lblDroppedPackets = New System.Windows.Forms.Label
        Me.lstLog = New System.Windows.Forms.ListBox
        Me.dlgColor = New System.Windows.Forms.ColorDialog
        Me.dlgFile = New System.Windows.Forms.OpenFileDialog
        Me.lblNoData = New System.Windows.Forms.Label
        Me.pnlDates = New System.Windows.Forms.Panel
        Me.chkToday = New System.Windows.Forms.CheckBox
        Me.btnDatesUpdate = New System.Windows.Forms.Button
        Me.chkDates = New System.Windows.Forms.CheckBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.datTo = New System.Windows.Forms.DateTimePicker
        Me.datFrom = New System.Windows.Forms.DateTimePicker
        Me.cboChartType = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.chklstChannels = New System.Windows.Forms.CheckedListBox
        Me.btnSelectChannels = New System.Windows.Forms.Button
        CType(Me.grdEcm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picChart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabEcm.SuspendLayout()
        Me.pagChartOptions.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pagData.SuspendLayout()
        Me.pagChart.SuspendLayout()
        Me.pagLog.SuspendLayout()
        Me.pnlDates.SuspendLayout()
        Me.SuspendLayout()
        '
        'grdEcm
        '
        Me.grdEcm.AllowUserToAddRows = False
        Me.grdEcm.AllowUserToDeleteRows = False
        Me.grdEcm.AllowUserToResizeColumns = False
        Me.grdEcm.AllowUserToResizeRows = False
        Me.grdEcm.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.grdEcm.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdEcm.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.grdEcm.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdEcm.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Year, Me.Month, Me.Day, Me.Hour, Me.TotalPower, Me.Ch1, Me.ch1Polar, Me.Ch2, Me.Ch2Polar, Me.Aux1, Me.Aux2, Me.Aux3, Me.Aux4, Me.Aux5})
        Me.grdEcm.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grdEcm.Location = New System.Drawing.Point(3, 39)
        Me.grdEcm.MultiSelect = False
        Me.grdEcm.Name = "grdEcm"
        Me.grdEcm.ReadOnly = True
        Me.grdEcm.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.grdEcm.RowHeadersVisible = False
        Me.grdEcm.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
        Me.grdEcm.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdEcm.ShowEditingIcon = False
        Me.grdEcm.Size = New System.Drawing.Size(801, 421)
        Me.grdEcm.TabIndex = 1
        '
        'Year
        '
        Me.Year.HeaderText = "Year"
        Me.Year.Name = "Year"
        Me.Year.ReadOnly = True
        Me.Year.Width = 54
        '
        'Month
        '
        Me.Month.HeaderText = "Month"
        Me.Month.Name = "Month"
        Me.Month.ReadOnly = True
        Me.Month.Width = 62
        '
        'Day
        '
        Me.Day.HeaderText = "Day"
        Me.Day.Name = "Day"
        Me.Day.ReadOnly = True
        Me.Day.Width = 51
        '
        'Hour
        '
        Me.Hour.HeaderText = "Hour"
        Me.Hour.Name = "Hour"
        Me.Hour.ReadOnly = True
        Me.Hour.Width = 55
        '
        'TotalPower
        '
        Me.TotalPower.HeaderText = "Total Power"
        Me.TotalPower.Name = "TotalPower"
        Me.TotalPower.ReadOnly = True
        Me.TotalPower.Width = 89
        '
        'Ch1
        '
        Me.Ch1.HeaderText = "Ch1"
        Me.Ch1.Name = "Ch1"
        Me.Ch1.ReadOnly = True
        Me.Ch1.Width = 51
        '
        'ch1Polar
        '
        Me.ch1Polar.HeaderText = "Ch1 Polar"
        Me.ch1Polar.Name = "ch1Polar"
        Me.ch1Polar.ReadOnly = True
        Me.ch1Polar.Width = 78
        '
        'Ch2
        '
        Me.Ch2.HeaderText = "Ch2"
        Me.Ch2.Name = "Ch2"
        Me.Ch2.ReadOnly = True
        Me.Ch2.Width = 51
        '
        'Ch2Polar
        '
        Me.Ch2Polar.HeaderText = "Ch2 Polar"
        Me.Ch2Polar.Name = "Ch2Polar"
        Me.Ch2Polar.ReadOnly = True
        Me.Ch2Polar.Width = 78
        '
        'Aux1
        '
        Me.Aux1.HeaderText = "Aux1"
        Me.Aux1.Name = "Aux1"
        Me.Aux1.ReadOnly = True
        Me.Aux1.Width = 56
        '
        'Aux2
        '
        Me.Aux2.HeaderText = "Aux2"
        Me.Aux2.Name = "Aux2"
        Me.Aux2.ReadOnly = True
        Me.Aux2.Width = 56
        '
        'Aux3
        '
        Me.Aux3.HeaderText = "Aux3"
        Me.Aux3.Name = "Aux3"
        Me.Aux3.ReadOnly = True
        Me.Aux3.Width = 56
        '
        'Aux4
        '
        Me.Aux4.HeaderText = "Aux4"
        Me.Aux4.Name = "Aux4"
        Me.Aux4.ReadOnly = True
        Me.Aux4.Width = 56
        '
        'Aux5
        '
        Me.Aux5.HeaderText = "Aux5"
        Me.Aux5.Name = "Aux5"
        Me.Aux5.ReadOnly = True
        Me.Aux5.Width = 56
        '
        'tmrStartup
        '
        '
        'picChart
        '
        Me.picChart.Location = New System.Drawing.Point(4, 53)
        Me.picChart.Name = "picChart"
        Me.picChart.Size = New System.Drawing.Size(800, 400)
        Me.picChart.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picChart.TabIndex = 3
        Me.picChart.TabStop = False
        '
        'tabEcm
        '
        Me.tabEcm.Controls.Add(Me.pagChartOptions)
        Me.tabEcm.Controls.Add(Me.pagData)
        Me.tabEcm.Controls.Add(Me.pagChart)
        Me.tabEcm.Controls.Add(Me.pagLog)
        Me.tabEcm.Location = New System.Drawing.Point(0, 36)
        Me.tabEcm.Name = "tabEcm"
        Me.tabEcm.SelectedIndex = 0
        Me.tabEcm.Size = New System.Drawing.Size(815, 499)
        Me.tabEcm.TabIndex = 4
        '
        'pagChartOptions
        '
        Me.pagChartOptions.Controls.Add(Me.btnSaveReceiveTimeout)
        Me.pagChartOptions.Controls.Add(Me.txtReceiveTimeout)
        Me.pagChartOptions.Controls.Add(Me.Label20)
        Me.pagChartOptions.Controls.Add(Me.btnSaveInterfaces)
        Me.pagChartOptions.Controls.Add(Me.cboNetworkInterfaces)
        Me.pagChartOptions.Controls.Add(Me.Label19)
        Me.pagChartOptions.Controls.Add(Me.btnDbFilePath)
        Me.pagChartOptions.Controls.Add(Me.txtDbFilePath)
        Me.pagChartOptions.Controls.Add(Me.Label11)
        Me.pagChartOptions.Controls.Add(Me.Label9)
        Me.pagChartOptions.Controls.Add(Me.Panel3)
        Me.pagChartOptions.Controls.Add(Me.Label4)
        Me.pagChartOptions.Controls.Add(Me.Panel1)
        Me.pagChartOptions.Controls.Add(Me.btnSavePort)
        Me.pagChartOptions.Controls.Add(Me.txtUdpPort)
        Me.pagChartOptions.Controls.Add(Me.Label2)
        Me.pagChartOptions.Location = New System.Drawing.Point(4, 22)
        Me.pagChartOptions.Name = "pagChartOptions"
        Me.pagChartOptions.Padding = New System.Windows.Forms.Padding(3)
        Me.pagChartOptions.Size = New System.Drawing.Size(807, 473)
        Me.pagChartOptions.TabIndex = 0
        Me.pagChartOptions.Text = "Chart Options"
        Me.pagChartOptions.UseVisualStyleBackColor = True
        '
        'btnSaveReceiveTimeout
        '
        Me.btnSaveReceiveTimeout.Location = New System.Drawing.Point(708, 124)
        Me.btnSaveReceiveTimeout.Name = "btnSaveReceiveTimeout"
        Me.btnSaveReceiveTimeout.Size = New System.Drawing.Size(92, 23)
        Me.btnSaveReceiveTimeout.TabIndex = 18
        Me.btnSaveReceiveTimeout.Text = "Save Timeout"
        Me.btnSaveReceiveTimeout.UseVisualStyleBackColor = True
        '
        'txtReceiveTimeout
        '
        Me.txtReceiveTimeout.Location = New System.Drawing.Point(554, 126)
        Me.txtReceiveTimeout.Name = "txtReceiveTimeout"
        Me.txtReceiveTimeout.Size = New System.Drawing.Size(41, 20)
        Me.txtReceiveTimeout.TabIndex = 17
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(411, 129)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(137, 13)
        Me.Label20.TabIndex = 16
        Me.Label20.Text = "Recieve Timeout (seconds)"
        '
        'btnSaveInterfaces
        '
        Me.btnSaveInterfaces.Location = New System.Drawing.Point(708, 95)
        Me.btnSaveInterfaces.Name = "btnSaveInterfaces"
        Me.btnSaveInterfaces.Size = New System.Drawing.Size(92, 23)
        Me.btnSaveInterfaces.TabIndex = 15
        Me.btnSaveInterfaces.Text = "Save Interface"
        Me.btnSaveInterfaces.UseVisualStyleBackColor = True
        '
        'cboNetworkInterfaces
        '
        Me.cboNetworkInterfaces.FormattingEnabled = True
        Me.cboNetworkInterfaces.Location = New System.Drawing.Point(554, 97)
        Me.cboNetworkInterfaces.Name = "cboNetworkInterfaces"
        Me.cboNetworkInterfaces.Size = New System.Drawing.Size(148, 21)
        Me.cboNetworkInterfaces.TabIndex = 14
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(456, 101)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(92, 13)
        Me.Label19.TabIndex = 13
        Me.Label19.Text = "Network Interface"
        '
        'btnDbFilePath
        '
        Me.btnDbFilePath.Location = New System.Drawing.Point(708, 29)
        Me.btnDbFilePath.Name = "btnDbFilePath"
        Me.btnDbFilePath.Size = New System.Drawing.Size(75, 23)
        Me.btnDbFilePath.TabIndex = 12
        Me.btnDbFilePath.Text = "Browse"
        Me.btnDbFilePath.UseVisualStyleBackColor = True
        '
        'txtDbFilePath
        '
        Me.txtDbFilePath.Enabled = False
        Me.txtDbFilePath.Location = New System.Drawing.Point(351, 24)
        Me.txtDbFilePath.Multiline = True
        Me.txtDbFilePath.Name = "txtDbFilePath"
        Me.txtDbFilePath.Size = New System.Drawing.Size(351, 33)
        Me.txtDbFilePath.TabIndex = 11
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(277, 34)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(72, 13)
        Me.Label11.TabIndex = 10
        Me.Label11.Text = "Database File"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(17, 32)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(124, 13)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "Select Channels to Chart"
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.btnColor0)
        Me.Panel3.Controls.Add(Me.btnClearChannels)
        Me.Panel3.Controls.Add(Me.btnColor2)
        Me.Panel3.Controls.Add(Me.btnColor3)
        Me.Panel3.Controls.Add(Me.btnColor4)
        Me.Panel3.Controls.Add(Me.btnColor5)
        Me.Panel3.Controls.Add(Me.btnColor6)
        Me.Panel3.Controls.Add(Me.btnColor7)
        Me.Panel3.Controls.Add(Me.btnColor8)
        Me.Panel3.Controls.Add(Me.btnColor9)
        Me.Panel3.Controls.Add(Me.btnColor1)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.Panel2)
        Me.Panel3.Controls.Add(Me.Label8)
        Me.Panel3.Controls.Add(Me.Label7)
        Me.Panel3.Controls.Add(Me.cboChannelSelect7)
        Me.Panel3.Controls.Add(Me.cboChannelSelect8)
        Me.Panel3.Controls.Add(Me.cboChannelSelect9)
        Me.Panel3.Controls.Add(Me.cbochannelSelect6)
        Me.Panel3.Controls.Add(Me.cboChannelSelect5)
        Me.Panel3.Controls.Add(Me.cboChannelSelect4)
        Me.Panel3.Controls.Add(Me.cboChannelSelect3)
        Me.Panel3.Controls.Add(Me.cboChannelSelect2)
        Me.Panel3.Controls.Add(Me.cboChannelSelect1)
        Me.Panel3.Location = New System.Drawing.Point(19, 48)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(236, 403)
        Me.Panel3.TabIndex = 8
        '
        'btnColor0
        '
        Me.btnColor0.BackColor = System.Drawing.Color.Salmon
        Me.btnColor0.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnColor0.Location = New System.Drawing.Point(174, 282)
        Me.btnColor0.Name = "btnColor0"
        Me.btnColor0.Size = New System.Drawing.Size(40, 23)
        Me.btnColor0.TabIndex = 35
        Me.btnColor0.UseVisualStyleBackColor = False
        '
        'btnClearChannels
        '
        Me.btnClearChannels.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClearChannels.Location = New System.Drawing.Point(69, 7)
        Me.btnClearChannels.Name = "btnClearChannels"
        Me.btnClearChannels.Size = New System.Drawing.Size(75, 18)
        Me.btnClearChannels.TabIndex = 34
        Me.btnClearChannels.Text = "Clear"
        Me.btnClearChannels.UseCompatibleTextRendering = True
        Me.btnClearChannels.UseVisualStyleBackColor = True
        '
        'btnColor2
        '
        Me.btnColor2.BackColor = System.Drawing.Color.Salmon
        Me.btnColor2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnColor2.Location = New System.Drawing.Point(174, 57)
        Me.btnColor2.Name = "btnColor2"
        Me.btnColor2.Size = New System.Drawing.Size(40, 23)
        Me.btnColor2.TabIndex = 33
        Me.btnColor2.UseVisualStyleBackColor = False
        '
        'btnColor3
        '
        Me.btnColor3.BackColor = System.Drawing.Color.Salmon
        Me.btnColor3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnColor3.Location = New System.Drawing.Point(174, 84)
        Me.btnColor3.Name = "btnColor3"
        Me.btnColor3.Size = New System.Drawing.Size(40, 23)
        Me.btnColor3.TabIndex = 32
        Me.btnColor3.UseVisualStyleBackColor = False
        '
        'btnColor4
        '
        Me.btnColor4.BackColor = System.Drawing.Color.Salmon
        Me.btnColor4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnColor4.Location = New System.Drawing.Point(174, 111)
        Me.btnColor4.Name = "btnColor4"
        Me.btnColor4.Size = New System.Drawing.Size(40, 23)
        Me.btnColor4.TabIndex = 31
        Me.btnColor4.UseVisualStyleBackColor = False
        '
        'btnColor5
        '
        Me.btnColor5.BackColor = System.Drawing.Color.Salmon
        Me.btnColor5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnColor5.Location = New System.Drawing.Point(174, 139)
        Me.btnColor5.Name = "btnColor5"
        Me.btnColor5.Size = New System.Drawing.Size(40, 23)
        Me.btnColor5.TabIndex = 30
        Me.btnColor5.UseVisualStyleBackColor = False
        '
        'btnColor6
        '
        Me.btnColor6.BackColor = System.Drawing.Color.Salmon
        Me.btnColor6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnColor6.Location = New System.Drawing.Point(174, 166)
        Me.btnColor6.Name = "btnColor6"
        Me.btnColor6.Size = New System.Drawing.Size(40, 23)
        Me.btnColor6.TabIndex = 29
        Me.btnColor6.UseVisualStyleBackColor = False
        '
        'btnColor7
        '
        Me.btnColor7.BackColor = System.Drawing.Color.Salmon
        Me.btnColor7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnColor7.Location = New System.Drawing.Point(174, 193)
        Me.btnColor7.Name = "btnColor7"
        Me.btnColor7.Size = New System.Drawing.Size(40, 23)
        Me.btnColor7.TabIndex = 28
        Me.btnColor7.UseVisualStyleBackColor = False
        '
        'btnColor8
        '
        Me.btnColor8.BackColor = System.Drawing.Color.Salmon
        Me.btnColor8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnColor8.Location = New System.Drawing.Point(174, 220)
        Me.btnColor8.Name = "btnColor8"
        Me.btnColor8.Size = New System.Drawing.Size(40, 23)
        Me.btnColor8.TabIndex = 27
        Me.btnColor8.UseVisualStyleBackColor = False
        '
        'btnColor9
        '
        Me.btnColor9.BackColor = System.Drawing.Color.Salmon
        Me.btnColor9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnColor9.Location = New System.Drawing.Point(174, 247)
        Me.btnColor9.Name = "btnColor9"
        Me.btnColor9.Size = New System.Drawing.Size(40, 23)
        Me.btnColor9.TabIndex = 26
        Me.btnColor9.UseVisualStyleBackColor = False
        '
        'btnColor1
        '
        Me.btnColor1.BackColor = System.Drawing.Color.Salmon
        Me.btnColor1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnColor1.Location = New System.Drawing.Point(174, 30)
        Me.btnColor1.Name = "btnColor1"
        Me.btnColor1.Size = New System.Drawing.Size(40, 23)
        Me.btnColor1.TabIndex = 25
        Me.btnColor1.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(16, 290)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 13)
        Me.Label6.TabIndex = 24
        Me.Label6.Text = "Total Power"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.radBoth)
        Me.Panel2.Controls.Add(Me.radCh2)
        Me.Panel2.Controls.Add(Me.radCh1)
        Me.Panel2.Location = New System.Drawing.Point(18, 305)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(196, 89)
        Me.Panel2.TabIndex = 23
        '
        'radBoth
        '
        Me.radBoth.AutoSize = True
        Me.radBoth.Location = New System.Drawing.Point(10, 56)
        Me.radBoth.Name = "radBoth"
        Me.radBoth.Size = New System.Drawing.Size(69, 17)
        Me.radBoth.TabIndex = 28
        Me.radBoth.TabStop = True
        Me.radBoth.Text = "Ch1+Ch2"
        Me.radBoth.UseVisualStyleBackColor = True
        '
        'radCh2
        '
        Me.radCh2.AutoSize = True
        Me.radCh2.Location = New System.Drawing.Point(10, 34)
        Me.radCh2.Name = "radCh2"
        Me.radCh2.Size = New System.Drawing.Size(44, 17)
        Me.radCh2.TabIndex = 27
        Me.radCh2.TabStop = True
        Me.radCh2.Text = "Ch2"
        Me.radCh2.UseVisualStyleBackColor = True
        '
        'radCh1
        '
        Me.radCh1.AutoSize = True
        Me.radCh1.Location = New System.Drawing.Point(10, 13)
        Me.radCh1.Name = "radCh1"
        Me.radCh1.Size = New System.Drawing.Size(44, 17)
        Me.radCh1.TabIndex = 24
        Me.radCh1.TabStop = True
        Me.radCh1.Text = "Ch1"
        Me.radCh1.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(14, 252)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(27, 13)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "Last"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(15, 35)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(26, 13)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "First"
        '
        'cboChannelSelect7
        '
        Me.cboChannelSelect7.FormattingEnabled = True
        Me.cboChannelSelect7.Location = New System.Drawing.Point(47, 195)
        Me.cboChannelSelect7.Name = "cboChannelSelect7"
        Me.cboChannelSelect7.Size = New System.Drawing.Size(121, 21)
        Me.cboChannelSelect7.TabIndex = 8
        '
        'cboChannelSelect8
        '
        Me.cboChannelSelect8.FormattingEnabled = True
        Me.cboChannelSelect8.Location = New System.Drawing.Point(47, 222)
        Me.cboChannelSelect8.Name = "cboChannelSelect8"
        Me.cboChannelSelect8.Size = New System.Drawing.Size(121, 21)
        Me.cboChannelSelect8.TabIndex = 7
        '
        'cboChannelSelect9
        '
        Me.cboChannelSelect9.FormattingEnabled = True
        Me.cboChannelSelect9.Location = New System.Drawing.Point(47, 249)
        Me.cboChannelSelect9.Name = "cboChannelSelect9"
        Me.cboChannelSelect9.Size = New System.Drawing.Size(121, 21)
        Me.cboChannelSelect9.TabIndex = 6
        '
        'cbochannelSelect6
        '
        Me.cbochannelSelect6.FormattingEnabled = True
        Me.cbochannelSelect6.Location = New System.Drawing.Point(47, 168)
        Me.cbochannelSelect6.Name = "cbochannelSelect6"
        Me.cbochannelSelect6.Size = New System.Drawing.Size(121, 21)
        Me.cbochannelSelect6.TabIndex = 5
        '
        'cboChannelSelect5
        '
        Me.cboChannelSelect5.FormattingEnabled = True
        Me.cboChannelSelect5.Location = New System.Drawing.Point(47, 141)
        Me.cboChannelSelect5.Name = "cboChannelSelect5"
        Me.cboChannelSelect5.Size = New System.Drawing.Size(121, 21)
        Me.cboChannelSelect5.TabIndex = 4
        '
        'cboChannelSelect4
        '
        Me.cboChannelSelect4.FormattingEnabled = True
        Me.cboChannelSelect4.Location = New System.Drawing.Point(47, 113)
        Me.cboChannelSelect4.Name = "cboChannelSelect4"
        Me.cboChannelSelect4.Size = New System.Drawing.Size(121, 21)
        Me.cboChannelSelect4.TabIndex = 3
        '
        'cboChannelSelect3
        '
        Me.cboChannelSelect3.FormattingEnabled = True
        Me.cboChannelSelect3.Location = New System.Drawing.Point(47, 86)
        Me.cboChannelSelect3.Name = "cboChannelSelect3"
        Me.cboChannelSelect3.Size = New System.Drawing.Size(121, 21)
        Me.cboChannelSelect3.TabIndex = 2
        '
        'cboChannelSelect2
        '
        Me.cboChannelSelect2.FormattingEnabled = True
        Me.cboChannelSelect2.Location = New System.Drawing.Point(47, 59)
        Me.cboChannelSelect2.Name = "cboChannelSelect2"
        Me.cboChannelSelect2.Size = New System.Drawing.Size(121, 21)
        Me.cboChannelSelect2.TabIndex = 1
        '
        'cboChannelSelect1
        '
        Me.cboChannelSelect1.FormattingEnabled = True
        Me.cboChannelSelect1.Location = New System.Drawing.Point(47, 32)
        Me.cboChannelSelect1.Name = "cboChannelSelect1"
        Me.cboChannelSelect1.Size = New System.Drawing.Size(121, 21)
        Me.cboChannelSelect1.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(277, 151)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(82, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Channel Names"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label18)
        Me.Panel1.Controls.Add(Me.Label17)
        Me.Panel1.Controls.Add(Me.Label16)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.btnSaveChannels)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.txtAux5)
        Me.Panel1.Controls.Add(Me.txtAux4)
        Me.Panel1.Controls.Add(Me.txtAux3)
        Me.Panel1.Controls.Add(Me.txtAux2)
        Me.Panel1.Controls.Add(Me.txtAux1)
        Me.Panel1.Controls.Add(Me.txtCh2Polar)
        Me.Panel1.Controls.Add(Me.txtCh1Polar)
        Me.Panel1.Controls.Add(Me.txtCh2)
        Me.Panel1.Controls.Add(Me.txtCh1)
        Me.Panel1.Location = New System.Drawing.Point(278, 165)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(226, 286)
        Me.Panel1.TabIndex = 6
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(36, 80)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(26, 13)
        Me.Label18.TabIndex = 29
        Me.Label18.Text = "Ch2"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(12, 102)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(50, 13)
        Me.Label17.TabIndex = 28
        Me.Label17.Text = "Ch2Polar"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(31, 125)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(31, 13)
        Me.Label16.TabIndex = 27
        Me.Label16.Text = "Aux1"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(31, 148)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(31, 13)
        Me.Label15.TabIndex = 26
        Me.Label15.Text = "Aux2"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(31, 171)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(31, 13)
        Me.Label14.TabIndex = 25
        Me.Label14.Text = "Aux3"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(31, 194)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(31, 13)
        Me.Label13.TabIndex = 24
        Me.Label13.Text = "Aux4"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(31, 217)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(31, 13)
        Me.Label12.TabIndex = 23
        Me.Label12.Text = "Aux5"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(12, 58)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(50, 13)
        Me.Label10.TabIndex = 21
        Me.Label10.Text = "Ch1Polar"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(36, 35)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(26, 13)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "Ch1"
        '
        'btnSaveChannels
        '
        Me.btnSaveChannels.Location = New System.Drawing.Point(48, 250)
        Me.btnSaveChannels.Name = "btnSaveChannels"
        Me.btnSaveChannels.Size = New System.Drawing.Size(127, 23)
        Me.btnSaveChannels.TabIndex = 19
        Me.btnSaveChannels.Text = "Save Channel Names"
        Me.btnSaveChannels.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(98, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 13)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Channel Name"
        '
        'txtAux5
        '
        Me.txtAux5.Location = New System.Drawing.Point(68, 214)
        Me.txtAux5.Name = "txtAux5"
        Me.txtAux5.Size = New System.Drawing.Size(138, 20)
        Me.txtAux5.TabIndex = 17
        '
        'txtAux4
        '
        Me.txtAux4.Location = New System.Drawing.Point(68, 191)
        Me.txtAux4.Name = "txtAux4"
        Me.txtAux4.Size = New System.Drawing.Size(138, 20)
        Me.txtAux4.TabIndex = 16
        '
        'txtAux3
        '
        Me.txtAux3.Location = New System.Drawing.Point(68, 168)
        Me.txtAux3.Name = "txtAux3"
        Me.txtAux3.Size = New System.Drawing.Size(138, 20)
        Me.txtAux3.TabIndex = 15
        '
        'txtAux2
        '
        Me.txtAux2.Location = New System.Drawing.Point(68, 145)
        Me.txtAux2.Name = "txtAux2"
        Me.txtAux2.Size = New System.Drawing.Size(138, 20)
        Me.txtAux2.TabIndex = 14
        '
        'txtAux1
        '
        Me.txtAux1.Location = New System.Drawing.Point(68, 122)
        Me.txtAux1.Name = "txtAux1"
        Me.txtAux1.Size = New System.Drawing.Size(138, 20)
        Me.txtAux1.TabIndex = 13
        '
        'txtCh2Polar
        '
        Me.txtCh2Polar.Location = New System.Drawing.Point(68, 99)
        Me.txtCh2Polar.Name = "txtCh2Polar"
        Me.txtCh2Polar.Size = New System.Drawing.Size(138, 20)
        Me.txtCh2Polar.TabIndex = 12
        '
        'txtCh1Polar
        '
        Me.txtCh1Polar.Location = New System.Drawing.Point(68, 55)
        Me.txtCh1Polar.Name = "txtCh1Polar"
        Me.txtCh1Polar.Size = New System.Drawing.Size(138, 20)
        Me.txtCh1Polar.TabIndex = 11
        '
        'txtCh2
        '
        Me.txtCh2.Location = New System.Drawing.Point(68, 77)
        Me.txtCh2.Name = "txtCh2"
        Me.txtCh2.Size = New System.Drawing.Size(138, 20)
        Me.txtCh2.TabIndex = 10
        '
        'txtCh1
        '
        Me.txtCh1.Location = New System.Drawing.Point(68, 32)
        Me.txtCh1.Name = "txtCh1"
        Me.txtCh1.Size = New System.Drawing.Size(138, 20)
        Me.txtCh1.TabIndex = 9
        '
        'btnSavePort
        '
        Me.btnSavePort.Location = New System.Drawing.Point(708, 68)
        Me.btnSavePort.Name = "btnSavePort"
        Me.btnSavePort.Size = New System.Drawing.Size(75, 23)
        Me.btnSavePort.TabIndex = 4
        Me.btnSavePort.Text = "Save Port"
        Me.btnSavePort.UseVisualStyleBackColor = True
        '
        'txtUdpPort
        '
        Me.txtUdpPort.Location = New System.Drawing.Point(554, 70)
        Me.txtUdpPort.Name = "txtUdpPort"
        Me.txtUdpPort.Size = New System.Drawing.Size(67, 20)
        Me.txtUdpPort.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(426, 73)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(122, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "tenEcmServer UDP Port"
        '
        'pagData
        '
        Me.pagData.Controls.Add(Me.lblDataTitle)
        Me.pagData.Controls.Add(Me.grdEcm)
        Me.pagData.Location = New System.Drawing.Point(4, 22)
        Me.pagData.Name = "pagData"
        Me.pagData.Size = New System.Drawing.Size(807, 473)
        Me.pagData.TabIndex = 2
        Me.pagData.Text = "Data"
        Me.pagData.UseVisualStyleBackColor = True
        '
        'lblDataTitle
        '
        Me.lblDataTitle.AutoSize = True
        Me.lblDataTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataTitle.Location = New System.Drawing.Point(6, 10)
        Me.lblDataTitle.Name = "lblDataTitle"
        Me.lblDataTitle.Size = New System.Drawing.Size(97, 24)
        Me.lblDataTitle.TabIndex = 2
        Me.lblDataTitle.Text = "Data Title"
        '
        'pagChart
        '
        Me.pagChart.Controls.Add(Me.lblPacketsReceived)
        Me.pagChart.Controls.Add(Me.cboShowLastMinutes)
        Me.pagChart.Controls.Add(Me.lblShowLastMinutes)
        Me.pagChart.Controls.Add(Me.lblShowLast)
        Me.pagChart.Controls.Add(Me.lblChartTitle)
        Me.pagChart.Controls.Add(Me.btnUpdateChart)
        Me.pagChart.Controls.Add(Me.picChart)
        Me.pagChart.Location = New System.Drawing.Point(4, 22)
        Me.pagChart.Name = "pagChart"
        Me.pagChart.Padding = New System.Windows.Forms.Padding(3)
        Me.pagChart.Size = New System.Drawing.Size(807, 473)
        Me.pagChart.TabIndex = 1
        Me.pagChart.Text = "Chart"
        Me.pagChart.UseVisualStyleBackColor = True
        '
        'lblPacketsReceived
        '
        Me.lblPacketsReceived.AutoSize = True
        Me.lblPacketsReceived.Location = New System.Drawing.Point(468, 29)
        Me.lblPacketsReceived.Name = "lblPacketsReceived"
        Me.lblPacketsReceived.Size = New System.Drawing.Size(112, 13)
        Me.lblPacketsReceived.TabIndex = 9
        Me.lblPacketsReceived.Text = "No Packets Received"
        '
        'cboShowLastMinutes
        '
        Me.cboShowLastMinutes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboShowLastMinutes.FormattingEnabled = True
        Me.cboShowLastMinutes.Location = New System.Drawing.Point(715, 1)
        Me.cboShowLastMinutes.Name = "cboShowLastMinutes"
        Me.cboShowLastMinutes.Size = New System.Drawing.Size(42, 21)
        Me.cboShowLastMinutes.TabIndex = 8
        '
        'lblShowLastMinutes
        '
        Me.lblShowLastMinutes.AutoSize = True
        Me.lblShowLastMinutes.Location = New System.Drawing.Point(759, 4)
        Me.lblShowLastMinutes.Name = "lblShowLastMinutes"
        Me.lblShowLastMinutes.Size = New System.Drawing.Size(43, 13)
        Me.lblShowLastMinutes.TabIndex = 7
        Me.lblShowLastMinutes.Text = "minutes"
        '
        'lblShowLast
        '
        Me.lblShowLast.AutoSize = True
        Me.lblShowLast.Location = New System.Drawing.Point(660, 4)
        Me.lblShowLast.Name = "lblShowLast"
        Me.lblShowLast.Size = New System.Drawing.Size(53, 13)
        Me.lblShowLast.TabIndex = 6
        Me.lblShowLast.Text = "Show last"
        '
        'lblChartTitle
        '
        Me.lblChartTitle.AutoSize = True
        Me.lblChartTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChartTitle.Location = New System.Drawing.Point(1, 24)
        Me.lblChartTitle.Name = "lblChartTitle"
        Me.lblChartTitle.Size = New System.Drawing.Size(105, 24)
        Me.lblChartTitle.TabIndex = 5
        Me.lblChartTitle.Text = "Chart Title"
        '
        'btnUpdateChart
        '
        Me.btnUpdateChart.Location = New System.Drawing.Point(687, 24)
        Me.btnUpdateChart.Name = "btnUpdateChart"
        Me.btnUpdateChart.Size = New System.Drawing.Size(92, 23)
        Me.btnUpdateChart.TabIndex = 4
        Me.btnUpdateChart.Text = "Update Chart"
        Me.btnUpdateChart.UseVisualStyleBackColor = True
        '
        'pagLog
        '
        Me.pagLog.Controls.Add(Me.CheckedListBox1)
        Me.pagLog.Controls.Add(Me.lblDroppedPackets)
        Me.pagLog.Controls.Add(Me.lstLog)
        Me.pagLog.Location = New System.Drawing.Point(4, 22)
        Me.pagLog.Name = "pagLog"
        Me.pagLog.Size = New System.Drawing.Size(807, 473)
        Me.pagLog.TabIndex = 3
        Me.pagLog.Text = "Log"
        Me.pagLog.UseVisualStyleBackColor = True
        '
        'CheckedListBox1
        '
        Me.CheckedListBox1.FormattingEnabled = True
        Me.CheckedListBox1.Location = New System.Drawing.Point(574, -31)
        Me.CheckedListBox1.Name = "CheckedListBox1"
        Me.CheckedListBox1.Size = New System.Drawing.Size(120, 19)
        Me.CheckedListBox1.TabIndex = 2
        '
        'lblDroppedPackets
        '
        Me.lblDroppedPackets.AutoSize = True
        Me.lblDroppedPackets.Location = New System.Drawing.Point(683, 12)
        Me.lblDroppedPackets.Name = "lblDroppedPackets"
        Me.lblDroppedPackets.Size = New System.Drawing.Size(99, 13)
        Me.lblDroppedPackets.TabIndex = 1
        Me.lblDroppedPackets.Text = "0 Dropped Packets"
        '
        'lstLog
        '
        Me.lstLog.FormattingEnabled = True
        Me.lstLog.HorizontalScrollbar = True
        Me.lstLog.Location = New System.Drawing.Point(0, 35)
        Me.lstLog.Name = "lstLog"
        Me.lstLog.Size = New System.Drawing.Size(807, 446)
        Me.lstLog.TabIndex = 0
        '
        'dlgFile
        '
        Me.dlgFile.FileName = "OpenFileDialog1"
        '
        'lblNoData
        '
        Me.lblNoData.AutoSize = True
        Me.lblNoData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNoData.ForeColor = System.Drawing.Color.Red
        Me.lblNoData.Location = New System.Drawing.Point(24, 14)
        Me.lblNoData.Name = "lblNoData"
        Me.lblNoData.Size = New System.Drawing.Size(155, 13)
        Me.lblNoData.TabIndex = 5
        Me.lblNoData.Text = "No tenEcmDbLogger Data"
        '
        'pnlDates
        '
        Me.pnlDates.Controls.Add(Me.chkToday)
        Me.pnlDates.Controls.Add(Me.btnDatesUpdate)
        Me.pnlDates.Controls.Add(Me.chkDates)
        Me.pnlDates.Controls.Add(Me.Label22)
        Me.pnlDates.Controls.Add(Me.Label21)
        Me.pnlDates.Controls.Add(Me.datTo)
        Me.pnlDates.Controls.Add(Me.datFrom)
        Me.pnlDates.Location = New System.Drawing.Point(268, 2)
        Me.pnlDates.Name = "pnlDates"
        Me.pnlDates.Size = New System.Drawing.Size(295, 53)
        Me.pnlDates.TabIndex = 10
        '
        'chkToday
        '
        Me.chkToday.AutoSize = True
        Me.chkToday.Location = New System.Drawing.Point(207, 30)
        Me.chkToday.Name = "chkToday"
        Me.chkToday.Size = New System.Drawing.Size(56, 17)
        Me.chkToday.TabIndex = 16
        Me.chkToday.Text = "Today"
        Me.chkToday.UseVisualStyleBackColor = True
        '
        'btnDatesUpdate
        '
        Me.btnDatesUpdate.Location = New System.Drawing.Point(218, 4)
        Me.btnDatesUpdate.Name = "btnDatesUpdate"
        Me.btnDatesUpdate.Size = New System.Drawing.Size(68, 21)
        Me.btnDatesUpdate.TabIndex = 15
        Me.btnDatesUpdate.Text = "Update"
        Me.btnDatesUpdate.UseVisualStyleBackColor = True
        '
        'chkDates
        '
        Me.chkDates.AutoSize = True
        Me.chkDates.Location = New System.Drawing.Point(4, 18)
        Me.chkDates.Name = "chkDates"
        Me.chkDates.Size = New System.Drawing.Size(80, 17)
        Me.chkDates.TabIndex = 14
        Me.chkDates.Text = "Use Range"
        Me.chkDates.UseVisualStyleBackColor = True
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(87, 7)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(30, 13)
        Me.Label22.TabIndex = 13
        Me.Label22.Text = "From"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(97, 31)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(20, 13)
        Me.Label21.TabIndex = 12
        Me.Label21.Text = "To"
        '
        'datTo
        '
        Me.datTo.CustomFormat = "MM/dd/yyyy"
        Me.datTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.datTo.Location = New System.Drawing.Point(119, 28)
        Me.datTo.MinDate = New Date(2009, 1, 1, 0, 0, 0, 0)
        Me.datTo.Name = "datTo"
        Me.datTo.ShowUpDown = True
        Me.datTo.Size = New System.Drawing.Size(85, 20)
        Me.datTo.TabIndex = 11
        '
        'datFrom
        '
        Me.datFrom.CustomFormat = "MM/dd/yyyy"
        Me.datFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.datFrom.Location = New System.Drawing.Point(119, 4)
        Me.datFrom.MinDate = New Date(2009, 1, 1, 0, 0, 0, 0)
        Me.datFrom.Name = "datFrom"
        Me.datFrom.ShowUpDown = True
        Me.datFrom.Size = New System.Drawing.Size(85, 20)
        Me.datFrom.TabIndex = 10
        '
        'cboChartType
        '
        Me.cboChartType.FormattingEnabled = True
        Me.cboChartType.Location = New System.Drawing.Point(667, 7)
        Me.cboChartType.Name = "cboChartType"
        Me.cboChartType.Size = New System.Drawing.Size(139, 21)
        Me.cboChartType.TabIndex = 16
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(633, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 13)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Chart"
        '
        'chklstChannels
        '
        Me.chklstChannels.CheckOnClick = True
        Me.chklstChannels.FormattingEnabled = True
        Me.chklstChannels.Location = New System.Drawing.Point(670, 35)
        Me.chklstChannels.Name = "chklstChannels"
        Me.chklstChannels.Size = New System.Drawing.Size(136, 19)
        Me.chklstChannels.TabIndex = 17
        Me.chklstChannels.Visible = False
        '
        'btnSelectChannels
        '
        Me.btnSelectChannels.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelectChannels.Location = New System.Drawing.Point(667, 24)
        Me.btnSelectChannels.Name = "btnSelectChannels"
        Me.btnSelectChannels.Size = New System.Drawing.Size(140, 22)
        Me.btnSelectChannels.TabIndex = 19
        Me.btnSelectChannels.Text = "Select Channels"
        Me.btnSelectChannels.UseCompatibleTextRendering = True
        Me.btnSelectChannels.UseVisualStyleBackColor = True
        Me.btnSelectChannels.Visible = False
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(814, 534)
        Me.Controls.Add(Me.btnSelectChannels)
        Me.Controls.Add(Me.chklstChannels)
        Me.Controls.Add(Me.cboChartType)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pnlDates)
        Me.Controls.Add(Me.lblNoData)
        Me.Controls.Add(Me.tabEcm)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "tenEcmCharts"
        CType(Me.grdEcm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picChart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabEcm.ResumeLayout(False)
        Me.pagChartOptions.ResumeLayout(False)
        Me.pagChartOptions.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pagData.ResumeLayout(False)
        Me.pagData.PerformLayout()
        Me.pagChart.ResumeLayout(False)
        Me.pagChart.PerformLayout()
        Me.pagLog.ResumeLayout(False)
        Me.pagLog.PerformLayout()
        Me.pnlDates.ResumeLayout(False)
        Me.pnlDates.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
