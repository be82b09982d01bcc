''' <summary>
''' Starts frmMain as the program does, with settings reset and a UDP port of its own, and pumps
''' its messages while a test waits.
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
    ''' Resets the settings; Prepare may change them before the form loads.
    ''' </summary>
    Public Sub New(Optional ByVal Prepare As Action(Of tenEcmCharts.My.MySettings) = Nothing)
        ' Reset does not restore the defaults under Mono, so each setting gets its default here.
        For Each setting As Configuration.SettingsProperty In Settings.Properties
            Settings(setting.Name) = New Configuration.SettingsPropertyValue(setting).PropertyValue
        Next
        NextPort += 1
        Port = NextPort
        Settings.UdpPort = Port
        Settings.UpgradeSettings = False
        Settings.DbFilePath = Path.Combine(Path.GetTempPath(), "no-such-tenEcm12xx.db3")
        If Prepare IsNot Nothing Then Prepare(Settings)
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
                Dim bytes() As Byte = Encoding.ASCII.GetBytes(packet)
                client.Send(bytes, bytes.Length, "127.0.0.1", Port)
            Next
        End Using
    End Sub

    Public Function LogText() As String
        Return String.Join(vbLf, Form.lstLog.Items.Cast(Of String))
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

    Public Function GridRows() As String()
        Return Form.grdEcm.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join(" ", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value))).ToArray
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Close()
        Form.Dispose()
        Application.DoEvents()
    End Sub

End Class
