' Stand-in for the dotnetCHARTING.WinForms chart control, which no package registry serves. It is
' a plain renderer: the Chart paints its title and, for each series, its name and its elements'
' names and values, so that what the program computed can be read on the screen. Only the types
' and members that frmGraphes and its designer use are here.
Imports System.ComponentModel

Namespace dotnetCHARTING.WinForms

    Public Enum ChartType
        Combo
        Pie
        Donut
        Bubble
        Radar
    End Enum

    Public Enum SeriesType
        Bar
        Line
        Spline
    End Enum

    Public Enum ImageFormat
        Png
        Jpg
        Gif
        Bmp
    End Enum

    Public Enum ShadingEffectMode
        None
        One
        Two
        Three
    End Enum

    Public Enum LegendBoxPosition
        Top
        TopRight
    End Enum

    Public Enum BoxCorner
        Square
        Cut
    End Enum

    Public Enum ShapeType
        None
    End Enum

    Public Enum LabelType
        Standard
    End Enum

    Public Enum GaugeLabelMode
        [Default]
    End Enum

    Public Enum GaugeNeedleType
        [Default]
    End Enum

    Public Enum TimeInterval
        None
    End Enum

    Public Class Hotspot
    End Class

    Public Class Shadow
    End Class

    Public Class Truncation
    End Class

    Public Class ScaleRange
    End Class

    Public Class Background
        Public Property Color As Color
        Public Property ShadingEffectMode As ShadingEffectMode
    End Class

    Public Class Line
        Public Property Color As Color
        Public Property Length As Integer
        Public Property Width As Integer = 1
    End Class

    Public Class Label
        Public Property Text As String = ""
        Public Property Color As Color
        Public Property Font As Font
        Public Property GlowColor As Color
        Public Property Hotspot As Hotspot
        Public Property Shadow As Shadow
        Public Property Truncation As Truncation
        Public Property Type As LabelType
    End Class

    Public Class SmartLabel
        Inherits Label
        Public Property Line As Line
    End Class

    Public Class Marker
        Public Property Type As Integer
        Public Property Size As Integer = 8
    End Class

    Public Class SubValue
        Public Property Line As Line
        Public Property Name As String = ""
    End Class

    Public Class AxisTick
        Public Property GridLine As Line
        Public Property Line As Line
    End Class

    Public Class TimeIntervalAdvanced
        Public Property Start As Date
        Public Property TimeSpan As TimeSpan
    End Class

    Public Class LegendEntry
        Public Property Background As Background
        Public Property DividerLine As Line
        Public Property Hotspot As Hotspot
        Public Property LabelStyle As Label
        Public Property Name As String = ""
        Public Property ShapeType As ShapeType
        Public Property SortOrder As Integer
        Public Property Value As String = ""
        Public Property Visible As Boolean = True
        Public Property Marker As New Marker
    End Class

    Public Class Element
        Public Property Name As String = ""
        Public Property XValue As Double
        Public Property YValue As Double
        Public Property BubbleSize As Double
        Public Property Color As Color
        Public Property Transparency As Integer
        Public Property Marker As New Marker
        Public Property DefaultSubValue As SubValue
        Public Property Hotspot As Hotspot
        Public Property LegendEntry As LegendEntry
        Public Property Outline As Line
        Public Property ShapeType As ShapeType
        Public Property SmartLabel As SmartLabel
        Public Property XAxisTick As AxisTick
        Public Property YAxisTick As AxisTick
    End Class

    Public Class Series
        Public Property Name As String = ""
        Public Property Type As SeriesType
        Public Property Line As New Line
        Public Property DefaultElement As New Element
        Public Property LegendEntry As New LegendEntry
        Public ReadOnly Property Elements As New List(Of Element)

        Public Sub AddElements(ByVal ParamArray Items As Element())
            Elements.AddRange(Items)
        End Sub
    End Class

    Public Class SeriesCollection
        Inherits List(Of Series)

        Public Overloads Sub Add(ByVal Items As SeriesCollection)
            AddRange(Items)
        End Sub
    End Class

    Public Class Axis
        Public Property Label As New Label
        Public Property Percent As Boolean
        Public Property DefaultTick As AxisTick
        Public Property GaugeLabelMode As GaugeLabelMode
        Public Property GaugeNeedleType As GaugeNeedleType
        Public Property LabelMarker As Object
        Public Property MinorTimeIntervalAdvanced As TimeIntervalAdvanced
        Public Property ScaleRange As ScaleRange
        Public Property SmartScaleBreakLimit As Integer
        Public Property TickLabelSeparatorLine As Line
        Public Property TimeInterval As TimeInterval
        Public Property TimeIntervalAdvanced As TimeIntervalAdvanced
        Public Property ZeroTick As AxisTick
    End Class

    Public Class Box
        Public Property Background As Background
        Public Property HeaderBackground As Background
        Public Property HeaderLabel As Label
        Public Property InteriorLine As Line
        Public Property Label As Label
        Public Property Line As Line
        Public Property Position As Object
        Public Property Shadow As Shadow
        Public Property Visible As Boolean
    End Class

    Public Class LegendBox
        Inherits Box
        Public Property CornerBottomRight As BoxCorner
        Public Property DefaultEntry As LegendEntry
        Public Property HeaderEntry As LegendEntry
        Public Property LabelStyle As Label
        Public Property Padding As Integer
        Public Overloads Property Position As LegendBoxPosition
        Public Property Template As String = ""
    End Class

    Public Class ChartArea
        Public Property Background As Background
        Public Property CornerTopLeft As BoxCorner
        Public Property DefaultElement As Element
        Public Property InteriorLine As Line
        Public Property Label As Label
        Public Property LegendBox As LegendBox
        Public Property Line As Line
        Public Property Shadow As Shadow
        Public Property StartDateOfYear As Date
        Public Property TitleBox As Box
        Public Property XAxis As Axis
        Public Property YAxis As Axis
    End Class

    ''' <summary>Builds series from a SQL statement; it needs a connection string, which SM80 never sets.</summary>
    Public Class DataEngine
        Public Property SqlStatement As String = ""
        Public Property ConnectionString As String = ""

        ''' <summary>
        ''' GetSeries throws on every call: with no connection string it says so, and with one it
        ''' still reads nothing. The dotnetCHARTING DataEngine instead runs SqlStatement against the
        ''' database and returns the series it builds.
        ''' </summary>
        Public Function GetSeries() As SeriesCollection
            If ConnectionString = "" Then Throw New InvalidOperationException("DataEngine: no ConnectionString is set.")
            Throw New NotSupportedException("DataEngine: this stand-in reads no database.")
        End Function
    End Class

    ''' <summary>Writes the chart's image into the chart's TempDirectory.</summary>
    Public Class FileManager
        Private ReadOnly Owner As Chart
        Private Count As Integer
        Public Property ImageFormat As ImageFormat = ImageFormat.Png

        Friend Sub New(ByVal Owner As Chart)
            Me.Owner = Owner
        End Sub

        Public Function SaveImage() As String
            IO.Directory.CreateDirectory(Owner.TempDirectory)
            Dim formats As System.Drawing.Imaging.ImageFormat() = {System.Drawing.Imaging.ImageFormat.Png, System.Drawing.Imaging.ImageFormat.Jpeg,
                System.Drawing.Imaging.ImageFormat.Gif, System.Drawing.Imaging.ImageFormat.Bmp}
            Dim extensions As String() = {".png", ".jpg", ".gif", ".bmp"}
            Count += 1
            Dim file As String = IO.Path.Combine(Owner.TempDirectory, "chart" & Diagnostics.Process.GetCurrentProcess().Id & "_" & Count & extensions(ImageFormat))
            Using bm As Bitmap = Owner.GetChartBitmap()
                bm.Save(file, formats(ImageFormat))
            End Using
            Return file
        End Function
    End Class

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Public Event Load As EventHandler

        Public Property Application As String = ""
        Public Property ApplicationDNC As String = ""
        Public Property Background As New Background With {.Color = Color.White}
        Public Property ChartArea As New ChartArea
        Public Property DataGrid As Object
        Public Property Debug As Boolean
        Public Property DefaultAxis As Axis
        Public Property DefaultCultureName As String = ""
        Public Property DefaultElement As Element
        Public Property DefaultSeries As New Series
        Public Property DefaultShadow As Shadow
        Public Property FunnelNozzleWidthPercentage As Integer
        Public Property LegendBox As New LegendBox
        Public Property Mentor As Boolean
        Public Property NoDataLabel As New Label With {.Text = "No Data"}
        Public Property Palette As Color()
        Public ReadOnly Property SeriesCollection As New SeriesCollection
        Public Property ShadingEffectMode As ShadingEffectMode
        Public Property SmartLabelLine As Line
        Public Property SpacingPercentageNested As Integer
        Public Property StartDateOfYear As Date
        Public Property TempDirectory As String = IO.Path.GetTempPath()
        Public Property Title As String = ""
        Public Property ToolTipTemplate As String = ""
        Public Property Type As ChartType
        Public Property Use3D As Boolean
        Public Property VolumeArea As ChartArea
        Public Property XAxis As New Axis
        Public Property YAxis As New Axis
        Public ReadOnly Property FileManager As FileManager

        Public Sub New()
            FileManager = New FileManager(Me)
            DoubleBuffered = True
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
            MyBase.OnHandleCreated(e)
            RaiseEvent Load(Me, EventArgs.Empty)
        End Sub

        Public Sub RefreshChart()
            Invalidate()
        End Sub

        ''' <summary>The text that the chart paints, one line for the title, then one per series.</summary>
        Public Function Describe() As String
            Dim sb As New Text.StringBuilder(Title & vbLf)
            If SeriesCollection.Count = 0 Then sb.Append(NoDataLabel.Text & vbLf)
            For Each s As Series In SeriesCollection
                Dim parts As New List(Of String)
                For Each e As Element In s.Elements
                    If Type = ChartType.Bubble Then
                        parts.Add("(" & e.XValue & "; " & e.YValue & "; " & e.BubbleSize & ")")
                    Else
                        parts.Add(e.Name & " = " & e.YValue)
                    End If
                Next
                sb.Append(s.Name & ": " & String.Join(", ", parts) & vbLf)
            Next
            Return sb.ToString()
        End Function

        ''' <summary>
        ''' Only Title, NoDataLabel, Background.Color, the names and values of series and elements,
        ''' and each series' DefaultElement.Color reach the picture; Type changes only how bubble
        ''' elements are written. The axes, legend box, palette, 3D, shading and element colours are
        ''' kept but never drawn, unlike the library, which draws them.
        ''' </summary>
        Private Sub Render(ByVal g As Graphics, ByVal Area As Rectangle)
            g.Clear(Background.Color)
            Using f As New Font(FontFamily.GenericSansSerif, 10), tf As New Font(FontFamily.GenericSansSerif, 13, FontStyle.Bold)
                Dim lines As String() = Describe().TrimEnd(ControlChars.Lf).Split(ControlChars.Lf)
                Dim y As Single = Area.Top + 8
                g.DrawString(lines(0), tf, Brushes.Black, Area.Left + 8, y)
                y += tf.GetHeight(g) + 8
                For i As Integer = 1 To lines.Length - 1
                    Dim c As Color = Color.Black
                    If i <= SeriesCollection.Count AndAlso SeriesCollection(i - 1).DefaultElement.Color.A > 0 Then c = SeriesCollection(i - 1).DefaultElement.Color
                    Dim box As New RectangleF(Area.Left + 8, y, Area.Width - 16, Area.Bottom - y)
                    Using b As New SolidBrush(c)
                        g.DrawString(lines(i), f, b, box)
                    End Using
                    y += g.MeasureString(lines(i), f, CInt(box.Width)).Height + 4
                Next
            End Using
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Render(e.Graphics, ClientRectangle)
        End Sub

        Public Function GetChartBitmap() As Bitmap
            Dim bm As New Bitmap(Math.Max(Width, 400), Math.Max(Height, 300))
            Using g As Graphics = Graphics.FromImage(bm)
                Render(g, New Rectangle(0, 0, bm.Width, bm.Height))
            End Using
            Return bm
        End Function
    End Class

End Namespace

Namespace DevExpress.XtraTabbedMdi

    ''' <summary>
    ''' Stand-in for the DevExpress tabbed MDI manager (not served by any registry): it keeps the
    ''' MDI parent it is given; the children stay ordinary MDI windows.
    ''' </summary>
    Public Class XtraTabbedMdiManager
        Inherits Component
        Public Property MdiParent As Form

        Public Sub New()
        End Sub

        Public Sub New(ByVal Container As IContainer)
            Container.Add(Me)
        End Sub
    End Class

End Namespace
