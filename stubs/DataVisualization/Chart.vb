' Stand-in for the Chart control of System.Windows.Forms.DataVisualization, whose Mono build does not
' work. It keeps the chart areas, series and points that the program sets, and draws each series as a
' plain line with its legend text; it is no chart renderer (no axes, grids, scroll bars or markers).
' A mouse drag across it zooms the X range when CursorX.IsUserSelectionEnabled.
Namespace System.Windows.Forms.DataVisualization.Charting

    ''' <summary>
    ''' This stub has only the enumeration members named here, unlike the real chart enumerations,
    ''' which have many more.
    ''' </summary>
    Public Enum ChartDashStyle
        Dot
    End Enum

    Public Enum ChartValueType
        [Double]
        DateTime
    End Enum

    Public Enum DateTimeIntervalType
        Minutes
        Number
    End Enum

    Public Enum SeriesChartType
        FastLine
    End Enum

    ''' <summary>
    ''' This stub's event data is empty, unlike the real CursorEventArgs, which carries ChartArea,
    ''' Axis, NewSelectionStart and NewSelectionEnd for the selection.
    ''' </summary>
    Public Class CursorEventArgs
        Inherits EventArgs
    End Class

    Public Class ChartNamedElement
        Public Property Name As String
    End Class

    ''' <summary>
    ''' Elements by index and by name; Add(name) makes a new element with that name.
    ''' </summary>
    Public Class ChartNamedElementCollection(Of T As {ChartNamedElement, New})
        Inherits ObjectModel.Collection(Of T)

        Default Public Overloads ReadOnly Property Item(ByVal Name As String) As T
            Get
                For Each Element As T In Me
                    If Element.Name = Name Then Return Element
                Next
                Throw New ArgumentException("No chart element named " & Name)
            End Get
        End Property

        Public Overloads Function Add(ByVal Name As String) As T
            Dim Element As New T
            Element.Name = Name
            Add(Element)
            Return Element
        End Function
    End Class

    Public Class Legend
        Inherits ChartNamedElement
    End Class

    Public Class LabelStyle
        Public Property Format As String
    End Class

    Public Class Grid
        Public Property LineDashStyle As ChartDashStyle
    End Class

    Public Class AxisScrollBar
        Public Property IsPositionedInside As Boolean
        Public Property Size As Double
    End Class

    Public Class AxisScaleView
        Public Property MinSize As Double
        Public Property MinSizeType As DateTimeIntervalType
        Public Property Zoomable As Boolean

        ' The zoomed range, NaN when not zoomed.
        Friend ZoomStart As Double = Double.NaN
        Friend ZoomEnd As Double = Double.NaN

        ''' <summary>
        ''' NumberOfViews is ignored here and the whole zoom is cleared at once, unlike the real
        ''' chart, which undoes that many zoom steps from its history.
        ''' </summary>
        Public Sub ZoomReset(ByVal NumberOfViews As Integer)
            ZoomStart = Double.NaN
            ZoomEnd = Double.NaN
        End Sub
    End Class

    Public Class Axis
        Public ReadOnly Property LabelStyle As New LabelStyle
        Public ReadOnly Property MajorGrid As New Grid
        Public ReadOnly Property ScrollBar As New AxisScrollBar
        Public ReadOnly Property ScaleView As New AxisScaleView
        Public Property Title As String
        Public Property TitleFont As Drawing.Font
        ' NaN until set: the range then follows the points.
        Public Property Minimum As Double = Double.NaN
        Public Property Maximum As Double = Double.NaN
    End Class

    Public Class Cursor
        Public Property IsUserEnabled As Boolean
        Public Property IsUserSelectionEnabled As Boolean
        Public Property Interval As Double
    End Class

    Public Class ChartArea
        Inherits ChartNamedElement
        Public ReadOnly Property AxisX As New Axis
        Public ReadOnly Property AxisY As New Axis
        Public ReadOnly Property CursorX As New Cursor
        Public ReadOnly Property CursorY As New Cursor
    End Class

    Public Class DataPoint
        Public Property XValue As Double
        Public Property YValues As Double()
    End Class

    Public Class DataPointCollection
        Inherits ObjectModel.Collection(Of DataPoint)

        ''' <summary>
        ''' A DateTime X is kept as its OLE Automation date, as the real chart keeps it.
        ''' </summary>
        Public Function AddXY(ByVal XValue As Object, ByVal YValue As Double) As Integer
            Dim X As Double
            If TypeOf XValue Is DateTime Then
                X = CDate(XValue).ToOADate
            Else
                X = CDbl(XValue)
            End If
            Add(New DataPoint With {.XValue = X, .YValues = {YValue}})
            Return Count - 1
        End Function
    End Class

    Public Class Series
        Inherits ChartNamedElement
        Public Property LegendText As String = ""
        ''' <summary>
        ''' Ignored by this stub, which always places points by XValue; the real chart spaces points
        ''' by index when this is True.
        ''' </summary>
        Public Property IsXValueIndexed As Boolean
        Public Property ChartType As SeriesChartType
        ''' <summary>
        ''' Ignored when drawing in this stub: every series goes into one plot against the first
        ''' chart area's X axis, while the real chart draws each series in the area it names.
        ''' </summary>
        Public Property ChartArea As String
        Public Property BorderWidth As Integer = 1
        Public Property XValueType As ChartValueType
        Public Property YValueType As ChartValueType
        Public Property MarkerSize As Integer
        Public ReadOnly Property Points As New DataPointCollection
    End Class

    Public Class Chart
        Inherits Control
        Implements Global.System.ComponentModel.ISupportInitialize

        Public ReadOnly Property Legends As New ChartNamedElementCollection(Of Legend)
        Public ReadOnly Property ChartAreas As New ChartNamedElementCollection(Of ChartArea)
        Public ReadOnly Property Series As New ChartNamedElementCollection(Of Series)

        Public Event SelectionRangeChanged As EventHandler(Of CursorEventArgs)

        Private Const LegendWidth As Integer = 140
        Private ReadOnly LineColors() As Drawing.Color = {Drawing.Color.Blue, Drawing.Color.Red, Drawing.Color.Green,
            Drawing.Color.Orange, Drawing.Color.Purple, Drawing.Color.Brown, Drawing.Color.Teal, Drawing.Color.Black}
        ' The series change without telling the chart, so it is redrawn twice a second.
        Private WithEvents RedrawTimer As New Timer With {.Interval = 500}
        Private DragStartX As Integer = -1

        Public Sub New()
            DoubleBuffered = True
            BackColor = Drawing.Color.White
            SetStyle(ControlStyles.ResizeRedraw, True)
            RedrawTimer.Start()
        End Sub

        Public Sub BeginInit() Implements Global.System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements Global.System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Private Sub RedrawTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles RedrawTimer.Tick
            Invalidate()
        End Sub

        Private ReadOnly Property PlotArea As Drawing.Rectangle
            Get
                Return New Drawing.Rectangle(10, 10, Math.Max(1, Width - LegendWidth - 20), Math.Max(1, Height - 20))
            End Get
        End Property

        ''' <summary>
        ''' The X range drawn: the zoomed range, else AxisX Minimum/Maximum, else the points' own range.
        ''' False when there is nothing to draw.
        ''' </summary>
        Private Function GetXRange(ByRef XMin As Double, ByRef XMax As Double) As Boolean
            If ChartAreas.Count = 0 Then Return False
            Dim Axis As Axis = ChartAreas(0).AxisX
            If Not Double.IsNaN(Axis.ScaleView.ZoomStart) Then
                XMin = Axis.ScaleView.ZoomStart
                XMax = Axis.ScaleView.ZoomEnd
            ElseIf Not Double.IsNaN(Axis.Minimum) AndAlso Not Double.IsNaN(Axis.Maximum) Then
                XMin = Axis.Minimum
                XMax = Axis.Maximum
            Else
                XMin = Double.MaxValue
                XMax = Double.MinValue
                For Each S As Series In Series
                    For Each P As DataPoint In S.Points
                        XMin = Math.Min(XMin, P.XValue)
                        XMax = Math.Max(XMax, P.XValue)
                    Next
                Next
                If XMin > XMax Then Return False
            End If
            If XMax <= XMin Then XMax = XMin + 1
            Return True
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim Plot As Drawing.Rectangle = PlotArea
            e.Graphics.DrawRectangle(Drawing.Pens.Gray, Plot)

            ' The Y range here always comes from the points, so AxisY.Minimum and Maximum have no
            ' effect, unlike the real chart, where they fix the Y scale.
            Dim YMin As Double = Double.MaxValue
            Dim YMax As Double = Double.MinValue
            For Each S As Series In Series
                For Each P As DataPoint In S.Points
                    YMin = Math.Min(YMin, P.YValues(0))
                    YMax = Math.Max(YMax, P.YValues(0))
                Next
            Next
            If YMax <= YMin Then YMax = YMin + 1

            Dim XMin, XMax As Double
            Dim HaveX As Boolean = GetXRange(XMin, XMax)
            For i As Integer = 0 To Series.Count - 1
                Using LinePen As New Drawing.Pen(LineColors(i Mod LineColors.Length), Series(i).BorderWidth)
                    Dim LegendY As Integer = 10 + i * 16
                    e.Graphics.DrawLine(LinePen, Width - LegendWidth, LegendY + 7, Width - LegendWidth + 20, LegendY + 7)
                    e.Graphics.DrawString(If(Series(i).LegendText = "", Series(i).Name, Series(i).LegendText), Font, Drawing.Brushes.Black, Width - LegendWidth + 24, LegendY)

                    If HaveX AndAlso Series(i).Points.Count > 1 Then
                        Dim Line(Series(i).Points.Count - 1) As Drawing.PointF
                        For p As Integer = 0 To Series(i).Points.Count - 1
                            Line(p) = New Drawing.PointF(CSng(Plot.Left + (Series(i).Points(p).XValue - XMin) / (XMax - XMin) * Plot.Width),
                                                         CSng(Plot.Bottom - (Series(i).Points(p).YValues(0) - YMin) / (YMax - YMin) * Plot.Height))
                        Next
                        e.Graphics.SetClip(Plot)
                        e.Graphics.DrawLines(LinePen, Line)
                        e.Graphics.ResetClip()
                    End If
                End Using
            Next
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If e.Button = MouseButtons.Left AndAlso ChartAreas.Count > 0 AndAlso ChartAreas(0).CursorX.IsUserSelectionEnabled Then
                DragStartX = e.X
            End If
        End Sub

        ''' <summary>
        ''' A drag of more than a few pixels zooms X to the dragged range.
        ''' </summary>
        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            Dim XMin, XMax As Double
            ' ScaleView.Zoomable is not checked in this stub, so a drag zooms whenever selection
            ' is enabled; the real chart zooms on a selection only when Zoomable is True.
            If DragStartX >= 0 AndAlso Math.Abs(e.X - DragStartX) > 3 AndAlso GetXRange(XMin, XMax) Then
                Dim Plot As Drawing.Rectangle = PlotArea
                Dim View As AxisScaleView = ChartAreas(0).AxisX.ScaleView
                View.ZoomStart = XMin + (Math.Min(DragStartX, e.X) - Plot.Left) / Plot.Width * (XMax - XMin)
                View.ZoomEnd = XMin + (Math.Max(DragStartX, e.X) - Plot.Left) / Plot.Width * (XMax - XMin)
                Invalidate()
                RaiseEvent SelectionRangeChanged(Me, New CursorEventArgs)
            End If
            DragStartX = -1
        End Sub
    End Class
End Namespace
