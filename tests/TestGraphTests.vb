' One class, since the form's default instance belongs to the thread.
Public Class TestGraphTests

    Private ReadOnly frm As frmMaster
    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own temp path, and the
    ''' files named from it never clash.
    ''' </summary>
    Private ReadOnly strPath As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString())

    ' A fresh shown form whose charts hold points 0 to 9 at X i / 2, with R i * 2.55 and R-Diff i / 4.
    Public Sub New()
        ' Assigning Nothing to the My.Forms default instance disposes it, so the next read builds
        ' a fresh form and no points or marks carry over between tests.
        WindowsApplication_PDET.My.MyProject.Forms.frmMaster = Nothing
        frm = WindowsApplication_PDET.My.MyProject.Forms.frmMaster
        For Each chart In {frm.ChartCh1, frm.ChartLogForce}
            For i = 0 To 9
                chart.Series(1).Points.AddXY(i / 2, i * 2.55)
                chart.Series(2).Points.AddXY(i / 2, i / 4)
            Next
        Next
        frm.Show()
        ' The stored T-point indexes live in modGlobal and outlive each form, so they are reset
        ' here; tests that need other values set them.
        lngPointIndex1Start = 0 : lngPointIndex1T1 = 0 : lngPointIndex1T2 = 0 : lngPointIndex1T3 = 0
    End Sub

    <Fact>
    Public Sub MarkPointOnTabPage3ShowsValuesAndCrosses()
        frm.TabControl.SelectedTab = frm.TabPage3
        markPoint(5, 5, "")
        Assert.False(frm.ChartCh1.Annotations(0).Visible Or frm.ChartCh1.Annotations(1).Visible)
        ' Point 5 sits at X 2.5, read as minutes: 2.5 * 60 = 150 s gives 00:02:30; R is 5 * 2.55 =
        ' 12.75 and R-Diff is 5 / 4 = 1.25.
        Assert.Equal({"T: 00:02:30", "R: 12.750", "R-Diff: 1.250"}, {frm.TxtMesDuring.Text, frm.TxtMouseMoveR.Text, frm.TxtMouseMoveRDiff.Text})
        For Each s In {1, 2}
            Assert.Equal(MarkerStyle.Cross, frm.ChartCh1.Series(s).Points(5).MarkerStyle)
            Assert.Equal(12, frm.ChartCh1.Series(s).Points(5).MarkerSize)
        Next
    End Sub

    <Fact>
    Public Sub MarkPointOnTabPage5LabelsWithCircles()
        frm.TabControl.SelectedTab = frm.TabPage5
        ' The first index picks the series-1 point and the second the series-2 point, so R-Diff
        ' comes from point 6 (6 / 4 = 1.5) while T still follows point 5.
        markPoint(5, 6, "")
        Dim p1 = frm.ChartLogForce.Series(1).Points(5), p2 = frm.ChartLogForce.Series(2).Points(6)
        Assert.Equal({"R: 12.750", "R-Diff: 1.500"}, {p1.Label, p2.Label})
        Assert.Equal({MarkerStyle.Circle, MarkerStyle.Circle}, {p1.MarkerStyle, p2.MarkerStyle})
        Assert.Equal({5, 5}, {p1.MarkerSize, p2.MarkerSize})
        Assert.Equal("T: 00:02:30", frm.TxtMesDuring.Text)
    End Sub

    <Fact>
    Public Sub MarkPointOnTabPage7LabelsTnAndAppendsLogLine()
        frm.TabControl.SelectedTab = frm.TabPage7
        ' On this page only the series-1 point gets the tag as its label, and each call appends
        ' one log line; T1 takes X 2 of point 4 as 00:02:00.
        markPoint(5, 6, "T0")
        markPoint(4, 5, "T1")
        Dim s1 = frm.ChartLogForce.Series(1).Points, s2 = frm.ChartLogForce.Series(2).Points
        Assert.Equal({"T0", "", "", "T1"}, {s1(5).Label, s2(6).Label, s1(4).Label, s2(5).Label})
        Assert.Equal({MarkerStyle.Cross, MarkerStyle.Cross}, {s1(5).MarkerStyle, s2(5).MarkerStyle})
        Assert.Equal("T0: 00:02:30 / R:12.750 / R-Diff: 1.500" & vbNewLine & "T1: 00:02:00 / R:10.200 / R-Diff: 1.250" & vbNewLine, frm.TxtT0toT5Log.Text)
    End Sub

    <Fact>
    Public Sub RemovePointClearsMarks()
        frm.TabControl.SelectedTab = frm.TabPage3
        markPoint(4, 4, "")
        removePoint(4, 4, False)
        frm.TabControl.SelectedTab = frm.TabPage5
        markPoint(5, 5, "")
        ' Storing 5 as the start does not keep the mark on this page even without overwrite,
        ' unlike tab page 3 in StoredTPointsOnTabPage3AreKeptUnlessOverwritten.
        lngPointIndex1Start = 5
        removePoint(5, 5, False)
        For Each p In {frm.ChartCh1.Series(1).Points(4), frm.ChartCh1.Series(2).Points(4), frm.ChartLogForce.Series(1).Points(5), frm.ChartLogForce.Series(2).Points(5)}
            Assert.Equal(MarkerStyle.None, p.MarkerStyle)
            Assert.Equal("", p.Label)
        Next
    End Sub

    <Fact>
    Public Sub WriteT0toT3LogWritesFourLines()
        lngPointIndex1Start = 1 : lngPointIndex2Start = 2 : lngPointIndex1T1 = 3 : lngPointIndex2T1 = 4
        lngPointIndex1T2 = 5 : lngPointIndex2T2 = 6 : lngPointIndex1T3 = 7 : lngPointIndex2T3 = 8
        writeT0toT3Log(strPath)
        ' Each stored pair is written as Tn;index1;index2 to the path with _T0toT3.csv appended.
        Assert.Equal({"T0;1;2", "T1;3;4", "T2;5;6", "T3;7;8"}, IO.File.ReadAllLines(strPath & "_T0toT3.csv"))
        deleteT0toT3Log(strPath)
    End Sub

    <Fact>
    Public Sub ReadT0toT3LogMarksPointsAndShowsLog()
        ' Reading takes the path as given, with no suffix added, so this file is written under the
        ' bare path.
        IO.File.WriteAllLines(strPath, {"T0;1;1", "T1;2;2", "T2;3;3", "T3;4;4"})
        frm.TabControl.SelectedTab = frm.TabPage7
        readT0toT3Log(strPath)
        IO.File.Delete(strPath)
        Assert.True(frm.TxtT0toT5Log.Visible)
        Assert.Equal(4, frm.TxtT0toT5Log.Lines.Count(Function(l) l <> ""))
        ' The fourth line, T3 at point 4 in both series, gives X 2 as 00:02:00, R 4 * 2.55 = 10.2
        ' and R-Diff 4 / 4 = 1.
        Assert.Equal("T3: 00:02:00 / R:10.200 / R-Diff: 1.000", frm.TxtT0toT5Log.Lines(3))
        Assert.Equal("T3", frm.ChartLogForce.Series(1).Points(4).Label)
    End Sub

    <Fact>
    Public Sub DeleteT0toT3LogRemovesTheFile()
        writeT0toT3Log(strPath)
        deleteT0toT3Log(strPath)
        Assert.False(IO.File.Exists(strPath & "_T0toT3.csv"))
    End Sub

    <Fact>
    Public Sub IndexZeroAndOutOfRangeAreSkipped()
        For Each page In {frm.TabPage3, frm.TabPage5, frm.TabPage7}
            frm.TabControl.SelectedTab = page
            ' Index 0 counts as no point and 10 is one past the last point 9; each call holds one
            ' of them, so no call may mark anything or write a log line.
            markPoint(0, 10, "T0")
            markPoint(10, 0, "T1")
            removePoint(0, 10, True)
        Next
        For Each chart In {frm.ChartCh1, frm.ChartLogForce}
            Assert.All(chart.Series.SelectMany(Function(s) s.Points), Sub(p) Assert.Equal(MarkerStyle.None, p.MarkerStyle))
        Next
        Assert.Equal("", frm.TxtT0toT5Log.Text)
    End Sub

    <Fact>
    Public Sub StoredTPointsOnTabPage3AreKeptUnlessOverwritten()
        frm.TabControl.SelectedTab = frm.TabPage3
        lngPointIndex1Start = 2 : lngPointIndex1T1 = 3 : lngPointIndex1T2 = 4 : lngPointIndex1T3 = 5
        For Each bolOverwrite In {False, True}
            For i = 2 To 5
                markPoint(i, i, "")
                removePoint(i, i, bolOverwrite)
                ' Indexes 2 to 5 are all stored T points; without overwrite the series-2 cross
                ' stays after removal, and with it the marks go.
                Assert.Equal(If(bolOverwrite, MarkerStyle.None, MarkerStyle.Cross), frm.ChartCh1.Series(2).Points(i).MarkerStyle)
            Next
        Next
    End Sub

    <Fact>
    Public Sub BadLineOrMissingFileHidesAndEmptiesLog()
        frm.TabControl.SelectedTab = frm.TabPage7
        IO.File.WriteAllLines(strPath, {"T0;1;1"})
        IO.File.WriteAllLines(strPath & "_bad", {"T0;1;1", "T1;x;2"})
        ' The good file is read again before each failure, so each failure case starts with the
        ' log shown.
        For Each strFile In {strPath & "_bad", strPath & "_missing"}
            readT0toT3Log(strPath)
            Assert.True(frm.TxtT0toT5Log.Visible)
            readT0toT3Log(strFile)
            Assert.False(frm.TxtT0toT5Log.Visible)
            Assert.Equal("", frm.TxtT0toT5Log.Text)
        Next
        IO.File.Delete(strPath) : IO.File.Delete(strPath & "_bad")
    End Sub

End Class
