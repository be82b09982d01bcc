''' <summary>
''' Checks EcmChart's real-time output. With two timestamped rows of two columns and one colour per
''' column, CreateRealtimeChart returns an empty string and writes an 800 by 400 image to the given
''' file, and both colours appear in it. When the file's folder does not exist, the call returns a
''' non-empty message instead.
''' </summary>
Public Class EcmChartTests

    Private ChartFile As String = Path.Combine(Path.GetTempPath(), "EcmChartTests.png")

    <Fact>
    Public Sub RealtimeChartDrawsEachColumnInItsColour()
        Dim chart As New tenChartEngine.EcmChart(ChartFile)
        Dim data As New SortedList(Of DateTime, Double())
        data.Add(#1/1/2026 10:00:00 AM#, {100, 50})
        data.Add(#1/1/2026 10:00:10 AM#, {300, 50})
        chart.Colors = {Color.Red, Color.Blue}
        chart.Legends = New String() {"Total Power", "Ch1"}

        Assert.Equal("", chart.CreateRealtimeChart(data))
        Using image As New Bitmap(ChartFile)
            Assert.Equal(New Size(800, 400), image.Size)
            Assert.True(FormHost.HasColour(image, Color.Red))
            Assert.True(FormHost.HasColour(image, Color.Blue))
        End Using
    End Sub

    <Fact>
    Public Sub RealtimeChartReturnsTheSaveError()
        Dim chart As New tenChartEngine.EcmChart("/nonexistent/folder/chart.png")
        Dim data As New SortedList(Of DateTime, Double())
        data.Add(Now, {1})
        chart.Colors = {Color.Red}

        Assert.NotEqual("", chart.CreateRealtimeChart(data))
    End Sub

End Class
