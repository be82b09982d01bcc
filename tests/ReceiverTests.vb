''' <summary>
''' Sends three UDP datagrams to a receiver listening on loopback port 38999 and checks that the two
''' malformed ones raise ReceiveError while the well-formed one raises DataReceived. Handlers
''' collect events in concurrent queues because they may fire on another thread.
''' </summary>
Public Class ReceiverTests

    <Fact>
    Public Sub ParsesReadingsAndReportsBadDatagrams()
        Dim receiver As New tenEcmReceive.tenEcmReceive(IPAddress.Loopback, 38999)
        Dim errors As New Concurrent.ConcurrentQueue(Of String)
        Dim readings As New Concurrent.ConcurrentQueue(Of Double())
        AddHandler receiver.ReceiveError, Sub(message) errors.Enqueue(message)
        ' Prepending the sequence number lets one array be compared against all ten fields.
        AddHandler receiver.DataReceived, Sub(sequence, values) readings.Enqueue({CDbl(sequence)}.Concat(values).ToArray)
        Try
            Using client As New UdpClient
                For Each packet As String In {"1,2,3", "1,x,0,0,0,0,0,0,0,0", "42,1.5,2,3,4,5,6,7,8,9.25"}
                    client.Send(Encoding.ASCII.GetBytes(packet), packet.Length, "127.0.0.1", 38999)
                Next
            End Using
            Dim limit As DateTime = Now.AddSeconds(5)
            ' Polls up to five seconds because delivery and handling are asynchronous.
            While (readings.Count < 1 Or errors.Count < 2) And Now < limit
                Threading.Thread.Sleep(10)
            End While

            ' Sorting makes the assertion independent of arrival order.
            Assert.Equal({"Dropped bad packet: 1,2,3", "Dropped bad packet: 1,x,0,0,0,0,0,0,0,0"}, errors.OrderBy(Function(m) m))
            Assert.Equal({42, 1.5, 2, 3, 4, 5, 6, 7, 8, 9.25}, readings.Single)
        Finally
            ' Closing in Finally releases the port even when an assertion fails.
            receiver.Close()
        End Try
    End Sub

End Class
