' Renders tabular series data into PNG chart images using ZedGraph. Each Create method builds a
' new GraphPane from the appearance fields and turns the SortedList rows into one point list per
' column of the value arrays. It then adds a curve or bar for each column, paired with the
' matching Legends and Colours entries, and sizes the axes against a throwaway 1x1 graphics
' surface. Finally it saves the image over the file path given to the constructor. Colors must be
' assigned before any Create call, because Colours starts as Nothing and is indexed for every
' series.
Imports System.Drawing
Imports ZedGraph

Public Class EcmChart

    ''' <summary>
    ''' Output path fixed at construction; every Create call writes to this same file and replaces
    ''' the previous image.
    ''' </summary>
    Private _ChartFile As String
    Private _Width As Integer = 800
    Private _Height As Integer = 400
    Private _BorderWidth As Integer = 0
    Private _Xtitle As String = ""
    Private _Ytitle As String = ""
    Private _YtitleSize As Integer = 15
    Private _XtitleSize As Integer = 15
    ''' <summary>
    ''' In .NET, hh is the 12-hour clock, so a key of 14:05:09 is labelled 02:05:09.
    ''' </summary>
    Private _XaxisFormat As String = "hh:mm:ss"
    Private _YaxisFormat As String = "#,0."
    Private _XaxisSize As Integer = 15
    Private _YaxisSize As Integer = 15
    Private _PaneFill As Fill = New Fill(Color.DodgerBlue)
    Private _ChartFill As Fill = New Fill(Color.LightSkyBlue)
    ''' <summary>
    ''' Legend text is looked up by series index, so these nine blank defaults cover at most nine
    ''' series until Legends is replaced.
    ''' </summary>
    Private _Legends As String() = {"", "", "", "", "", "", "", "", ""}
    ''' <summary>
    ''' Read only by the monthly and average-hour charts, where it makes column 0 of each row a
    ''' separate marker series.
    ''' </summary>
    Private _ShowTotalPower As Boolean = True
    ''' <summary>
    ''' Has no default value; each Create method indexes it by series position, so it needs at least
    ''' as many entries as series drawn.
    ''' </summary>
    Private Colours As Color()

    ''' <summary>
    ''' Replaced by a fresh pane at the start of each Create call, so no settings or curves carry
    ''' over between charts.
    ''' </summary>
    Private paneChart As GraphPane

    Public Sub New(ByVal ChartFile As String)
        _ChartFile = ChartFile
    End Sub

#Region "Public properties for setting necessary chart appearance information"

    Public Property Width() As Integer
        Get
            Return _Width
        End Get

        Set(ByVal Value As Integer)
            _Width = Value
        End Set
    End Property

    Public Property Height() As Integer
        Get
            Return _Height
        End Get

        Set(ByVal Value As Integer)
            _Height = Value
        End Set
    End Property

    Public Property Colors() As Color()

        Get
            Return Colours
        End Get

        Set(ByVal ColorValue As Color())
            Colours = ColorValue
        End Set
    End Property

    Public Property ShowTotalPower() As Boolean
        Get
            Return _ShowTotalPower
        End Get

        Set(ByVal Value As Boolean)
            _ShowTotalPower = Value
        End Set
    End Property

    ''' <summary>
    ''' Typed Object, so the getter hands back the string array and the Create methods index it
    ''' late-bound; the setter converts the value to String() at runtime and throws if it is not a
    ''' string array.
    ''' </summary>
    Public Property Legends() As Object
        Get
            Return _Legends
        End Get

        Set(ByVal Value As Object)
            _Legends = Value
        End Set
    End Property

    Public Property Ytitle() As String
        Get
            Return _Ytitle
        End Get

        Set(ByVal Value As String)
            _Ytitle = Value
        End Set
    End Property

    Public Property Xtitle() As String
        Get
            Return _Xtitle
        End Get

        Set(ByVal Value As String)
            _Xtitle = Value
        End Set
    End Property

    Public Property XaxisFormat() As String
        Get
            Return _XaxisFormat
        End Get

        Set(ByVal Value As String)
            _XaxisFormat = Value
        End Set
    End Property

    Public Property YaxisFormat() As String
        Get
            Return _YaxisFormat
        End Get

        Set(ByVal Value As String)
            _YaxisFormat = Value
        End Set
    End Property

