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
        Settings.Reset()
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

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Close()
        Form.Dispose()
        Application.DoEvents()
    End Sub

End Class
