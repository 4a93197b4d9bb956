<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMaster
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me.TabControl = New TabControl()
        Me.TabPage3 = New TabPage()
        Me.TabPage5 = New TabPage()
        Me.TabPage7 = New TabPage()
        Me.ChartCh1 = New DataVisualization.Charting.Chart()
        Me.ChartLogForce = New DataVisualization.Charting.Chart()
        Me.TxtT0toT5Log = New TextBox()
        Me.TxtMesDuring = New TextBox()
        Me.TxtMouseMoveR = New TextBox()
        Me.TxtMouseMoveRDiff = New TextBox()
        '
        'ChartCh1, ChartLogForce: Series(0) to Series(2) and two annotations each
        '
        For Each chart In {Me.ChartCh1, Me.ChartLogForce}
            chart.Dock = DockStyle.Fill
            chart.Series.AddRange({New DataVisualization.Charting.Series(), New DataVisualization.Charting.Series(), New DataVisualization.Charting.Series()})
            chart.Annotations.AddRange({New DataVisualization.Charting.Annotation(), New DataVisualization.Charting.Annotation()})
        Next
        '
        'TabControl
        '
        Me.TabControl.Controls.AddRange({Me.TabPage3, Me.TabPage5, Me.TabPage7})
        Me.TabControl.Location = New Point(0, 0)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.Size = New Size(640, 480)
        Me.TabPage3.Controls.Add(Me.ChartCh1)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Text = "R"
        Me.TabPage5.Controls.Add(Me.ChartLogForce)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Text = "Log"
        Me.TabPage7.Controls.Add(Me.TxtT0toT5Log)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Text = "T0 to T3"
        Me.TxtT0toT5Log.Dock = DockStyle.Fill
        Me.TxtT0toT5Log.Multiline = True
        Me.TxtT0toT5Log.Name = "TxtT0toT5Log"
        '
        'TxtMesDuring, TxtMouseMoveR, TxtMouseMoveRDiff
        '
        Me.TxtMesDuring.Location = New Point(650, 20)
        Me.TxtMesDuring.Name = "TxtMesDuring"
        Me.TxtMouseMoveR.Location = New Point(650, 50)
        Me.TxtMouseMoveR.Name = "TxtMouseMoveR"
        Me.TxtMouseMoveRDiff.Location = New Point(650, 80)
        Me.TxtMouseMoveRDiff.Name = "TxtMouseMoveRDiff"
        '
        'frmMaster
        '
        Me.ClientSize = New Size(800, 480)
        Me.Controls.AddRange({Me.TabControl, Me.TxtMesDuring, Me.TxtMouseMoveR, Me.TxtMouseMoveRDiff})
        Me.Name = "frmMaster"
        Me.Text = "PDET"
    End Sub

    Friend WithEvents TabControl As TabControl
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents TabPage5 As TabPage
    Friend WithEvents TabPage7 As TabPage
    Friend WithEvents ChartCh1 As DataVisualization.Charting.Chart
    Friend WithEvents ChartLogForce As DataVisualization.Charting.Chart
    Friend WithEvents TxtT0toT5Log As TextBox
    Friend WithEvents TxtMesDuring As TextBox
    Friend WithEvents TxtMouseMoveR As TextBox
    Friend WithEvents TxtMouseMoveRDiff As TextBox
End Class
