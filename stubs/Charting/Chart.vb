' Stand-in for System.Windows.Forms.DataVisualization: Mono's own assembly throws
' NotImplementedException when a Series is added, and no NuGet package serves it.
' It holds only what the program calls, and draws each series' points with their
' markers and labels, each series scaled to the control.
Namespace System.Windows.Forms.DataVisualization.Charting

    Public Enum MarkerStyle
        None
        Circle
        Cross
    End Enum

    Public Class DataPoint
        Public Property XValue As Double
        Public Property YValues As Double()
        Public Property Label As String = ""
        Public Property Font As Font
        Public Property MarkerStyle As MarkerStyle
        Public Property MarkerSize As Integer
    End Class

    Public Class DataPointCollection
        Inherits List(Of DataPoint)

        Public Sub AddXY(dblX As Double, dblY As Double)
            Add(New DataPoint With {.XValue = dblX, .YValues = {dblY}})
        End Sub
    End Class

    Public Class Series
        Public ReadOnly Property Points As New DataPointCollection
    End Class

    Public Class Annotation
        Public Property Visible As Boolean = True
    End Class

    Public Class Chart
        Inherits Control

        Public ReadOnly Property Series As New List(Of Series)
        Public ReadOnly Property Annotations As New List(Of Annotation)

        ''' <summary>
        ''' Unlike the library's Chart, which plots series against shared chart-area axes and draws
        ''' annotations, this paints each series scaled alone to the whole control, ignores
        ''' Annotations and draws no axes or grid.
        ''' </summary>
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            For Each s In Series
                If s.Points.Count = 0 Then Continue For
                Dim dblMinX = s.Points.Min(Function(p) p.XValue), dblMaxX = s.Points.Max(Function(p) p.XValue)
                Dim dblMinY = s.Points.Min(Function(p) p.YValues(0)), dblMaxY = s.Points.Max(Function(p) p.YValues(0))
                For Each p In s.Points
                    Dim x = CSng((p.XValue - dblMinX) / Math.Max(dblMaxX - dblMinX, 1.0E-9) * (Width - 20) + 10)
                    Dim y = CSng(Height - 10 - (p.YValues(0) - dblMinY) / Math.Max(dblMaxY - dblMinY, 1.0E-9) * (Height - 20))
                    Dim r = p.MarkerSize / 2.0F
                    e.Graphics.FillRectangle(Brushes.Blue, x, y, 1, 1)
                    If p.MarkerStyle = MarkerStyle.Circle Then e.Graphics.DrawEllipse(Pens.Red, x - r, y - r, 2 * r, 2 * r)
                    If p.MarkerStyle = MarkerStyle.Cross Then
                        e.Graphics.DrawLine(Pens.Red, x - r, y, x + r, y)
                        e.Graphics.DrawLine(Pens.Red, x, y - r, x, y + r)
                    End If
                    If p.Label <> "" Then e.Graphics.DrawString(p.Label, If(p.Font, Font), Brushes.Black, x + r, y - r)
                Next
            Next
        End Sub

    End Class

End Namespace
