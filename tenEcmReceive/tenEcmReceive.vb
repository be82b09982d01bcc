''' <summary>
''' Listens for the UDP datagrams that tenEcmServer sends, one reading each, as ASCII text in the
''' invariant culture: sequence,Ch1,Ch1Polar,Ch2,Ch2Polar,Aux1,Aux2,Aux3,Aux4,Aux5 (watts).
''' Events are raised on the thread that created the receiver when it has a synchronization
''' context, as a form's UI thread has, else on the receiving thread.
''' </summary>
Public Class tenEcmReceive

    Private _Client As UdpClient
    Private _Context As SynchronizationContext
    Private _Timer As Threading.Timer
    Private _TimeOutSeconds As Integer = 60
    Private _Closed As Boolean = False

    Public Event DataReceived(ByVal Sequence As Long, ByVal Readings() As Double)
    ''' <summary>
    ''' Raised each time TimeOutSeconds pass with no datagram.
    ''' </summary>
    Public Event ReceiveTimeout(ByVal Seconds As Integer)
    ''' <summary>
    ''' Raised for a datagram that does not parse, which is then dropped.
    ''' </summary>
    Public Event ReceiveError(ByVal Message As String)

    Public Sub New(ByVal Address As IPAddress, ByVal Port As Integer)
        _Context = SynchronizationContext.Current
        _Client = New UdpClient(New IPEndPoint(Address, Port))
        _Timer = New Threading.Timer(AddressOf TimerTick)
        StartTimer()

        Dim listener As New Thread(AddressOf Listen)
        listener.IsBackground = True
        listener.Start()
    End Sub

#Region "Public properties and methods"

    ''' <summary>
    ''' Setting it starts the wait again; 0 or less never times out.
    ''' </summary>
    Public Property TimeOutSeconds() As Integer
        Get
            Return _TimeOutSeconds
        End Get

        Set(ByVal Value As Integer)
            _TimeOutSeconds = Value
            StartTimer()
        End Set
    End Property

    ''' <summary>
    ''' Stops listening and frees the port, so a new receiver can take it.
    ''' </summary>
    Public Sub Close()
        SyncLock _Timer
            _Closed = True
            _Timer.Dispose()
        End SyncLock
        _Client.Close()
    End Sub

#End Region

#Region "Receiving"

    Private Sub Listen()
        Dim remote As IPEndPoint = Nothing
        Dim packet() As Byte

        Do
            Try
                packet = _Client.Receive(remote)
            Catch ex As Exception
                ' Close ends the wait with an exception; anything else is reported and the
                ' receiver goes on listening.
                If _Closed Then Exit Do
                Report(Sub() RaiseEvent ReceiveError(ex.Message))
                Continue Do
            End Try

            StartTimer()
            Dim text As String = Encoding.ASCII.GetString(packet).Trim()
            Dim fields() As String = text.Split(","c)
            Dim sequence As Long
            Dim readings(8) As Double
            Dim valid As Boolean = fields.Length = 10 AndAlso
                Long.TryParse(fields(0), NumberStyles.Integer, CultureInfo.InvariantCulture, sequence)
            For channel As Integer = 0 To 8
                valid = valid AndAlso
                    Double.TryParse(fields(channel + 1), NumberStyles.Float, CultureInfo.InvariantCulture, readings(channel))
            Next

            If valid Then
                Report(Sub() RaiseEvent DataReceived(sequence, readings))
            Else
                Report(Sub() RaiseEvent ReceiveError("Dropped bad packet: " & text))
            End If
        Loop
    End Sub

    ''' <summary>
    ''' The lock keeps a timer that Close has disposed from being started again.
    ''' </summary>
    Private Sub StartTimer()
        SyncLock _Timer
            If _Closed Then Return
            If _TimeOutSeconds > 0 Then
                _Timer.Change(_TimeOutSeconds * 1000, Timeout.Infinite)
            Else
                _Timer.Change(Timeout.Infinite, Timeout.Infinite)
            End If
        End SyncLock
    End Sub

    Private Sub TimerTick(ByVal State As Object)
        If _Closed Then Return
        Dim seconds As Integer = _TimeOutSeconds
        Report(Sub() RaiseEvent ReceiveTimeout(seconds))
        StartTimer()
    End Sub

    Private Sub Report(ByVal RaiseIt As Action)
        If _Context Is Nothing Then
            RaiseIt()
        Else
            _Context.Post(Sub(state) RaiseIt(), Nothing)
        End If
    End Sub

#End Region

End Class
