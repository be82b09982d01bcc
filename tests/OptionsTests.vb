''' <summary>
''' Changes the chart options on a freshly started form and checks that each change is saved at once
''' and takes effect without a restart. Several tests send one reading (Ch1 100, Ch2 200, Aux1 300)
''' and then look for colours in the drawn chart. Others press a button and read the log, the
''' settings or the form reloaded after a restart.
''' </summary>
Public Class OptionsTests

    Private Const Reading As String = "1,100,0,200,0,300,0,0,0,0"

    <Fact>
    Public Sub ChoosingAChannelChartsItInTheColourBesideIt()
        Using host As New FormHost()
            host.Send(Reading)
            host.WaitFor(Function() host.Form.picChart.Image IsNot Nothing, "the chart")
            Assert.False(FormHost.HasColour(host.Form.picChart.Image, Color.Red))

            ' Index 4 counts the fields after the sequence from zero (Ch1, Ch1Polar, Ch2,
            ' Ch2Polar, Aux1), so the third slot becomes Aux1. The setting keeps that index as
            ' text in slot 2, and red appears only now.
            host.Form.cboChannelSelect3.SelectedIndex = 4
            Assert.Equal("4", FormHost.Settings.SelectedChannels(2))
            Assert.Equal(New Object() {"Ch1", "Ch2", "Aux1"}, host.Form.chklstChannels.Items.Cast(Of Object).ToArray)
            Assert.True(FormHost.HasColour(host.Form.picChart.Image, Color.Red))
        End Using
    End Sub

    <Fact>
    Public Sub ColourButtonSavesThePickedColour()
        Using host As New FormHost()
            host.Form.tabEcm.SelectedTab = host.Form.pagChartOptions
            ' The click shows the dialog, so a timer started just before it answers the dialog by
            ' picking lime; the colour is saved as its ARGB integer written as text.
            host.AnswerDialog(host.Form.btnColor0, Sub(dialog)
                                                     host.Form.dlgColor.Color = Color.Lime
                                                     dialog.DialogResult = DialogResult.OK
                                                 End Sub)

            Assert.Equal(Color.Lime.ToArgb, host.Form.btnColor0.BackColor.ToArgb)
            Assert.Equal(Color.Lime.ToArgb.ToString, FormHost.Settings.ChannelColors(0))
        End Using
    End Sub

    <Fact>
    Public Sub SavedChannelNamesNameTheListsAndStayAfterARestart()
        Using host As New FormHost()
            host.Form.tabEcm.SelectedTab = host.Form.pagChartOptions
            ' Saving a name renames that channel in the selectors and in the checked list.
            host.Form.txtCh2.Text = "Furnace"
            host.Form.btnSaveChannels.PerformClick()

            Assert.Equal("Furnace", host.Form.cboChannelSelect2.Text)
            Assert.Equal(New Object() {"Ch1", "Furnace"}, host.Form.chklstChannels.Items.Cast(Of Object).ToArray)
        End Using
        ' A restart reloads the saved settings instead of deleting them, so the name must come
        ' from what was saved.
        Using host As New FormHost(Restart:=True)
            Assert.Equal("Furnace", host.Form.txtCh2.Text)
            Assert.Equal("Furnace", host.Form.cboChannelSelect2.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ClearLeavesTotalPowerAlone()
        Using host As New FormHost()
            host.Send(Reading)
            host.WaitFor(Function() host.Form.picChart.Image IsNot Nothing, "the chart")
            host.Form.tabEcm.SelectedTab = host.Form.pagChartOptions
            ' Every selector slot becomes -1 and the list empties, yet gray remains in the chart
            ' while blue is gone.
            host.Form.btnClearChannels.PerformClick()

            Assert.Equal(-1, host.Form.cboChannelSelect1.SelectedIndex)
            Assert.Empty(host.Form.chklstChannels.Items)
            Assert.All(FormHost.Settings.SelectedChannels.Cast(Of String), Sub(c) Assert.Equal("-1", c))
            Assert.True(FormHost.HasColour(host.Form.picChart.Image, Color.Gray))
            Assert.False(FormHost.HasColour(host.Form.picChart.Image, Color.Blue))
        End Using
    End Sub

    <Fact>
    Public Sub UncheckedChannelsAreLeftOffTheChart()
        Using host As New FormHost()
            host.Send(Reading)
            host.WaitFor(Function() host.Form.picChart.Image IsNot Nothing, "the chart")
            ' By default violet is drawn. The first press shows the list and the second hides it
            ' and redraws without unchecked item 1, Ch2, so violet goes and blue stays.
            Assert.True(FormHost.HasColour(host.Form.picChart.Image, Color.Violet))

            host.Form.btnSelectChannels.PerformClick()
            Assert.True(host.Form.chklstChannels.Visible)
            host.Form.chklstChannels.SetItemChecked(1, False)
            host.Form.btnSelectChannels.PerformClick()

            Assert.False(host.Form.chklstChannels.Visible)
            Assert.False(FormHost.HasColour(host.Form.picChart.Image, Color.Violet))
            Assert.True(FormHost.HasColour(host.Form.picChart.Image, Color.Blue))
        End Using
    End Sub

    <Fact>
    Public Sub SavePortListensThereAtOnceAndRefusesANonNumber()
        Using host As New FormHost()
            host.Form.tabEcm.SelectedTab = host.Form.pagChartOptions
            host.Form.txtUdpPort.Text = "99x"
            host.Form.btnSavePort.PerformClick()
            Assert.Contains("Invalid UDP Port refused: 99x", host.LogText())

            ' Moving 500 up keeps clear of the ports FormHost hands out one at a time. Changing
            ' host.Port also makes Send use the new port, so the counted packet shows the form
            ' listens there without a restart.
            host.Port += 500
            host.Form.txtUdpPort.Text = host.Port.ToString
            host.Form.btnSavePort.PerformClick()
            Assert.Contains("Now Listening on UDP Port " & host.Port, host.LogText())
            Assert.Equal(host.Port, FormHost.Settings.UdpPort)

            host.Send(Reading)
            host.WaitFor(Function() host.Form.lblPacketsReceived.Text = "1 Packets Received", "a packet on the new port")
        End Using
    End Sub

    <Fact>
    Public Sub SaveInterfaceListensThereAtOnce()
        Using host As New FormHost()
            host.Form.tabEcm.SelectedTab = host.Form.pagChartOptions
            host.Form.cboNetworkInterfaces.SelectedItem = "127.0.0.1"
            host.Form.btnSaveInterfaces.PerformClick()

            Assert.Equal("127.0.0.1", FormHost.Settings.NetworkInterface)
            Assert.Contains("Using Network Interface: 127.0.0.1", host.LogText())
            host.Send(Reading)
            host.WaitFor(Function() host.Form.lblPacketsReceived.Text = "1 Packets Received", "a packet on 127.0.0.1")
        End Using
    End Sub

    <Fact>
    Public Sub SaveTimeoutAppliesAtOnce()
        Using host As New FormHost()
            host.Form.tabEcm.SelectedTab = host.Form.pagChartOptions
            ' The log line has to appear within 3 seconds, so the 1-second timeout must reach the
            ' running receiver.
            host.Form.txtReceiveTimeout.Text = "1"
            host.Form.btnSaveReceiveTimeout.PerformClick()

            Assert.Equal(1, FormHost.Settings.ReceiveTimeout)
            host.WaitFor(Function() host.LogText().Contains("Nothing received from tenEcmServer for 1 seconds"), "the timeout", 3)
        End Using
    End Sub

    <Fact>
    Public Sub CheckedTotalPowerRadioDecidesTheNextChartAndIsSaved()
        Using host As New FormHost()
            ' With Ch2 chosen, the reading's total is Ch2's 200; the choice is saved as 2 and
            ' checks the same radio after a restart.
            host.Form.radCh2.Checked = True
            host.Send(Reading)
            host.Form.tabEcm.SelectedTab = host.Form.pagData
            host.WaitFor(Function() host.Form.grdEcm.Rows.Count = 1, "the row")

            Assert.Equal("200", host.Form.grdEcm.Rows(0).Cells("TotalPower").Value)
            Assert.Equal(2, FormHost.Settings.TotalPowerChannel)
        End Using
        Using host As New FormHost(Restart:=True)
            Assert.True(host.Form.radCh2.Checked)
        End Using
    End Sub

End Class