#End Region

#Region "Public functions to create various charts"
    ''' <summary>
    ''' The return value is an empty string on success or the exception message if rendering or
    ''' saving fails. Only the image step is inside the Try, so an empty Data list or too few
    ''' Legends or Colours entries still throws to the caller.
    ''' </summary>
    Public Function CreateRealtimeChart(ByVal Data As SortedList(Of DateTime, Double())) As String
        Dim scratchBitmap As Bitmap
        Dim scratchGraphics As Graphics
        Dim line As LineItem()
        Dim y As Integer
        Dim i As Integer
        Dim point As PointPairList()
        Dim sMessage = String.Empty

        paneChart = New GraphPane

        paneChart.Border.Width = _BorderWidth
        paneChart.Border.IsVisible = False

        paneChart.XAxis.Title.Text = _Xtitle
        paneChart.YAxis.Title.Text = _Ytitle
        paneChart.YAxis.Title.FontSpec.Size = _YtitleSize
        paneChart.XAxis.Type = AxisType.Date
        paneChart.XAxis.Scale.Format = _XaxisFormat
        ' Five percent grace widens the time axis past the data on both sides: data spanning 10
        ' minutes gets about 30 seconds of padding at each end.
        paneChart.XAxis.Scale.MinGrace = 0.05
        paneChart.XAxis.Scale.MaxGrace = 0.05
        ' Only this chart adds headroom above the largest Y value; the others leave YAxis grace at
        ' the ZedGraph default.
        paneChart.YAxis.Scale.MaxGrace = 0.05
        paneChart.YAxis.Type = AxisType.Linear
        paneChart.YAxis.Scale.Format = _YaxisFormat
        paneChart.Legend.IsVisible = True
        paneChart.Title.FontSpec.FontColor = Color.Black
        paneChart.XAxis.MajorGrid.IsVisible = True
        paneChart.YAxis.MajorGrid.IsVisible = True
        paneChart.XAxis.MajorGrid.Color = Color.Gray
        paneChart.YAxis.MajorGrid.Color = Color.Gray
        paneChart.YAxis.Scale.FontSpec.Size = _YaxisSize
        paneChart.XAxis.Scale.FontSpec.Size = _XaxisSize
        paneChart.Legend.Position = LegendPos.Bottom
        ' The pane rectangle sets the pixel size of the image that GetImage produces.
        paneChart.Rect = New Rectangle(0, 0, _Width, _Height)

        ' The series count comes from the first row, so every later row needs at least that many
        ' values. An empty Data list makes Values(0) throw here.
        ReDim line(Data.Values(0).Length - 1)
        ReDim point(Data.Values(0).Length - 1)
        ' Transposes rows into series. Three timestamps with two values each become two point
        ' lists of three points, one list per column.
        For y = 0 To Data.Values(0).Length - 1
            point(y) = New PointPairList
            For i = 0 To Data.Keys.Count - 1
                ' ToOADate turns the key into a day count as a double, which is what a Date axis
                ' expects. SortedList order keeps x ascending.
                point(y).Add(Data.Keys.Item(i).ToOADate(), Data.Values(i)(y))
            Next
        Next

        For y = 0 To Data.Values(0).Length - 1
            ' Legend text and colour are both taken by column index.
            line(y) = paneChart.AddCurve(Legends(y), point(y), Colours(y), SymbolType.None)
            line(y).Line.Width = 2
        Next

        ' AxisChange needs a Graphics to measure label text while it computes scale ranges and
        ' steps, and a 1x1 bitmap is enough for that. It must run before GetImage so the scales
        ' match the data just added.
        scratchBitmap = New Bitmap(1, 1)
        scratchGraphics = Graphics.FromImage(scratchBitmap)
        paneChart.AxisChange(scratchGraphics)
        scratchGraphics.Dispose()
        scratchBitmap.Dispose()

        Try
            ' The rendered bitmap is disposed as soon as it is saved. Save overwrites any existing
            ' file at the path.
            Using chartImage As Bitmap = paneChart.GetImage
                chartImage.Save(_ChartFile, Imaging.ImageFormat.Png)
            End Using
            sMessage = ""
        Catch ex As Exception
            sMessage = ex.Message
        End Try

        Return sMessage
    End Function

    ''' <summary>
    ''' Builds the same line chart as the realtime chart, but with 1% time-axis grace and no extra Y
    ''' headroom. An empty Data list skips the curves and still saves a chart that shows only axes.
    ''' Save errors propagate, and on success the path is returned.
    ''' </summary>
    Public Function CreateHourlyChart(ByVal Data As SortedList(Of DateTime, Double())) As String
        Dim scratchBitmap As Bitmap
        Dim scratchGraphics As Graphics
        Dim line As LineItem()
        Dim y As Integer
        Dim i As Integer
        Dim point As PointPairList()

        paneChart = New GraphPane

        paneChart.Border.Width = _BorderWidth
        paneChart.Border.IsVisible = False

        paneChart.XAxis.Title.Text = _Xtitle
        paneChart.YAxis.Title.Text = _Ytitle
        paneChart.YAxis.Title.FontSpec.Size = _YtitleSize
        paneChart.XAxis.Type = AxisType.Date
        paneChart.XAxis.Scale.Format = _XaxisFormat
        paneChart.XAxis.Scale.MinGrace = 0.01
        paneChart.XAxis.Scale.MaxGrace = 0.01
        paneChart.YAxis.Scale.Format = _YaxisFormat
        paneChart.Legend.IsVisible = True
        paneChart.Title.FontSpec.FontColor = Color.Black
        paneChart.XAxis.MajorGrid.IsVisible = True
        paneChart.YAxis.MajorGrid.IsVisible = True
        paneChart.XAxis.MajorGrid.Color = Color.Gray
        paneChart.YAxis.MajorGrid.Color = Color.Gray
        paneChart.YAxis.Scale.FontSpec.Size = _YaxisSize
        paneChart.XAxis.Scale.FontSpec.Size = _XaxisSize
        paneChart.Legend.Position = LegendPos.Bottom
        paneChart.Rect = New Rectangle(0, 0, _Width, _Height)

        If Data.Count > 0 Then
            ReDim line(Data.Values(0).Length - 1)
            ReDim point(Data.Values(0).Length - 1)
            For y = 0 To Data.Values(0).Length - 1
                point(y) = New PointPairList
                For i = 0 To Data.Keys.Count - 1
                    point(y).Add(Data.Keys.Item(i).ToOADate(), Data.Values(i)(y))
                Next
            Next

            For y = 0 To Data.Values(0).Length - 1
                line(y) = paneChart.AddCurve(Legends(y), point(y), Colours(y), SymbolType.None)
                line(y).Line.Width = 2
            Next
        End If

        scratchBitmap = New Bitmap(1, 1)
        scratchGraphics = Graphics.FromImage(scratchBitmap)
        paneChart.AxisChange(scratchGraphics)
        scratchGraphics.Dispose()
        scratchBitmap.Dispose()
        Using chartImage As Bitmap = paneChart.GetImage
            chartImage.Save(_ChartFile, Imaging.ImageFormat.Png)
        End Using
        Return _ChartFile
    End Function

    ''' <summary>
    ''' Same as the hourly chart except that it has no empty-data guard, so an empty Data list
    ''' throws at Values(0).
    ''' </summary>
    Public Function CreateDailyChart(ByVal Data As SortedList(Of DateTime, Double())) As String
        Dim scratchBitmap As Bitmap
        Dim scratchGraphics As Graphics
        Dim line As LineItem()
        Dim y As Integer
        Dim i As Integer
        Dim point As PointPairList()

        paneChart = New GraphPane

        paneChart.Border.Width = _BorderWidth
        paneChart.Border.IsVisible = False

        paneChart.XAxis.Title.Text = _Xtitle
        paneChart.YAxis.Title.Text = _Ytitle
        paneChart.YAxis.Title.FontSpec.Size = _YtitleSize
        paneChart.XAxis.Type = AxisType.Date
        paneChart.XAxis.Scale.Format = _XaxisFormat
        paneChart.XAxis.Scale.MinGrace = 0.01
        paneChart.XAxis.Scale.MaxGrace = 0.01
        paneChart.YAxis.Scale.Format = _YaxisFormat
        paneChart.Legend.IsVisible = True
        paneChart.Title.FontSpec.FontColor = Color.Black
        paneChart.XAxis.MajorGrid.IsVisible = True
        paneChart.YAxis.MajorGrid.IsVisible = True
        paneChart.XAxis.MajorGrid.Color = Color.Gray
        paneChart.YAxis.MajorGrid.Color = Color.Gray
        paneChart.YAxis.Scale.FontSpec.Size = _YaxisSize
        paneChart.XAxis.Scale.FontSpec.Size = _XaxisSize
        paneChart.Legend.Position = LegendPos.Bottom
        paneChart.Rect = New Rectangle(0, 0, _Width, _Height)

        ReDim line(Data.Values(0).Length - 1)
        ReDim point(Data.Values(0).Length - 1)
        For y = 0 To Data.Values(0).Length - 1
            point(y) = New PointPairList
            For i = 0 To Data.Keys.Count - 1
                point(y).Add(Data.Keys.Item(i).ToOADate(), Data.Values(i)(y))
            Next
        Next

        For y = 0 To Data.Values(0).Length - 1
            line(y) = paneChart.AddCurve(Legends(y), point(y), Colours(y), SymbolType.None)
            line(y).Line.Width = 2
        Next

        scratchBitmap = New Bitmap(1, 1)
        scratchGraphics = Graphics.FromImage(scratchBitmap)
        paneChart.AxisChange(scratchGraphics)
        scratchGraphics.Dispose()
        scratchBitmap.Dispose()
        Using chartImage As Bitmap = paneChart.GetImage
            chartImage.Save(_ChartFile, Imaging.ImageFormat.Png)
        End Using
        Return _ChartFile
    End Function

    ''' <summary>
    ''' Draws one bar series per column, placed over a month-labelled text axis.
    ''' </summary>
    Public Function CreateMonthlyChart(ByVal Data As SortedList(Of DateTime, Double())) As String
        Dim scratchBitmap As Bitmap
        Dim scratchGraphics As Graphics
        Dim line As LineItem
        Dim bars As BarItem()
        Dim point As PointPairList()
        Dim pointTP As PointPairList
        Dim y As Integer
        Dim i As Integer
        Dim show As Integer
        Dim SeriesCount As Integer
        Dim LabelsX(0) As String

        paneChart = New GraphPane

        paneChart.Border.Width = _BorderWidth
        paneChart.Border.IsVisible = False

        paneChart.XAxis.Title.Text = _Xtitle
        paneChart.YAxis.Title.Text = _Ytitle
        paneChart.YAxis.Title.FontSpec.Size = _YtitleSize
        ' On a Text axis ZedGraph places points at ordinal positions 1, 2, 3 in list order and
        ' ignores their x values. The labels set at the end name those positions.
        paneChart.XAxis.Type = AxisType.Text
        paneChart.XAxis.Scale.Format = _XaxisFormat
        paneChart.XAxis.Scale.MinGrace = 0.01
        paneChart.XAxis.Scale.MaxGrace = 0.01
        paneChart.YAxis.Scale.Format = _YaxisFormat
        paneChart.Legend.IsVisible = True
        paneChart.Title.FontSpec.FontColor = Color.Black
        paneChart.XAxis.MajorGrid.IsVisible = True
        paneChart.YAxis.MajorGrid.IsVisible = True
        paneChart.XAxis.MajorGrid.Color = Color.Gray
        paneChart.YAxis.MajorGrid.Color = Color.Gray
        paneChart.YAxis.Scale.FontSpec.Size = _YaxisSize
        paneChart.XAxis.Scale.FontSpec.Size = _XaxisSize
        ' Bars at the same x are drawn over one another, with earlier series on top, not placed side
        ' by side.
        paneChart.BarSettings.Type = BarType.Overlay
        paneChart.Legend.Position = LegendPos.Bottom
        paneChart.Rect = New Rectangle(0, 0, _Width, _Height)

        If Data.Count > 0 Then
            ' With the total shown, column 0 becomes a marker-only series and the remaining
            ' columns become bars, shifted by show. Rows of four values give one marker series
            ' plus three bar series that use Legends(1..3) and Colours(1..3).
            If _ShowTotalPower Then
                show = 1
                SeriesCount = Data.Values(0).Length - 1 'the first one is the total power
                pointTP = New PointPairList
                ReDim LabelsX(0)

                For i = 0 To Data.Keys.Count - 1
                    pointTP.Add(Data.Keys.Item(i).ToOADate(), Data.Values(i)(0))
                Next
                line = paneChart.AddCurve(Legends(0), pointTP, Colours(0), SymbolType.Square)
                line.Line.Width = 1
                ' Hiding the connecting line leaves only the filled square markers, drawn over the
                ' bars at each month.
                line.Line.IsVisible = False
                line.Symbol.Fill = New Fill(Colours(0))
            Else
                show = 0
                SeriesCount = Data.Values(0).Length
            End If

            ReDim bars(SeriesCount - 1)
            ReDim point(SeriesCount - 1)

            ' If each row holds only the total, SeriesCount is 0, the arrays are empty and this
            ' loop and the AddBar loop do nothing.
            For y = 0 To SeriesCount - 1
                point(y) = New PointPairList
                For i = 0 To Data.Keys.Count - 1
                    point(y).Add(Data.Keys.Item(i).ToOADate(), Data.Values(i)(y + show))
                    ' The label array grows to i+1 entries. It is rebuilt the same way on each
                    ' series pass, so after the loops it has exactly one label per key.
                    ReDim Preserve LabelsX(i)
                    ' A key in March gives 03 followed by a slash and the two-digit year.
                    LabelsX(i) = Format(Data.Keys.Item(i), "MM/yy")
                Next
            Next

            For y = 0 To SeriesCount - 1
                bars(y) = paneChart.AddBar(Legends(y + show), point(y), Colours(y + show))
            Next

            ' Labels are in key order, matching the ordinal bar positions.
            paneChart.XAxis.Scale.TextLabels = LabelsX
        End If

        scratchBitmap = New Bitmap(1, 1)
        scratchGraphics = Graphics.FromImage(scratchBitmap)
        paneChart.AxisChange(scratchGraphics)
        scratchGraphics.Dispose()
        scratchBitmap.Dispose()
        Using chartImage As Bitmap = paneChart.GetImage
            chartImage.Save(_ChartFile, Imaging.ImageFormat.Png)
        End Using
        Return _ChartFile
    End Function

    ''' <summary>
    ''' Builds the same bar-plus-marker layout as the monthly chart, but keyed by integers. The
    ''' integer keys are used directly as point x values, and each is formatted with two digits for
    ''' its label.
    ''' </summary>
    Public Function CreateAverageHourChart(ByVal Data As SortedList(Of Integer, Double())) As String
        Dim scratchBitmap As Bitmap
        Dim scratchGraphics As Graphics
        Dim line As LineItem
        Dim bars As BarItem()
        Dim point As PointPairList()
        Dim pointTP As PointPairList
        Dim y As Integer
        Dim i As Integer
        Dim show As Integer
        Dim SeriesCount As Integer
        Dim LabelsX(0) As String

        paneChart = New GraphPane

        paneChart.Border.Width = _BorderWidth
        paneChart.Border.IsVisible = False

        paneChart.XAxis.Title.Text = _Xtitle
        paneChart.YAxis.Title.Text = _Ytitle
        paneChart.YAxis.Title.FontSpec.Size = _YtitleSize
        ' This is the only chart that applies the X title font size.
        paneChart.XAxis.Title.FontSpec.Size = _XtitleSize
        paneChart.XAxis.Type = AxisType.Text
        paneChart.XAxis.Scale.MinGrace = 0.01
        paneChart.XAxis.Scale.MaxGrace = 0.01
        paneChart.YAxis.Scale.Format = _YaxisFormat
        paneChart.Legend.IsVisible = True
        paneChart.Title.FontSpec.FontColor = Color.Black
        paneChart.XAxis.MajorGrid.IsVisible = True
        paneChart.YAxis.MajorGrid.IsVisible = True
        paneChart.XAxis.MajorGrid.Color = Color.Gray
        paneChart.YAxis.MajorGrid.Color = Color.Gray
        paneChart.YAxis.Scale.FontSpec.Size = _YaxisSize
        paneChart.XAxis.Scale.FontSpec.Size = _XaxisSize
        paneChart.BarSettings.Type = BarType.Overlay
        paneChart.Legend.Position = LegendPos.Bottom
        paneChart.Rect = New Rectangle(0, 0, _Width, _Height)

        If Data.Count > 0 Then
            If _ShowTotalPower Then
                show = 1
                SeriesCount = Data.Values(0).Length - 1 'the first one is the total power
                pointTP = New PointPairList
                For i = 0 To Data.Keys.Count - 1
                    ' The integer key is used directly as x. On the Text axis only its order
                    ' matters for placement.
                    pointTP.Add(Data.Keys.Item(i), Data.Values(i)(0))
                Next
                line = paneChart.AddCurve(Legends(0), pointTP, Colours(0), SymbolType.Square)
                line.Line.Width = 1
                line.Line.IsVisible = False
                line.Symbol.Fill = New Fill(Colours(0))
            Else
                show = 0
                SeriesCount = Data.Values(0).Length
            End If

            ReDim bars(SeriesCount - 1)
            ReDim point(SeriesCount - 1)

            For y = 0 To SeriesCount - 1
                point(y) = New PointPairList
                For i = 0 To Data.Keys.Count - 1
                    point(y).Add(Data.Keys.Item(i), Data.Values(i)(y + show))
                    ReDim Preserve LabelsX(i)
                    ' The "00" format pads single digits, so key 7 is labelled 07.
                    LabelsX(i) = Format(Data.Keys.Item(i), "00")
                Next
            Next

            For y = 0 To SeriesCount - 1
                bars(y) = paneChart.AddBar(Legends(y + show), point(y), Colours(y + show))
            Next

            ' Each label names the ordinal slot of the key at the same index.
            paneChart.XAxis.Scale.TextLabels = LabelsX
        End If

        scratchBitmap = New Bitmap(1, 1)
        scratchGraphics = Graphics.FromImage(scratchBitmap)
        paneChart.AxisChange(scratchGraphics)
        scratchGraphics.Dispose()
        scratchBitmap.Dispose()
        ' Rendering and saving happen outside any Try, so file or GDI+ errors reach the caller
        ' instead of becoming a returned message.
        Using chartImage As Bitmap = paneChart.GetImage
            chartImage.Save(_ChartFile, Imaging.ImageFormat.Png)
        End Using
        Return _ChartFile
    End Function

#End Region


End Class
