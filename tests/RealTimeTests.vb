<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class RealTimeTests

    <Fact>
    Public Sub StartLogsInterfacePortAndMissingHistoryFile()
        ' A history path that does not exist still lets the form start: the path is logged as
        ' missing, only Real Time is offered and no chart is drawn before a reading.
        Using host As New FormHost(Sub(s) s.DbFilePath = "/nonexistent/tenEcm12xx.db3")
            Dim log As String = host.LogText()
            Assert.Contains(") Started", log)
            Assert.Contains("Using Network Interface: Any", log)
            Assert.Contains("Now Listening on UDP Port " & host.Port, log)
            Assert.Contains("DB missing: /nonexistent/tenEcm12xx.db3", log)
            Assert.True(host.Form.lblNoData.Visible)
            Assert.Equal(New Object() {"Real Time"}, host.Form.cboChartType.Items.Cast(Of Object).ToArray)
            Assert.Null(host.Form.picChart.Image)
        End Using
    End Sub

    <Fact>
    Public Sub ReadingsReachTheRealTimeChartAndGrid()
        ' Setting 3 makes Total Power the sum of Ch1 and Ch2. Sequences 1 to 3 have no gap, so
        ' nothing counts as dropped, and the title shows the default 5 minutes.
        Using host As New FormHost(Sub(s) s.TotalPowerChannel = 3)
            host.Send("1,100,1,200,2,10,20,30,40,50", "2,110,1,210,2,10,20,30,40,50", "3,120,1,220,2,10,20,30,40,50")
            host.WaitFor(Function() host.Form.lblPacketsReceived.Text = "3 Packets Received", "three packets")

            Assert.Equal("Real Time: last 5 minutes (Watts)", host.Form.lblChartTitle.Text)
            Assert.Equal(New Size(800, 400), host.Form.picChart.Image.Size)
            Assert.Equal("0 Dropped Packets", host.Form.lblDroppedPackets.Text)

            ' Total Power is Ch1+Ch2, then the default channels Ch1 and Ch2.
            host.Form.tabEcm.SelectedTab = host.Form.pagData
            host.WaitFor(Function() host.Form.grdEcm.Rows.Count = 3, "three rows")
            Dim row As DataGridViewRow = host.Form.grdEcm.Rows(2)
            ' Row 2 holds the third packet: 120 + 220 = 340, and Aux5 is its last field, 50.
            Assert.Equal("340", row.Cells("TotalPower").Value)
            Assert.Equal("120", row.Cells("Ch1").Value)
            Assert.Equal("50", row.Cells("Aux5").Value)
        End Using
    End Sub

    <Fact>
    Public Sub SkippedSequenceNumbersCountAsDroppedPackets()
        Using host As New FormHost()
            ' Sequences 9 and 10 are missing after 8, which gives 2 dropped packets; the text that
            ' does not parse is logged but does not add to the dropped count.
            host.Send("7,1,0,1,0,0,0,0,0,0", "8,1,0,1,0,0,0,0,0,0", "11,1,0,1,0,0,0,0,0,0", "not a reading")
            host.WaitFor(Function() host.Form.lblPacketsReceived.Text = "3 Packets Received", "three packets")
            host.WaitFor(Function() host.LogText().Contains("Dropped bad packet: not a reading"), "the bad packet")

            Assert.Equal("2 Dropped Packets", host.Form.lblDroppedPackets.Text)
            Assert.Contains("Dropped 2 packet(s) after sequence 8", host.LogText())
        End Using
    End Sub

    <Fact>
    Public Sub ReceiveTimeoutIsLogged()
        ' With nothing sent, a 1-second timeout must be logged within 5 seconds of start-up.
        Using host As New FormHost(Sub(s) s.ReceiveTimeout = 1)
            host.WaitFor(Function() host.LogText().Contains("Nothing received from tenEcmServer for 1 seconds"), "the timeout", 5)
        End Using
    End Sub

    <Fact>
    Public Sub ShowLastMinutesLimitsTheChartAndIsSaved()
        Using host As New FormHost()
            host.Send("1,100,0,200,0,0,0,0,0,0")
            host.WaitFor(Function() host.Form.picChart.Image IsNot Nothing, "the chart")

            ' Index 3 is the 60-minute choice; the setting keeps the index, not the minutes.
            host.Form.cboShowLastMinutes.SelectedIndex = 3
            Assert.Equal("Real Time: last 60 minutes (Watts)", host.Form.lblChartTitle.Text)
            Assert.Equal(3, FormHost.Settings.ShowLastMinutes)
        End Using
    End Sub

End Class
