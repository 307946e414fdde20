' Stand-in for the OPCWPFDashboard assembly, which no package registry serves: the radial gauge
' with only the members that MainWindow.xaml sets, drawn by OnRender from them.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Media

Public Class OPCWPFRadialGauge
  Inherits FrameworkElement

  Public Property Minimum As Double
  Public Property Maximum As Double
  Public Property Value As Double
  Public Property SegmentStart As Double
  Public Property SegmentEnd As Double
  ' Degrees clockwise from the top; the dial runs clockwise from StartAngle to EndAngle.
  Public Property StartAngle As Double = 225
  Public Property EndAngle As Double = 135
  Public Property DefaultFontSize As Double = 12
  Public Property ValueFontSize As Double = 12
  Public Property UnitFontSize As Double = 12
  Public Property showAnalog As Boolean
  Public Property Unit As String = ""
  Public Property SegmentColor As Color
  Public Property ControlColor As Color
  Public Property ControlColorHighlights As Color = Colors.Gray

  Private radius As Double
  Private thickness As Double

  Protected Overrides Sub OnRender(ByVal dc As DrawingContext)
    Dim size As Double = Math.Min(Me.ActualWidth, Me.ActualHeight)
    Me.thickness = size / 10
    Me.radius = (size - Me.thickness) / 2
    Me.DrawArc(dc, Me.Minimum, Me.Maximum, Me.ControlColor)
    If Me.SegmentEnd > Me.SegmentStart Then
      Me.DrawArc(dc, Me.SegmentStart, Me.SegmentEnd, Me.SegmentColor)
    End If
    Me.DrawArc(dc, Me.Minimum, Me.Value, Me.ControlColorHighlights)
    Dim center As Point = Me.PointAt(Me.Value, 0)
    If Me.showAnalog Then
      dc.DrawLine(New Pen(New SolidColorBrush(Me.ControlColorHighlights), 2), center, Me.PointAt(Me.Value, Me.radius))
    End If
    Dim valueHeight As Double = Me.DrawLabel(dc, Me.Value.ToString(), Me.ValueFontSize, center.X, center.Y - Me.ValueFontSize)
    Me.DrawLabel(dc, Me.Unit, Me.UnitFontSize, center.X, center.Y - Me.ValueFontSize + valueHeight)
    For Each endValue As Double In {Me.Minimum, Me.Maximum}
      Dim endPoint As Point = Me.PointAt(endValue, Me.radius)
      Me.DrawLabel(dc, endValue.ToString(), Me.DefaultFontSize, endPoint.X, endPoint.Y + Me.thickness / 2)
    Next
  End Sub

  ' Degrees past StartAngle at which v stands, v held within Minimum..Maximum.
  Private Function AngleOf(ByVal v As Double) As Double
    Dim sweep As Double = ((Me.EndAngle - Me.StartAngle) Mod 360 + 360) Mod 360
    Dim held As Double = Math.Max(Me.Minimum, Math.Min(Me.Maximum, v))
    Return sweep * (held - Me.Minimum) / (Me.Maximum - Me.Minimum)
  End Function

  Private Function PointAt(ByVal v As Double, ByVal distance As Double) As Point
    Dim angle As Double = (Me.StartAngle + Me.AngleOf(v)) * Math.PI / 180
    Return New Point(Me.ActualWidth / 2 + distance * Math.Sin(angle), Me.ActualHeight / 2 - distance * Math.Cos(angle))
  End Function

  Private Sub DrawArc(ByVal dc As DrawingContext, ByVal fromValue As Double, ByVal toValue As Double, ByVal color As Color)
    Dim geometry As New StreamGeometry()
    Using context As StreamGeometryContext = geometry.Open()
      context.BeginFigure(Me.PointAt(fromValue, Me.radius), False, False)
      context.ArcTo(Me.PointAt(toValue, Me.radius), New Size(Me.radius, Me.radius), 0,
                    Me.AngleOf(toValue) - Me.AngleOf(fromValue) > 180, SweepDirection.Clockwise, True, False)
    End Using
    dc.DrawGeometry(Nothing, New Pen(New SolidColorBrush(color), Me.thickness), geometry)
  End Sub

  ' Draws text in white, centred across x with its top at y, and returns its height.
  Private Function DrawLabel(ByVal dc As DrawingContext, ByVal text As String, ByVal fontSize As Double, ByVal x As Double, ByVal y As Double) As Double
    Dim formatted As New FormattedText(text, CultureInfo.CurrentCulture, FlowDirection.LeftToRight, New Typeface("Segoe UI"),
                                       fontSize, Brushes.White, VisualTreeHelper.GetDpi(Me).PixelsPerDip)
    dc.DrawText(formatted, New Point(x - formatted.Width / 2, y))
    Return formatted.Height
  End Function

End Class
