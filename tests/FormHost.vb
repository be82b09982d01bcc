''' <summary>
''' Starts frmMain as the program does, with default settings and a UDP port of its own, and
''' pumps its messages while a test waits.
''' </summary>
Friend Class FormHost
    Implements IDisposable

    Private Shared NextPort As Integer = 39000

    Public Form As tenEcmCharts.frmMain
    Public Port As Integer

    Public Shared ReadOnly Property Settings() As tenEcmCharts.My.MySettings
        Get
            Return tenEcmCharts.My.MySettings.Default
        End Get
    End Property

    ''' <summary>
    ''' Prepare may change the settings before the form loads. A restart keeps the saved settings.
    ''' </summary>
    Public Sub New(Optional ByVal Prepare As Action(Of tenEcmCharts.My.MySettings) = Nothing, Optional ByVal Restart As Boolean = False)
        If Restart Then
            Settings.Reload()
        Else
            ' Starts as a first start does: Reset does not restore the defaults under Mono, so the
            ' saved settings file is removed.
            For Each config As String In Directory.GetFiles(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "user.config", SearchOption.AllDirectories)
                If config.Contains("tenEcmCharts.Tests") Then File.Delete(config)
            Next
            Settings.Reload()
            NextPort += 1
            Settings.UdpPort = NextPort
            Settings.UpgradeSettings = False
            Settings.DbFilePath = Path.Combine(Path.GetTempPath(), "no-such-tenEcm12xx.db3")
            If Prepare IsNot Nothing Then Prepare(Settings)
            Settings.Save()
        End If
        Port = Settings.UdpPort
        Form = New tenEcmCharts.frmMain
        Form.Show()
        WaitFor(Function() Form.lstLog.Items.Count > 0 AndAlso Form.picChart.Visible, "the form to start")
        Pump(0.3)
    End Sub

    Public Sub WaitFor(ByVal Condition As Func(Of Boolean), ByVal What As String, Optional ByVal Seconds As Double = 10)
        Dim limit As DateTime = Now.AddSeconds(Seconds)
        While Not Condition()
            If Now > limit Then Throw New TimeoutException("Waited for " & What)
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    Public Sub Pump(ByVal Seconds As Double)
        Dim limit As DateTime = Now.AddSeconds(Seconds)
        While Now < limit
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>
    ''' Sends datagrams as tenEcmServer does.
    ''' </summary>
    Public Sub Send(ParamArray Packets() As String)
        Using client As New UdpClient
            For Each packet As String In Packets
                client.Send(Encoding.ASCII.GetBytes(packet), packet.Length, "127.0.0.1", Port)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Presses Button and lets Answer answer the dialog it shows.
    ''' </summary>
    Public Sub AnswerDialog(ByVal Button As Button, ByVal Answer As Action(Of Form))
        Dim answering As New Timer With {.Interval = 200}
        AddHandler answering.Tick, Sub()
                                       Dim dialog As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f IsNot Form)
                                       If dialog Is Nothing Then Exit Sub
                                       answering.Stop()
                                       Answer(dialog)
                                   End Sub
        answering.Start()
        Button.PerformClick()
    End Sub

    Public Function LogText() As String
        Return String.Join(vbLf, Form.lstLog.Items.Cast(Of String))
    End Function

    Public Function GridRows() As String()
        Return Form.grdEcm.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join(" ", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value))).ToArray
    End Function

    Public Shared Function HasColour(ByVal Chart As Image, ByVal Colour As Color) As Boolean
        Dim pixels As New Bitmap(Chart)
        For x As Integer = 0 To pixels.Width - 1
            For y As Integer = 0 To pixels.Height - 1
                If pixels.GetPixel(x, y).ToArgb = Colour.ToArgb Then Return True
            Next
        Next
        Return False
    End Function

    ''' <summary>
    ''' Builds a history file with the tenEcmDbLogger stand-in from CSV rows.
    ''' </summary>
    Public Shared Function MakeHistoryFile(ByVal Rows As String) As String
        Dim root As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", ".."))
        Dim dbFile As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString & ".db3")
        File.WriteAllText(dbFile & ".csv", Rows)
        Dim logger As New ProcessStartInfo("bash", String.Format("""{0}"" ""{1}"" ""{1}.csv""", Path.Combine(root, "stubs", "tenEcmDbLogger", "tenEcmDbLogger"), dbFile))
        logger.UseShellExecute = False
        Using run As Process = Process.Start(logger)
            run.WaitForExit()
            Assert.Equal(0, run.ExitCode)
        End Using
        Return dbFile
    End Function

    ''' <summary>
    ''' Closing the form leaves the receiver open, as the program's exit frees its port; a test
    ''' frees it here for the next form.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dim receiver As Object = GetType(tenEcmCharts.frmMain).GetProperty("EcmReceiver", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Form)
        receiver.Close()
        Form.Close()
        Form.Dispose()
        Application.DoEvents()
    End Sub

End Class
