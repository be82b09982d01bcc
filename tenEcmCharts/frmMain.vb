' Main window of a charting tool that receives packets of nine channel readings over UDP and reads
' hourly totals from a SQLite history file, then draws them as charts and fills a data grid.
' Startup waits for tmrStartup, then restores settings, opens the receiver, checks the history
' file, and wires up the channel lists and colour buttons. It then sets UpAndRunning, which every
' change handler checks before saving settings or redrawing. Each received packet is counted,
' checked for gaps, kept in RealtimeData for 60 minutes and redraws the Real Time chart.
' GenerateChart is the only drawing path: it builds legends, colours and columns from the chosen
' channels, takes rows from RealtimeData or from HourlyData through ReadHourlyData and
' SumHourlyData, and has EcmChart write ChartFile for picChart.
Imports System.Net
Imports tenEcmReceive

Partial Public Class frmMain

	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses follow whatever instance is assigned; when
    ''' RestartReceiver replaces it, the three handlers attach to the new one without AddHandler.
    ''' </summary>
    Private WithEvents EcmReceiver As tenEcmReceive.tenEcmReceive
    ''' <summary>
    ''' Readings from tenEcmServer by time received, the last 60 minutes.
    ''' </summary>
    Private RealtimeData As New SortedList(Of DateTime, Double())

	Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		'------------------------------------------------
		' Start a timer to allow form to display
		'------------------------------------------------
		tmrStartup.Start()

	End Sub

	Private Sub tmrStartup_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrStartup.Tick

		' Stopping first makes this setup run once; a second tick would add the interfaces, list
		' entries and handlers again.
		tmrStartup.Stop()
        tenLog("tenEcmCharts(" & Version() & ") Started")

		'------------------------------------------------
		' Handle Version Updates
		'------------------------------------------------
		If My.Settings.UpgradeSettings = True Then
			' Upgrade brings in the settings saved by the previously installed version; clearing
			' the flag and saving stops this from repeating on every start.
			My.Settings.Upgrade()
			My.Settings.UpgradeSettings = False
			My.Settings.Save()
		End If

		' Ten colour buttons read ChannelColors(0) to (9) below, so shorter saved lists are padded
		' here with yellow.
		While My.Settings.ChannelColors.Count < 10
            ' A list that already holds ten or more entries is left as it is.
            My.Settings.ChannelColors.Add(Color.Yellow.ToArgb.ToString)
            My.Settings.Save()
            tenLog("Extended Settings.ChannelColors")
        End While

		'------------------------------------------------
		' Setup File for an Image used for reports
		'------------------------------------------------
		ChartFile = My.Computer.FileSystem.SpecialDirectories.Temp & Path.DirectorySeparatorChar & "tenEcmCharts.png"

		'------------------------------------------------
		' Setup the Network Receive Interface
		'------------------------------------------------
		Dim anIndex As Integer

		' The combo gets the same strings in the same order as addresses, so a combo index later
		' picks the matching array entry; index 0 is "Any".
		Dim addresses() As String = GetIpAddresses()
		For anIndex = 0 To addresses.Length - 1
			cboNetworkInterfaces.Items.Add(addresses(anIndex))
		Next

		' A saved interface that is no longer on this machine falls back to index 0, "Any".
		If cboNetworkInterfaces.FindStringExact(My.Settings.NetworkInterface) >= 0 Then
			cboNetworkInterfaces.SelectedIndex = cboNetworkInterfaces.FindStringExact(My.Settings.NetworkInterface)
		Else
			cboNetworkInterfaces.SelectedIndex = 0
		End If

		Dim networkInterface As String = addresses(cboNetworkInterfaces.SelectedIndex)
		Dim address As IPAddress
		' "Any" maps to IPAddress.Any; every other entry came from an IPv4 address's ToString, so
		' Parse reads it back.
		If networkInterface = "Any" Then
			address = IPAddress.Any
		Else
			address = IPAddress.Parse(networkInterface)
		End If

		cboNetworkInterfaces.Enabled = True
		btnSaveInterfaces.Visible = True

        tenLog("Using Network Interface: " & networkInterface)

        txtReceiveTimeout.Text = My.Settings.ReceiveTimeout.ToString
        ' The receiver takes its address and port when it is constructed, so changing either later
        ' goes through RestartReceiver; the timeout can be changed in place.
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
            ' The default sits beside this program's shared data folder: the text before
            ' "tenEcmCharts" and the separator is kept and the logger's folder is appended, so
            ' <base>/tenEcmCharts/<rest> becomes <base>/tenEcmDbLogger/tenEcm12xx.db3.
            Dim index As Integer = baseFolder.IndexOf("tenEcmCharts" & Path.DirectorySeparatorChar)
            DbPath = baseFolder.Substring(0, index) & Path.Combine("tenEcmDbLogger", "tenEcm12xx.db3")
        End If
        txtDbFilePath.Text = DbPath

        ' FoundDB must be set before FillChartSelectionList below, which lists the history chart
        ' types only when it is True.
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
		For anIndex = 0 To tabEcm.TabCount - 1
			' TabNames gives one title per page, matched by page index.
			tabEcm.TabPages(anIndex).Text = TabNames(anIndex)
		Next

		FillChartSelectionList()

		' UDP PORT
		txtUdpPort.Text = My.Settings.UdpPort

		'----------------------------------------------
		' Setup Channel Selections
		'----------------------------------------------
		ChannelCbos.Add(cboChannelSelect1)
		' Position 0 to 8 in ChannelCbos is the key shared with My.Settings.SelectedChannels and,
		' through FillSelectedChannels, with colour entries 1 to 9.
		ChannelCbos.Add(cboChannelSelect2)
		ChannelCbos.Add(cboChannelSelect3)
		ChannelCbos.Add(cboChannelSelect4)
		ChannelCbos.Add(cboChannelSelect5)
		ChannelCbos.Add(cbochannelSelect6)
		ChannelCbos.Add(cboChannelSelect7)
		ChannelCbos.Add(cboChannelSelect8)
		ChannelCbos.Add(cboChannelSelect9)

		' Restoring the selections here saves nothing: the SelectedIndexChanged handlers are added
		' only in the loop below, and UpAndRunning is still False.
		RefreshChannelNames()

        For anIndex = 0 To 8
            AddHandler ChannelCbos(anIndex).SelectedIndexChanged, AddressOf ChannelSelectedChanged
        Next

        ' 1 means Ch1, 2 means Ch2 and 3 means both; GenerateChart writes the radio choice back,
        ' so an invalid saved value becomes 1 on the first chart.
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
        ' The text boxes are in reading order (Ch1, Ch1Polar, Ch2, Ch2Polar, Aux1 to Aux5), which
        ' is the same order as indexes 0 to 8 of each reading array and the columns in
        ' ReadHourlyData.
        ChannelNamesTxts.Add(txtCh1Polar)
        ChannelNamesTxts.Add(txtCh2)
        ChannelNamesTxts.Add(txtCh2Polar)
        ChannelNamesTxts.Add(txtAux1)
        ChannelNamesTxts.Add(txtAux2)
        ChannelNamesTxts.Add(txtAux3)
        ChannelNamesTxts.Add(txtAux4)
        ChannelNamesTxts.Add(txtAux5)

        For anIndex = 0 To 8
            ' Names typed here take effect only when btnSaveChannels writes all nine back.
            ChannelNamesTxts(anIndex).Tag = anIndex
            ChannelNamesTxts(anIndex).Text = My.Settings.ChannelNames(anIndex)
        Next

        ' ------------------------------------------------
        ' Setup color Selectors
        ' -----------------------------------------------
        ChannelColorsBtns.Add(btnColor0)
        ' Button 0 colours Total Power; buttons 1 to 9 colour the channels picked in lists 1 to 9.
        ChannelColorsBtns.Add(btnColor1)
        ChannelColorsBtns.Add(btnColor2)
        ChannelColorsBtns.Add(btnColor3)
        ChannelColorsBtns.Add(btnColor4)
        ChannelColorsBtns.Add(btnColor5)
        ChannelColorsBtns.Add(btnColor6)
        ChannelColorsBtns.Add(btnColor7)
        ChannelColorsBtns.Add(btnColor8)
        ChannelColorsBtns.Add(btnColor9)

        For anIndex = 0 To 9
            ChannelColorsBtns(anIndex).BackColor = Color.Yellow
            ' The stored string is the signed integer from Color.ToArgb, so CInt and FromArgb
            ' rebuild the same colour; Tag lets ChannelColorClick find the entry to replace.
            ChannelColorsBtns(anIndex).BackColor = Color.FromArgb(CInt(My.Settings.ChannelColors(anIndex)))
            ChannelColorsBtns(anIndex).Tag = anIndex
            AddHandler ChannelColorsBtns(anIndex).Click, AddressOf ChannelColorClick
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
		' ShowLastMinutes stores an index into the four entries just added, not minutes: index 2
		' means 30.
		cboShowLastMinutes.SelectedIndex = My.Settings.ShowLastMinutes

		'----------------------------------------------
		' Dates Defaults
		'----------------------------------------------
		btnUpdateChart.Visible = False

		' datTo can be edited only when dates are on and Today is off, because Today replaces the
		' To date.
		chkDates.Checked = My.Settings.UseDates
		datFrom.Enabled = My.Settings.UseDates
		datTo.Enabled = My.Settings.UseDates And Not My.Settings.UseToday
		chkToday.Checked = My.Settings.UseToday
		chkToday.Enabled = My.Settings.UseDates

		' Runs after the checkboxes are set because it reads UseToday to choose what datTo shows.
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

		' From here on, the change handlers save settings and redraw; changes made before this
		' line were only control setup.
		UpAndRunning = True

        GenerateChart()					 ' Start with a blank chart

	End Sub

	''' <summary>
	''' Clamps the saved From and To dates into the pickers' allowed range before assigning them,
	''' because a DateTimePicker rejects a Value outside MinDate to MaxDate; each clamped date is
	''' saved back.
	''' </summary>
	Private Sub FillDateControls()

		' MaxDate is reset on each call so that the current day stays selectable after the program
		' runs past midnight.
		datFrom.MaxDate = Now
		datTo.MaxDate = Now

		' DateDiff by day is negative when the saved date lies after today, e.g. tomorrow gives
		' -1, and the date is pulled back to now.
		If (DateDiff(DateInterval.Day,
					 My.Settings.FromDate,
					 Now) < 0) Then
			My.Settings.FromDate = datFrom.MaxDate
			My.Settings.Save()
		End If

		' A positive result means the saved date falls at least one day before MinDate.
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
			My.Settings.ToDate = datTo.MaxDate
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
			' With Today on, the To picker shows today whatever ToDate holds; RangeToDate applies
			' the same rule to queries and titles.
			datTo.Value = Today
		Else
			datTo.Value = My.Settings.ToDate
		End If

	End Sub

	''' <summary>
	''' Called again whenever FoundDB may have changed, since it decides which chart types exist.
	''' </summary>
	Private Sub FillChartSelectionList()

		cboChartType.Items.Clear()
		cboChartType.Items.Add("Real Time")		 ' The only option if we don't have a History file
		If FoundDB Then
			cboChartType.Items.Add("Average Hour")
			cboChartType.Items.Add("Every Hour")
			cboChartType.Items.Add("Every Day")
			cboChartType.Items.Add("Every Month")
		End If

		' The chart type is matched by text, so a saved history type that is not listed now falls
		' back to Real Time at index 0. After startup this assignment runs the change handler,
		' which saves the type and redraws.
		Dim selectedIndex As Integer = cboChartType.FindStringExact(My.Settings.ChartType)
		If (selectedIndex > -1) Then
			cboChartType.SelectedIndex = selectedIndex
		Else
			cboChartType.SelectedIndex = 0
        End If

    End Sub

    '------------------------------------------------
    ' Log, Version and Network Interfaces
    '------------------------------------------------
    Private Sub tenLog(ByVal Message As String)

        ' Each entry starts with the local time; setting TopIndex scrolls so the newest line is
        ' visible.
        lstLog.Items.Add(Format(Now, "yyyy-MM-dd HH:mm:ss") & "  " & Message)
        lstLog.TopIndex = lstLog.Items.Count - 1

    End Sub

    Private Function Version() As String

        Return My.Application.Info.Version.ToString

    End Function

    ''' <summary>
    ''' "Any" first, then the IPv4 addresses of this machine.
    ''' </summary>
    Private Function GetIpAddresses() As String()

        Dim addresses As New List(Of String)
        addresses.Add("Any")
        ' Only IPv4 unicast addresses are kept, from every interface the system reports; the
        ' interface status is not checked.
        For Each anInterface As NetworkInformation.NetworkInterface In NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
            For Each anAddress As NetworkInformation.UnicastIPAddressInformation In anInterface.GetIPProperties().UnicastAddresses
                If anAddress.Address.AddressFamily = Sockets.AddressFamily.InterNetwork Then
                    addresses.Add(anAddress.Address.ToString)
                End If
            Next
        Next
        Return addresses.ToArray

    End Function

    '------------------------------------------------
    ' tenEcmDbLogger History File
    '------------------------------------------------
    ''' <summary>
    ''' True when the file exists and holds the HourlyData table that tenEcmDbLogger writes.
    ''' Opening a missing file would create it, so that is checked first.
    ''' </summary>
    Private Function TableExists(ByVal FilePath As String) As Boolean

        If Not File.Exists(FilePath) Then Return False
        Try
            Conn.ConnectionString = "Data Source=" & FilePath
            Conn.Open()
            ' sqlite_master lists the file's schema objects, so the count is 1 when HourlyData
            ' exists and 0 when it does not. Any open or query error is logged and read as no
            ' table, and Finally closes the shared Conn for ReadHourlyData's next use.
            Cmd = New SQLiteCommand("SELECT COUNT(*) FROM sqlite_master WHERE type = 'table' AND name = @Name", Conn)
            Cmd.Parameters.AddWithValue("@Name", "HourlyData")
            Return CInt(Cmd.ExecuteScalar()) > 0
        Catch ex As Exception
            tenLog("DB error: " & ex.Message)
            Return False
        Finally
            Conn.Close()
        End Try

    End Function

    '------------------------------------------------
    ' Channel Selections and Colors
    '------------------------------------------------
    ''' <summary>
    ''' Fills the nine channel lists with the channel names and restores the saved choice, an index
    ''' into ChannelNames or -1 for none.
    ''' </summary>
    Private Sub RefreshChannelNames()

        ' Items.Clear also drops the selection, so each list is refilled from ChannelNames and
        ' then given its saved index; a saved -1 leaves it empty.
        For anIndex As Integer = 0 To 8
            ChannelCbos(anIndex).Items.Clear()
            For Each channelName As String In My.Settings.ChannelNames
                ChannelCbos(anIndex).Items.Add(channelName)
            Next
            ' SelectedChannels holds one string per list position, as ChannelSelectedChanged
            ' writes it.
            ChannelCbos(anIndex).SelectedIndex = CInt(My.Settings.SelectedChannels(anIndex))
        Next

        ' Must follow the restore, because it reads each list's SelectedIndex.
        FillSelectedChannels()

    End Sub

    ''' <summary>
    ''' The chosen channels, in list order, go to SelectedChannelsIndex, their colour buttons to
    ''' SelectedColorsIndex, and their names to the Select Channels list, all checked.
    ''' </summary>
    Private Sub FillSelectedChannels()

        Dim channels As New List(Of Integer)
        Dim colors As New List(Of Integer)

        chklstChannels.Items.Clear()
        For anIndex As Integer = 0 To 8
            If ChannelCbos(anIndex).SelectedIndex >= 0 Then
                channels.Add(ChannelCbos(anIndex).SelectedIndex)
                ' The colour index is the list position plus one, since ChannelColors(0) belongs
                ' to Total Power: a channel picked in the third list (anIndex 2) is drawn with
                ' ChannelColors(3), whichever channel it is.
                colors.Add(anIndex + 1)
                ' Items go in checked and in the same order as channels, so GenerateChart can pair
                ' checkbox i with SelectedChannelsIndex(i).
                chklstChannels.Items.Add(ChannelCbos(anIndex).Items(ChannelCbos(anIndex).SelectedIndex), True)
            End If
        Next
        SelectedChannelsIndex = channels.ToArray
        SelectedColorsIndex = colors.ToArray

    End Sub

    Private Sub ChannelSelectedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Ignores changes that code makes while UpAndRunning is False, such as restoring or
        ' clearing the lists.
        If Not UpAndRunning Then Exit Sub

        ' Collections are saved as new ones: under Mono one changed in place may be saved empty.
        Dim choice As New Specialized.StringCollection
        For anIndex As Integer = 0 To 8
            ' All nine positions are saved, including -1 for an empty list, so RefreshChannelNames
            ' can restore every list by position.
            choice.Add(ChannelCbos(anIndex).SelectedIndex.ToString)
        Next
        My.Settings.SelectedChannels = choice
        My.Settings.Save()

        FillSelectedChannels()
        GenerateChart()

    End Sub

    Private Sub ChannelColorClick(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Only the ten colour buttons have this handler attached, so sender is one of them and its
        ' Tag is its index, 0 to 9.
        Dim colorButton As Button = sender
        dlgColor.Color = colorButton.BackColor
        If dlgColor.ShowDialog() = DialogResult.OK Then
            colorButton.BackColor = dlgColor.Color
            Dim colors As New Specialized.StringCollection
            ' The saved list is copied into a new collection, changed at the button's index and
            ' assigned whole, for the same reason given in ChannelSelectedChanged.
            colors.AddRange(My.Settings.ChannelColors.Cast(Of String).ToArray)
            colors(colorButton.Tag) = dlgColor.Color.ToArgb.ToString
            My.Settings.ChannelColors = colors
            My.Settings.Save()
            GenerateChart()
        End If

    End Sub

    '------------------------------------------------
    ' Real Time Data from tenEcmServer
    '------------------------------------------------
    Private Sub EcmReceiver_DataReceived(ByVal Sequence As Long, ByVal Readings() As Double) Handles EcmReceiver.DataReceived

        PacketsReceived += 1
        lblPacketsReceived.Text = PacketsReceived & " Packets Received"

        ' The first packet sets where the count starts; after it, every skipped sequence number
        ' is a dropped packet.
        SequenceNumber = Sequence
        ' Example: after sequence 10, a packet numbered 13 adds 2 dropped packets (11 and 12). A
        ' number equal to or below the last adds nothing but still becomes the new base.
        If PacketsReceived > 1 And SequenceNumber > LastSequenceNumber + 1 Then
            SequenceErrors += SequenceNumber - LastSequenceNumber - 1
            lblDroppedPackets.Text = SequenceErrors & " Dropped Packets"
            tenLog("Dropped " & (SequenceNumber - LastSequenceNumber - 1) & " packet(s) after sequence " & LastSequenceNumber)
        End If
        LastSequenceNumber = SequenceNumber

        ' Keep the last 60 minutes, the longest that Real Time shows.
        RealtimeData(Now) = Readings
        ' The SortedList keeps the oldest key at index 0, so removing index 0 while it is over an
        ' hour old trims from the front; the reading just added is newer than the cutoff, so the
        ' list never empties here.
        While RealtimeData.Keys(0) < Now.AddMinutes(-60)
            RealtimeData.RemoveAt(0)
        End While

        ' Only the Real Time chart is redrawn for each packet; the history charts do not use these
        ' readings.
        If cboChartType.Text = "Real Time" Then GenerateChart()

    End Sub

    Private Sub EcmReceiver_ReceiveTimeout(ByVal Seconds As Integer) Handles EcmReceiver.ReceiveTimeout

        tenLog("Nothing received from tenEcmServer for " & Seconds & " seconds")

    End Sub

    Private Sub EcmReceiver_ReceiveError(ByVal Message As String) Handles EcmReceiver.ReceiveError

        tenLog(Message)

    End Sub

    Private Sub cboShowLastMinutes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboShowLastMinutes.SelectedIndexChanged

        If Not UpAndRunning Then Exit Sub

        ' The index is saved, not the minutes, matching how the startup code restores it.
        My.Settings.ShowLastMinutes = cboShowLastMinutes.SelectedIndex
        My.Settings.Save()
        GenerateChart()

    End Sub

    Private Sub cboChartType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboChartType.SelectedIndexChanged

        If Not UpAndRunning Then Exit Sub

        ' Saved as text so that FillChartSelectionList can find it even when the list holds fewer
        ' types; ShowChart swaps the option controls before the redraw.
        My.Settings.ChartType = cboChartType.Text
        My.Settings.Save()
        ShowChart()
        GenerateChart()

    End Sub

    Private Sub tabEcm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabEcm.SelectedIndexChanged

        If Not UpAndRunning Then Exit Sub

        ' The grid is filled only while the Data tab is shown (see AddGridRow), so switching to it
        ' redraws in order to fill the rows.
        If tabEcm.SelectedTab Is pagChart Or tabEcm.SelectedTab Is pagData Then GenerateChart()

    End Sub

    Private Sub btnDatesUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDatesUpdate.Click

        ' The date controls take effect only here: their values are saved together,
        ' FillDateControls clamps them, and the chart is redrawn with the new range.
        My.Settings.UseDates = chkDates.Checked
        My.Settings.UseToday = chkToday.Checked
        My.Settings.FromDate = datFrom.Value
        My.Settings.ToDate = datTo.Value
        My.Settings.Save()

        datFrom.Enabled = My.Settings.UseDates
        datTo.Enabled = My.Settings.UseDates And Not My.Settings.UseToday
        chkToday.Enabled = My.Settings.UseDates
        FillDateControls()

        GenerateChart()

    End Sub

    Private Sub btnDbFilePath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDbFilePath.Click

        dlgFile.FileName = DbPath
        ' A cancelled dialog leaves the current file and settings as they are.
        If dlgFile.ShowDialog() = DialogResult.OK Then OpenDbFile(dlgFile.FileName)

    End Sub

    ''' <summary>
    ''' Uses the chosen file from now on; the history chart types are offered only when it holds
    ''' tenEcmDbLogger's table.
    ''' </summary>
    Private Sub OpenDbFile(ByVal FilePath As String)

        ' The path is saved even when the file lacks the table, so the same file is shown and
        ' checked again on the next start.
        DbPath = FilePath
        My.Settings.DbFilePath = DbPath
        My.Settings.Save()
        txtDbFilePath.Text = DbPath

        FoundDB = TableExists(DbPath)
        lblNoData.Visible = Not FoundDB
        If FoundDB Then
            tenLog("Using DB file: " & DbPath)
        Else
            tenLog("DB missing: " & DbPath)
        End If

        ' Refilling can change the selected chart type; while UpAndRunning is True, that change
        ' saves and redraws through cboChartType_SelectedIndexChanged.
        FillChartSelectionList()

    End Sub

    '------------------------------------------------
    ' Chart Options
    '------------------------------------------------
    Private Sub btnSaveChannels_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveChannels.Click

        ' The names are saved in text-box order, which is the reading index order that every other
        ' use of ChannelNames depends on.
        Dim names As New Specialized.StringCollection
        For anIndex As Integer = 0 To 8
            names.Add(ChannelNamesTxts(anIndex).Text)
        Next
        My.Settings.ChannelNames = names
        My.Settings.Save()
        tenLog("Saved Channel Names")

        ' Refilling the lists must not save the choice while it is being restored.
        UpAndRunning = False
        RefreshChannelNames()
        UpAndRunning = True
        ' One redraw after all nine lists are restored picks up the new legend names.
        GenerateChart()

    End Sub

    Private Sub btnClearChannels_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearChannels.Click

        ' Clearing nine lists would otherwise save and redraw nine times; the single call after
        ' re-enabling saves all nine -1 values and redraws once.
        UpAndRunning = False
        For anIndex As Integer = 0 To 8
            ChannelCbos(anIndex).SelectedIndex = -1
        Next
        UpAndRunning = True
        ChannelSelectedChanged(sender, e)

    End Sub

    ''' <summary>
    ''' Shows or hides the list of chosen channels; hiding it redraws the chart without the
    ''' channels unchecked there.
    ''' </summary>
    Private Sub btnSelectChannels_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectChannels.Click

        If chklstChannels.Visible Then
            chklstChannels.Visible = False
            ' Checking or unchecking items while the list is open does not redraw; hiding the list
            ' applies the changes.
            GenerateChart()
        Else
            ' The height fits every item plus one spare row.
            chklstChannels.Height = chklstChannels.ItemHeight * (chklstChannels.Items.Count + 1)
            chklstChannels.Visible = True
        End If

    End Sub

    Private Sub btnSavePort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSavePort.Click

        Dim port As Integer
        ' Text that is not an integer is logged and refused, and the running receiver is left as
        ' it is.
        If Not Integer.TryParse(txtUdpPort.Text, port) Then
            tenLog("Invalid UDP Port refused: " & txtUdpPort.Text)
            Exit Sub
        End If

        My.Settings.UdpPort = port
        My.Settings.Save()
        RestartReceiver()

    End Sub

    Private Sub btnSaveInterfaces_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveInterfaces.Click

        My.Settings.NetworkInterface = cboNetworkInterfaces.Text
        My.Settings.Save()
        tenLog("Using Network Interface: " & My.Settings.NetworkInterface)
        RestartReceiver()

    End Sub

    ''' <summary>
    ''' Listens on the interface shown and the saved port from now on.
    ''' </summary>
    Private Sub RestartReceiver()

        ' The old receiver is closed before the new one binds, so the same port can be used again.
        ' Parse and constructor failures are logged rather than thrown.
        EcmReceiver.Close()
        Try
            Dim address As IPAddress = IPAddress.Any
            ' The combo text picks the address, not the saved setting, so an unsaved interface
            ' choice is also applied when only the port is saved.
            If cboNetworkInterfaces.Text <> "Any" Then address = IPAddress.Parse(cboNetworkInterfaces.Text)
            EcmReceiver = New tenEcmReceive.tenEcmReceive(address, My.Settings.UdpPort)
            EcmReceiver.TimeOutSeconds = My.Settings.ReceiveTimeout
            tenLog("Now Listening on UDP Port " & My.Settings.UdpPort)
        Catch ex As Exception
            tenLog("Cannot listen on " & cboNetworkInterfaces.Text & " UDP Port " & My.Settings.UdpPort & ": " & ex.Message)
        End Try

    End Sub

    Private Sub btnSaveReceiveTimeout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveReceiveTimeout.Click

        Dim seconds As Integer
        If Not Integer.TryParse(txtReceiveTimeout.Text, seconds) Then
            tenLog("Invalid Receive Timeout refused: " & txtReceiveTimeout.Text)
            Exit Sub
        End If

        My.Settings.ReceiveTimeout = seconds
        My.Settings.Save()
        ' Applied to the running receiver directly, so no restart is needed.
        EcmReceiver.TimeOutSeconds = seconds
        tenLog("Receive Timeout: " & seconds & " seconds")

    End Sub

    '------------------------------------------------
    ' Charts
    '------------------------------------------------
    ''' <summary>
    ''' Shows the controls the chosen chart type uses: the minutes list for Real Time, the date
    ''' range for the history charts.
    ''' </summary>
    Private Sub ShowChart()

        ' Any text other than "Real Time" counts as a history chart.
        Dim realTime As Boolean = (cboChartType.Text = "Real Time")

        lblShowLast.Visible = realTime
        lblShowLastMinutes.Visible = realTime
        cboShowLastMinutes.Visible = realTime
        lblPacketsReceived.Visible = realTime
        pnlDates.Visible = Not realTime
        btnDatesUpdate.Visible = Not realTime

        ' Changing the tab raises tabEcm_SelectedIndexChanged, which redraws by itself once
        ' UpAndRunning is set.
        tabEcm.SelectedTab = pagChart

    End Sub

    ''' <summary>
    ''' Total Power is Ch1, Ch2 or both, as TotalPowerChannel says.
    ''' </summary>
    Private Function GetTotalPower(ByVal Readings() As Double) As Double

        ' Index 0 is Ch1 and 2 is Ch2: with Ch1 at 1200 and Ch2 at 800, settings 1, 2 and 3 give
        ' 1200, 800 and 2000. Any other value counts as 1.
        Select Case My.Settings.TotalPowerChannel
            Case 2
                Return Readings(2)
            Case 3
                Return Readings(0) + Readings(2)
            Case Else
                Return Readings(0)
        End Select

    End Function

    ''' <summary>
    ''' Draws the chosen chart type into ChartFile and picChart, and fills the Data tab with the
    ''' rows behind it. A chart has Total Power first, then each chosen channel that is checked in
    ''' the Select Channels list.
    ''' </summary>
    Private Sub GenerateChart()

        Dim chart As New EcmChart(ChartFile)
        Dim data As New SortedList(Of DateTime, Double())
        Dim channels As New List(Of Integer)
        Dim legends As New List(Of String)
        Dim colors As New List(Of Color)
        Dim title As String

        ' The checked Total Power radio decides the next chart
        Dim totalPowerChannel As Integer = 1
        If radCh2.Checked Then totalPowerChannel = 2
        If radBoth.Checked Then totalPowerChannel = 3
        ' Saved only when it has changed, and before any GetTotalPower call below, because that
        ' reads the setting rather than the radios.
        If My.Settings.TotalPowerChannel <> totalPowerChannel Then
            My.Settings.TotalPowerChannel = totalPowerChannel
            My.Settings.Save()
        End If

        legends.Add("Total Power")
        ' Legends and colours line up with the columns toColumns builds: index 0 is Total Power
        ' with ChannelColors(0), then each checked channel with the colour of its list position.
        colors.Add(Color.FromArgb(CInt(My.Settings.ChannelColors(0))))
        For anIndex As Integer = 0 To SelectedChannelsIndex.Length - 1
            ' Checkbox i belongs to SelectedChannelsIndex(i), because FillSelectedChannels fills
            ' both in one loop.
            If chklstChannels.GetItemChecked(anIndex) Then
                channels.Add(SelectedChannelsIndex(anIndex))
                legends.Add(My.Settings.ChannelNames(SelectedChannelsIndex(anIndex)))
                colors.Add(Color.FromArgb(CInt(My.Settings.ChannelColors(SelectedColorsIndex(anIndex)))))
            End If
        Next
        chart.Legends = legends.ToArray
        chart.Colors = colors.ToArray

        ' Turns a nine-reading row into chart columns: Total Power, then the checked channels in
        ' list order. Example: Ch1 500, Ch2 300, setting 3 and channels {4} give {800, the Aux1
        ' value}.
        Dim toColumns = Function(Readings() As Double) As Double()
                            Dim columns As New List(Of Double)
                            columns.Add(GetTotalPower(Readings))
                            For Each channel As Integer In channels
                                columns.Add(Readings(channel))
                            Next
                            Return columns.ToArray
                        End Function

        ' Sizing the grid once, after the rows are in, is much faster than for every row.
        grdEcm.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        grdEcm.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
        grdEcm.Rows.Clear()

        Dim range As String = ""
        If cboChartType.Text <> "Real Time" Then
            ' HourlyData is read from the file again on every history redraw, so rows added to the
            ' file show up without a restart.
            ReadHourlyData()
            chart.Ytitle = "Watt Hours"
            If My.Settings.UseDates Then
                range = " from " & Format(My.Settings.FromDate, "MM/dd/yyyy") & " to " & Format(RangeToDate(), "MM/dd/yyyy")
            End If
        End If
        title = cboChartType.Text & range & " (Watt Hours)"

        Select Case cboChartType.Text
            Case "Every Hour"
                For Each row As KeyValuePair(Of DateTime, Double()) In HourlyData
                    data.Add(row.Key, toColumns(row.Value))
                    AddGridRow(row.Key.Year, row.Key.Month, row.Key.Day, row.Key.Hour, row.Value)
                Next
                ' Above 48 hourly rows, two days' worth, the axis labels leave out the time.
                chart.XaxisFormat = If(HourlyData.Count > 48, "MM/dd", "MM/dd HH:mm")
                If data.Count > 0 Then chart.CreateHourlyChart(data)

            Case "Every Day"
                ' The key function keeps only the date, so the hours of each day are summed into
                ' one row.
                For Each row As KeyValuePair(Of DateTime, Double()) In SumHourlyData(Function(d) d.Date)
                    data.Add(row.Key, toColumns(row.Value))
                    AddGridRow(row.Key.Year, row.Key.Month, row.Key.Day, "", row.Value)
                Next
                chart.XaxisFormat = "MM/dd/yy"
                If data.Count > 0 Then chart.CreateDailyChart(data)

            Case "Every Month"
                ' Every hour in a month maps to the first day of that month, so each month sums
                ' into one row.
                For Each row As KeyValuePair(Of DateTime, Double()) In SumHourlyData(Function(d) New DateTime(d.Year, d.Month, 1))
                    data.Add(row.Key, toColumns(row.Value))
                    AddGridRow(row.Key.Year, row.Key.Month, "", "", row.Value)
                Next
                If data.Count > 0 Then chart.CreateMonthlyChart(data)

            Case "Average Hour"
                ' Each hour of the day is averaged over the rows that hold it.
                Dim averages As New SortedList(Of Integer, Double())
                ' Rows from the same hour on any day share one key (year 1, January 1, at that
                ' hour), so the sums cover all days at that hour.
                For Each row As KeyValuePair(Of DateTime, Double()) In SumHourlyData(Function(d) New DateTime(1, 1, 1, d.Hour, 0, 0))
                    Dim rowHour As Integer = row.Key.Hour
                    ' Example: hour 14 appears on 3 days with Ch1 values 300, 600 and 900, so the
                    ' sum 1800 divided by 3 gives an average of 600.
                    Dim days As Integer = HourlyData.Keys.Where(Function(d) d.Hour = rowHour).Count()
                    Dim average() As Double = row.Value.Select(Function(v) v / days).ToArray
                    averages.Add(rowHour, toColumns(average))
                    ' Here data only decides whether a chart is drawn; the chart itself is drawn
                    ' from averages, keyed by hour 0 to 23.
                    data.Add(row.Key, averages(rowHour))
                    ' The grid shows the averaged readings, not the sums.
                    AddGridRow("", "", "", rowHour, average)
                Next
                If data.Count > 0 Then chart.CreateAverageHourChart(averages)

            Case Else
                ' The list holds 5, 15, 30 or 60, and RealtimeData keeps no more than 60 minutes,
                ' so every choice can be filled.
                Dim minutes As Integer = CInt(cboShowLastMinutes.Text)
                title = "Real Time: last " & minutes & " minutes (Watts)"
                For Each reading As KeyValuePair(Of DateTime, Double()) In RealtimeData
                    If reading.Key >= Now.AddMinutes(-minutes) Then
                        data.Add(reading.Key, toColumns(reading.Value))
                        AddGridRow(reading.Key.Year, reading.Key.Month, reading.Key.Day, Format(reading.Key, "HH:mm:ss"), reading.Value)
                    End If
                Next
                chart.Ytitle = "Watts"
                If data.Count > 0 Then
                    Dim message As String = chart.CreateRealtimeChart(data)
                    ' CreateRealtimeChart reports problems as text; an empty string means it
                    ' succeeded.
                    If message <> "" Then tenLog("Chart error: " & message)
                End If
        End Select

        grdEcm.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        grdEcm.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells

        lblChartTitle.Text = title
        lblDataTitle.Text = title

        ' The chart is read into memory, so the file stays free for the next chart.
        Dim oldImage As Image = picChart.Image
        ' With no rows, no chart is written, so ChartFile may be old or missing; the picture is
        ' cleared instead of read.
        If data.Count > 0 Then
            picChart.Image = Image.FromStream(New MemoryStream(File.ReadAllBytes(ChartFile)))
        Else
            picChart.Image = Nothing
        End If
        ' The previous image is disposed only after picChart holds its replacement.
        If oldImage IsNot Nothing Then oldImage.Dispose()

    End Sub

    ''' <summary>
    ''' Reads the rows of the history file into HourlyData, within the date range when Use Range
    ''' is on; each row holds the nine channels.
    ''' </summary>
    Private Sub ReadHourlyData()

        ' Cleared first so that a failed read leaves no rows from an earlier range.
        HourlyData.Clear()
        Try
            Conn.ConnectionString = "Data Source=" & DbPath
            Conn.Open()
            Cmd = New SQLiteCommand("SELECT Year, Month, Day, Hour, Ch1, Ch1Polar, Ch2, Ch2Polar, Aux1, Aux2, Aux3, Aux4, Aux5 FROM HourlyData", Conn)
            If My.Settings.UseDates Then
                ' Year*10000+Month*100+Day gives the same yyyyMMdd number that Format gives for
                ' the settings, so BETWEEN compares whole days and includes both ends.
                Cmd.CommandText &= " WHERE Year * 10000 + Month * 100 + Day BETWEEN @FromDay AND @ToDay"
                Cmd.Parameters.AddWithValue("@FromDay", CInt(Format(My.Settings.FromDate, "yyyyMMdd")))
                Cmd.Parameters.AddWithValue("@ToDay", CInt(Format(RangeToDate(), "yyyyMMdd")))
            End If
            DataRdr = Cmd.ExecuteReader()
            While DataRdr.Read()
                Dim readings(8) As Double
                For anIndex As Integer = 0 To 8
                    ' Columns 4 to 12 follow Year, Month, Day and Hour, so readings(0) is Ch1, (2)
                    ' is Ch2 and (4) to (8) are Aux1 to Aux5.
                    readings(anIndex) = CDbl(DataRdr(anIndex + 4))
                Next
                ' Rows with the same date and hour share a key, so the last one read is kept.
                HourlyData(New DateTime(CInt(DataRdr("Year")), CInt(DataRdr("Month")), CInt(DataRdr("Day")), CInt(DataRdr("Hour")), 0, 0)) = readings
            End While
            DataRdr.Close()
        Catch ex As Exception
            tenLog("DB error: " & ex.Message)
        Finally
            Conn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' ReadHourlyData and the chart title both call this, so the query range and the title always
    ''' agree.
    ''' </summary>
    Private Function RangeToDate() As DateTime

        If My.Settings.UseToday Then Return Today
        Return My.Settings.ToDate

    End Function

    ''' <summary>
    ''' Sums the nine channels of HourlyData over the rows that share a key, e.g. their day.
    ''' </summary>
    Private Function SumHourlyData(ByVal KeyOf As Func(Of DateTime, DateTime)) As SortedList(Of DateTime, Double())

        Dim sums As New SortedList(Of DateTime, Double())
        For Each row As KeyValuePair(Of DateTime, Double()) In HourlyData
            Dim key As DateTime = KeyOf(row.Key)
            ' New Double(8) {} makes nine zeros, one per channel, for the first row of each key.
            If Not sums.ContainsKey(key) Then sums.Add(key, New Double(8) {})
            For anIndex As Integer = 0 To 8
                sums(key)(anIndex) += row.Value(anIndex)
            Next
        Next
        Return sums

    End Function

    ''' <summary>
    ''' The date parts are Objects so that callers can pass "" for the parts a chart type does not
    ''' have.
    ''' </summary>
    Private Sub AddGridRow(ByVal RowYear As Object, ByVal RowMonth As Object, ByVal RowDay As Object, ByVal RowHour As Object, ByVal Readings() As Double)

        ' The grid is filled only while it is shown; showing its tab fills it.
        If tabEcm.SelectedTab IsNot pagData Then Exit Sub

        Dim cells As New List(Of Object)
        ' Total Power is shown as a whole number with thousands separators, followed by all nine
        ' readings, whichever channels are charted.
        cells.AddRange(New Object() {RowYear, RowMonth, RowDay, RowHour, Format(GetTotalPower(Readings), "#,0")})
        For Each reading As Double In Readings
            cells.Add(Format(reading, "#,0"))
        Next
        grdEcm.Rows.Add(cells.ToArray)

    End Sub

End Class
