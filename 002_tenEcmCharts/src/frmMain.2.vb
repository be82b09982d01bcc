Imports System.Net
Imports tenEcmReceive

Partial Public Class frmMain

	Inherits System.Windows.Forms.Form

    Private WithEvents EcmReceiver As tenEcmReceive.tenEcmReceive

	Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		'------------------------------------------------
		' Start a timer to allow form to display
		'------------------------------------------------
		tmrStartup.Start()

	End Sub

	Private Sub tmrStartup_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrStartup.Tick

		' Stopping first makes this startup work run once, after the form has had a chance to
		' paint.
		tmrStartup.Stop()
        tenLog("tenEcmCharts(" & Version() & ") Started")

		'------------------------------------------------
		' Handle Version Updates
		'------------------------------------------------
		If My.Settings.UpgradeSettings = True Then
			' Upgrade copies settings saved by an earlier version of the application; clearing the
			' flag and saving keeps this to the first run after an update.
			My.Settings.Upgrade()
			My.Settings.UpgradeSettings = False
			My.Settings.Save()
		End If

		' Ten colour buttons read ChannelColors(0) to (9) below, so shorter saved lists are padded
		' here with "-256", the ARGB value the existing code marks as yellow.
		While My.Settings.ChannelColors.Count < 10
            My.Settings.ChannelColors.Add("-256")
            My.Settings.Save()
            tenLog("Extended Settings.ChannelColors")
        End While

		'------------------------------------------------
		' Setup File for an Image used for reports
		'------------------------------------------------
		ChartFile = My.Computer.FileSystem.SpecialDirectories.Temp & "\tenEcmCharts.png"

		'------------------------------------------------
		' Setup the Network Receive Interface
		'------------------------------------------------
		Dim anInteface As Integer

		Dim addresses() As String = GetIpAddresses()
		For anInteface = 0 To addresses.Length - 1
			cboNetworkInterfaces.Items.Add(addresses(anInteface))
		Next

		' FindStringExact returns -1 when the saved interface is no longer present, so the first
		' entry is used; index 0 needs at least one address.
		If cboNetworkInterfaces.FindStringExact(My.Settings.NetworkInterface) >= 0 Then
			cboNetworkInterfaces.SelectedIndex = cboNetworkInterfaces.FindStringExact(My.Settings.NetworkInterface)
		Else
			cboNetworkInterfaces.SelectedIndex = 0
		End If

		' The combo was filled from addresses in the same order, so its selected index also
		' indexes this array.
		Dim networkInterface As String = addresses(cboNetworkInterfaces.SelectedIndex)
		Dim address As IPAddress
		' "Any" binds to every local interface; any other entry must be parseable IP text or Parse
		' throws.
		If networkInterface = "Any" Then
			address = IPAddress.Any
		Else
			address = IPAddress.Parse(networkInterface)
		End If

		cboNetworkInterfaces.Enabled = True
		btnSaveInterfaces.Visible = True

        tenLog("Using Network Interface: " & networkInterface)

        txtReceiveTimeout.Text = My.Settings.ReceiveTimeout.ToString
        EcmReceiver = New tenEcmReceive.tenEcmReceive(address, My.Settings.UdpPort)
        EcmReceiver.TimeOutSeconds = My.Settings.ReceiveTimeout
        tenLog("Now Listening on UDP Port " & My.Settings.UdpPort)

		'----------------------------------------------
		' Setup DB File used for historical reporting
		'----------------------------------------------
        If My.Settings.DbFilePath.Length() > 2 Then
            DbPath = My.Settings.DbFilePath
        Else
            Dim baseFolder As String = My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData
            ' IndexOf returns -1 when the folder name is absent, and Substring then throws.
            Dim index As Integer = baseFolder.IndexOf("tenEcmCharts\")
            DbPath = baseFolder.Substring(0, index) & "tenEcmDbLogger\tenEcm12xx.db3"
        End If
        txtDbFilePath.Text = DbPath

        ' FoundDB must be set before FillChartSelectionList runs, because the history chart types
        ' are offered only when it is True.
        If TableExists(DbPath) Then
            tenLog("Using DB file: " & DbPath)
			FoundDB = True
			lblNoData.Visible = False
		Else
            tenLog("DB missing: " & DbPath)
            FoundDB = False
			lblNoData.Visible = True
		End If

		'----------------------------------------------
		' Setup Tab Control titles and Chart Options
		'----------------------------------------------
		For anInteface = 0 To tabEcm.TabCount - 1
			' TabNames needs at least as many entries as there are tabs.
			tabEcm.TabPages(anInteface).Text = TabNames(anInteface)
		Next

		FillChartSelectionList()

		' UDP PORT
		txtUdpPort.Text = My.Settings.UdpPort

		'----------------------------------------------
		' Setup Channel Selections
		'----------------------------------------------
		ChannelCbos.Add(cboChannelSelect1)
		ChannelCbos.Add(cboChannelSelect2)
		ChannelCbos.Add(cboChannelSelect3)
		ChannelCbos.Add(cboChannelSelect4)
		ChannelCbos.Add(cboChannelSelect5)
		ChannelCbos.Add(cbochannelSelect6)
		ChannelCbos.Add(cboChannelSelect7)
		ChannelCbos.Add(cboChannelSelect8)
		ChannelCbos.Add(cboChannelSelect9)

		RefreshChannelNames()

        ' Handlers are attached only after RefreshChannelNames, so selection changes it makes do
        ' not reach ChannelSelectedChanged.
        For anInteface = 0 To 8
            AddHandler ChannelCbos(anInteface).SelectedIndexChanged, AddressOf ChannelSelectedChanged
        Next

        ' 1 and 2 select a single channel and 3 selects both; any other value falls back to
        ' channel 1 and is logged.
        Select Case (My.Settings.TotalPowerChannel)
            Case 1
                radCh1.Checked = True
            Case 2
                radCh2.Checked = True
            Case 3
                radBoth.Checked = True
            Case Else
                radCh1.Checked = True
                tenLog("Invalid Settings.TotalPowerChannel: " & My.Settings.TotalPowerChannel)
        End Select

        '----------------------------------------------
        ' Setup Channel Names
        '----------------------------------------------
        ChannelNamesTxts.Add(txtCh1)
        ChannelNamesTxts.Add(txtCh1Polar)
        ChannelNamesTxts.Add(txtCh2)
        ChannelNamesTxts.Add(txtCh2Polar)
        ChannelNamesTxts.Add(txtAux1)
        ChannelNamesTxts.Add(txtAux2)
        ChannelNamesTxts.Add(txtAux3)
        ChannelNamesTxts.Add(txtAux4)
        ChannelNamesTxts.Add(txtAux5)

        For anInteface = 0 To 8
            ' The Tag carries the index 0 to 8 so one shared handler can tell which name changed;
            ' ChannelNames needs at least nine entries.
            ChannelNamesTxts(anInteface).Tag = anInteface
            Dim channelText As String = My.Settings.ChannelNames(anInteface)
            ChannelNamesTxts(anInteface).Text = channelText
        Next

        ' ------------------------------------------------
        ' Setup color Selectors
        ' -----------------------------------------------
        ChannelColorsBtns.Add(btnColor0)
        ChannelColorsBtns.Add(btnColor1)
        ChannelColorsBtns.Add(btnColor2)
        ChannelColorsBtns.Add(btnColor3)
        ChannelColorsBtns.Add(btnColor4)
        ChannelColorsBtns.Add(btnColor5)
        ChannelColorsBtns.Add(btnColor6)
        ChannelColorsBtns.Add(btnColor7)
        ChannelColorsBtns.Add(btnColor8)
        ChannelColorsBtns.Add(btnColor9)

        For anInteface = 0 To 9
            ChannelColorsBtns(anInteface).BackColor = Color.FromArgb(-256)  ' Yellow
            ' Colours are stored as ARGB integer strings; the Tag gives ChannelColorClick the
            ' index into ChannelColors.
            ChannelColorsBtns(anInteface).BackColor = Color.FromArgb(CInt(My.Settings.ChannelColors(anInteface)))
            ChannelColorsBtns(anInteface).Tag = anInteface
            AddHandler ChannelColorsBtns(anInteface).Click, AddressOf ChannelColorClick
        Next

        '----------------------------------------------
		' Reset showing last Minutes
		'----------------------------------------------
		lblShowLast.Top = 24
		lblShowLast.Visible = False

		lblShowLastMinutes.Top = 24
		lblShowLastMinutes.Visible = False

		cboShowLastMinutes.Top = 21
		cboShowLastMinutes.Visible = False
		cboShowLastMinutes.Items.Add("5")
		cboShowLastMinutes.Items.Add("15")
		cboShowLastMinutes.Items.Add("30")
		cboShowLastMinutes.Items.Add("60")
		' ShowLastMinutes is an index into the list above, not a minute count, e.g. 2 selects
		' "30"; it must be 0 to 3.
		cboShowLastMinutes.SelectedIndex = My.Settings.ShowLastMinutes

		'----------------------------------------------
		' Dates Defaults
		'----------------------------------------------
		btnUpdateChart.Visible = False

		chkDates.Checked = My.Settings.UseDates
		datFrom.Enabled = My.Settings.UseDates
		' With UseToday the end date is forced to today, so it cannot be edited.
		datTo.Enabled = My.Settings.UseDates And Not My.Settings.UseToday
		chkToday.Checked = My.Settings.UseToday
		chkToday.Enabled = My.Settings.UseDates

		FillDateControls()

		btnDatesUpdate.Visible = False

		'------------------------------------------------
		' Display the controls to select/deselect
		' real-time or historical data
		'------------------------------------------------
		chklstChannels.Visible = False
		chklstChannels.Top = 60

		btnSelectChannels.Top = 32
		btnSelectChannels.Left = 667
		btnSelectChannels.Text = "Select Channels"
		btnSelectChannels.Visible = True

		'------------------------------------------------
		' Add the chart and configure the screen
		'------------------------------------------------
        ShowChart()

		UpAndRunning = True

        GenerateChart()					 ' Start with a blank chart

	End Sub

	Private Sub FillDateControls()

		' Setting Value outside MinDate..MaxDate throws, so the saved dates are clamped into that
		' range before being assigned below.
		datFrom.MaxDate = Now
		datTo.MaxDate = Now

		' A negative day difference means the saved date falls on a later calendar day than today.
		If (DateDiff(DateInterval.Day,
					 My.Settings.FromDate,
					 Now) < 0) Then
			My.Settings.FromDate = Now
			My.Settings.Save()
		End If

		' A positive difference means the saved date is earlier than the earliest date the picker
		' accepts.
		If DateDiff(DateInterval.Day,
				   My.Settings.FromDate,
				   datFrom.MinDate) > 0 Then
			My.Settings.FromDate = datFrom.MinDate
			My.Settings.Save()
		End If

		' Fix future Dates
		If DateDiff(DateInterval.Day,
				My.Settings.ToDate,
				Now) < 0 Then
			My.Settings.ToDate = Now
			My.Settings.Save()
		End If

		' Fix too old Dates
		If DateDiff(DateInterval.Day,
				   My.Settings.ToDate,
				   datTo.MinDate) > 0 Then
			My.Settings.ToDate = datTo.MinDate
			My.Settings.Save()
		End If

		datFrom.Value = My.Settings.FromDate
		If My.Settings.UseToday Then
			datTo.Value = Today
		Else
			datTo.Value = My.Settings.ToDate
		End If

	End Sub

	Private Sub FillChartSelectionList()

		' Clearing first keeps repeated calls from adding the chart types twice.
		cboChartType.Items.Clear()
		cboChartType.Items.Add("Real Time")		 ' The only option if we don't have a History file
		If FoundDB Then
			cboChartType.Items.Add("Average Hour")
			cboChartType.Items.Add("Every Hour")
			cboChartType.Items.Add("Every Day")
			cboChartType.Items.Add("Every Month")
		End If

		' ChartType is saved as display text, so a saved history type is not found when no
		' database exists and the chart falls back to "Real Time" at index 0.
		Dim selectedIndex As Integer = cboChartType.FindStringExact(My.Settings.ChartType)
		If (selectedIndex > -1) Then
			cboChartType.SelectedIndex = selectedIndex
		Else
			cboChartType.SelectedIndex = 0
        End If

    End Sub

End Class
