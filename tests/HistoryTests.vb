''' <summary>
''' Opens the form on a shared history file of five hourly rows. Checks what each history chart type
''' puts in the data grid, how the chart-type choice and date range behave and are saved, and what
''' opening a file without the logger's table does. Each grid row is its cells joined by spaces, so
''' a blank cell shows as a doubled space.
''' </summary>
Public Class HistoryTests

    ' Two months of rows; Total Power is Ch1 by default, the chart shows Ch1 and Ch2 after it.
    Private Shared ReadOnly Rows As String =
        "2026,10,31,22,100,0,50,0,10,0,0,0,0" & vbLf &
        "2026,10,31,23,200,0,60,0,20,0,0,0,0" & vbLf &
        "2026,11,1,22,300,0,70,0,30,0,0,0,0" & vbLf &
        "2026,11,1,23,400,0,80,0,40,0,0,0,0" & vbLf &
        "2026,11,2,23,500,0,90,0,50,0,0,0,0" & vbLf

    ''' <summary>
    ''' Built once by the shared initializer, so every test here reads the same file.
    ''' </summary>
    Private Shared ReadOnly HistoryFile As String = FormHost.MakeHistoryFile(Rows)

    ''' <summary>
    ''' Prepare sets the file and chart type before the form loads, so the chart is already drawn at
    ''' start-up.
    ''' </summary>
    Private Function Start(ByVal ChartType As String) As FormHost
        Dim host As New FormHost(Sub(s)
                                     s.DbFilePath = HistoryFile
                                     s.ChartType = ChartType
                                 End Sub)
        Assert.Equal(ChartType & " (Watt Hours)", host.Form.lblChartTitle.Text)
        Assert.Equal(New Size(800, 400), host.Form.picChart.Image.Size)
        host.Form.tabEcm.SelectedTab = host.Form.pagData
        Return host
    End Function

    <Fact>
    Public Sub EveryHourChartsEachRow()
        Using host As FormHost = Start("Every Hour")
            Assert.Equal({"2026 10 31 22 100 100 0 50 0 10 0 0 0 0",
                          "2026 10 31 23 200 200 0 60 0 20 0 0 0 0",
                          "2026 11 1 22 300 300 0 70 0 30 0 0 0 0",
                          "2026 11 1 23 400 400 0 80 0 40 0 0 0 0",
                          "2026 11 2 23 500 500 0 90 0 50 0 0 0 0"}, host.GridRows())
            Assert.Contains("Using DB file: " & HistoryFile, host.LogText())
            Assert.False(host.Form.lblNoData.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub EveryDayChartsDailySums()
        Using host As FormHost = Start("Every Day")
            ' A day's rows are summed and the hour is left blank: the first day gives 100 + 200 =
            ' 300, and Ch2 gives 50 + 60 = 110.
            Assert.Equal({"2026 10 31  300 300 0 110 0 30 0 0 0 0",
                          "2026 11 1  700 700 0 150 0 70 0 0 0 0",
                          "2026 11 2  500 500 0 90 0 50 0 0 0 0"}, host.GridRows())
        End Using
    End Sub

    <Fact>
    Public Sub EveryMonthChartsMonthlySums()
        Using host As FormHost = Start("Every Month")
            ' Day and hour are blank; the second month sums three rows, 300 + 400 + 500 = 1,200,
            ' shown with a group separator.
            Assert.Equal({"2026 10   300 300 0 110 0 30 0 0 0 0",
                          "2026 11   1,200 1,200 0 240 0 120 0 0 0 0"}, host.GridRows())
        End Using
    End Sub

    <Fact>
    Public Sub AverageHourAveragesEachHourOverItsDays()
        Using host As FormHost = Start("Average Hour")
            ' Year, month and day are blank, and each hour is averaged over the days that have it,
            ' then rounded: hour 23 gives (200 + 400 + 500) / 3 = 366.7, shown as 367.
            Assert.Equal({"   22 200 200 0 60 0 20 0 0 0 0",
                          "   23 367 367 0 77 0 37 0 0 0 0"}, host.GridRows())
        End Using
    End Sub

    <Fact>
    Public Sub SwitchingChartTypeSavesItAndShowsItsControls()
        Using host As FormHost = Start("Every Hour")
            ' The type is saved as soon as it is picked. Real Time swaps the date panel for the
            ' minutes list and has no image yet, since no reading was sent.
            host.Form.cboChartType.SelectedItem = "Every Day"
            Assert.Equal("Every Day", FormHost.Settings.ChartType)
            Assert.Equal("Every Day (Watt Hours)", host.Form.lblChartTitle.Text)
            Assert.True(host.Form.pnlDates.Visible)
            Assert.False(host.Form.cboShowLastMinutes.Visible)

            host.Form.cboChartType.SelectedItem = "Real Time"
            Assert.False(host.Form.pnlDates.Visible)
            Assert.True(host.Form.cboShowLastMinutes.Visible)
            Assert.Null(host.Form.picChart.Image)
        End Using
    End Sub

    <Fact>
    Public Sub DateRangeNarrowsTheRowsAndIsSaved()
        Using host As FormHost = Start("Every Day")
            ' With the range on and both ends on the same day, only that day's row remains, and
            ' the data title gains the range with two-digit month and day.
            host.Form.chkDates.Checked = True
            host.Form.datFrom.Value = #11/1/2026#
            host.Form.datTo.Value = #11/1/2026#
            host.Form.btnDatesUpdate.PerformClick()

            Assert.Equal({"2026 11 1  700 700 0 150 0 70 0 0 0 0"}, host.GridRows())
            Assert.Equal("Every Day from 11/01/2026 to 11/01/2026 (Watt Hours)", host.Form.lblDataTitle.Text)
            Assert.True(FormHost.Settings.UseDates)
            Assert.True(host.Form.datTo.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ChoosingAFileWithoutTheTableOffersRealTimeOnly()
        ' An empty temporary file: it exists, so it gets opened, but it holds no table.
        Dim noTable As String = Path.GetTempFileName()
        ' What the Browse button does with the file chosen in its dialog.
        Dim openDbFile = GetType(tenEcmCharts.frmMain).GetMethod("OpenDbFile", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Using host As FormHost = Start("Every Month")
            ' The path is stored even though the file gives no data, and only Real Time stays on
            ' offer; reopening the history file brings back five types.
            openDbFile.Invoke(host.Form, {noTable})

            Assert.True(host.Form.lblNoData.Visible)
            Assert.Equal("No tenEcmDbLogger Data", host.Form.lblNoData.Text)
            Assert.Equal(New Object() {"Real Time"}, host.Form.cboChartType.Items.Cast(Of Object).ToArray)
            Assert.Equal(noTable, host.Form.txtDbFilePath.Text)
            Assert.Equal(noTable, FormHost.Settings.DbFilePath)

            openDbFile.Invoke(host.Form, {HistoryFile})
            Assert.False(host.Form.lblNoData.Visible)
            Assert.Equal(5, host.Form.cboChartType.Items.Count)
        End Using
    End Sub

End Class
