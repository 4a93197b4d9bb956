''' <summary>
''' Marks and clears sample points on two charts of the main form, choosing the chart and how it is
''' drawn from the name of the selected tab. It also stores and reloads the T0 to T3 point indices
''' in a semicolon-separated file. markPoint draws a marker, fills the time and resistance text
''' boxes, and on TabPage7 appends a line to the T0-to-T5 log box; removePoint clears a marker and
''' its label. writeT0toT3Log writes one "name;index1;index2" line per T point from module-level
''' indices, and readT0toT3Log splits such lines and passes each to markPoint, so the two must agree
''' on that layout.
''' </summary>
Module modTestGraph

    ''' <summary>
    ''' lngPointIndex1 is always checked against Series(1) and lngPointIndex2 against Series(2).
    ''' Because each check uses "&gt; 0", index 0 is never marked, and an index at or past Count is
    ''' skipped without error.
    ''' </summary>
    Public Sub markPoint(lngPointIndex1 As Long, lngPointIndex2 As Long, strPointTn As String)

        If frmMaster.TabControl.SelectedTab.Name = "TabPage3" Then

            frmMaster.ChartCh1.Annotations(0).Visible = False
            frmMaster.ChartCh1.Annotations(1).Visible = False

            ' These module-level assignments run before the range checks, so an out-of-range index
            ' is still recorded.
            lngPointIndexPage3Del = lngPointIndex1

            lngPointIndex1Temp = lngPointIndex1
            lngPointIndex2Temp = lngPointIndex2

            If lngPointIndex1 > 0 And lngPointIndex1 < frmMaster.ChartCh1.Series(1).Points.Count Then
                ' PointF holds Single values, so XValue and the Y value are narrowed to single
                ' precision before they are formatted.
                Dim myPoint As New PointF(frmMaster.ChartCh1.Series(1).Points(lngPointIndex1).XValue, frmMaster.ChartCh1.Series(1).Points(lngPointIndex1).YValues(0))

                ' Y is formatted to three decimals in the current culture, for example 1.23456
                ' gives "1.235".
                strResistTemp = myPoint.Y.ToString("0.000")
                ' X is multiplied by 60 and rounded by CLng to whole seconds, for example X = 2.5
                ' gives 150.
                SecondsTemp = CLng(myPoint.X * 60)

                frmMaster.TxtMesDuring.Text = "T: " & returnTimeString(SecondsTemp)
                frmMaster.TxtMouseMoveR.Text = "R: " & strResistTemp

                frmMaster.ChartCh1.Series(1).Points(lngPointIndex1).MarkerStyle = DataVisualization.Charting.MarkerStyle.Cross
                frmMaster.ChartCh1.Series(1).Points(lngPointIndex1).MarkerSize = 12

            End If

            If lngPointIndex2 > 0 And lngPointIndex2 < frmMaster.ChartCh1.Series(2).Points.Count Then
                Dim myPoint2 As New PointF(frmMaster.ChartCh1.Series(2).Points(lngPointIndex2).XValue, frmMaster.ChartCh1.Series(2).Points(lngPointIndex2).YValues(0))

                frmMaster.TxtMouseMoveRDiff.Text = "R-Diff: " & myPoint2.Y.ToString("0.000")

                frmMaster.ChartCh1.Series(2).Points(lngPointIndex2).MarkerStyle = DataVisualization.Charting.MarkerStyle.Cross
                frmMaster.ChartCh1.Series(2).Points(lngPointIndex2).MarkerSize = 12

            End If

        ElseIf frmMaster.TabControl.SelectedTab.Name = "TabPage7" Then

            ' On this tab only T0 or T3 gets a series-1 marker and only T1 or T2 a series-2
            ' marker. strResistTemp and SecondsTemp are set whenever index 1 is in range, whatever
            ' the name.
            If lngPointIndex1 > 0 And lngPointIndex1 < frmMaster.ChartLogForce.Series(1).Points.Count Then
                Dim myPoint As New PointF(frmMaster.ChartLogForce.Series(1).Points(lngPointIndex1).XValue, frmMaster.ChartLogForce.Series(1).Points(lngPointIndex1).YValues(0))

                strResistTemp = myPoint.Y.ToString("0.000")
                SecondsTemp = CLng(myPoint.X * 60)

                If strPointTn = "T0" Or strPointTn = "T3" Then
                    frmMaster.ChartLogForce.Series(1).Points(lngPointIndex1).Label = strPointTn
                    frmMaster.ChartLogForce.Series(1).Points(lngPointIndex1).Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)

                    frmMaster.ChartLogForce.Series(1).Points(lngPointIndex1).MarkerStyle = DataVisualization.Charting.MarkerStyle.Cross
                    frmMaster.ChartLogForce.Series(1).Points(lngPointIndex1).MarkerSize = 12
                End If
            End If

            If lngPointIndex2 > 0 And lngPointIndex2 < frmMaster.ChartLogForce.Series(2).Points.Count Then
                Dim myPoint2 As New PointF(frmMaster.ChartLogForce.Series(2).Points(lngPointIndex2).XValue, frmMaster.ChartLogForce.Series(2).Points(lngPointIndex2).YValues(0))

                If strPointTn = "T1" Or strPointTn = "T2" Then
                    frmMaster.ChartLogForce.Series(2).Points(lngPointIndex2).Label = strPointTn
                    frmMaster.ChartLogForce.Series(2).Points(lngPointIndex2).Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
                    frmMaster.ChartLogForce.Series(2).Points(lngPointIndex2).MarkerStyle = DataVisualization.Charting.MarkerStyle.Cross
                    frmMaster.ChartLogForce.Series(2).Points(lngPointIndex2).MarkerSize = 12
                End If

                ' The line takes time and R from SecondsTemp and strResistTemp as they were last
                ' set. They come from this call only if lngPointIndex1 passed the series-1 check;
                ' otherwise they keep earlier values. Example: "T1: <time> / R:1.235 / R-Diff:
                ' 0.012".
                frmMaster.TxtT0toT5Log.Text = frmMaster.TxtT0toT5Log.Text & strPointTn & ": " & returnTimeString(SecondsTemp) & " / R:" & strResistTemp & " / R-Diff: " & myPoint2.Y.ToString("0.000") & vbNewLine
            End If

        ElseIf frmMaster.TabControl.SelectedTab.Name = "TabPage5" Then

            ' This tab uses ChartLogForce and puts the value into the point label with a size 5
            ' circle instead of a cross.
            frmMaster.ChartLogForce.Annotations(0).Visible = False
            frmMaster.ChartLogForce.Annotations(1).Visible = False

            lngPointIndexPage5Del = lngPointIndex1

            If lngPointIndex1 > 0 And lngPointIndex1 < frmMaster.ChartLogForce.Series(1).Points.Count Then
                Dim myPoint As New PointF(frmMaster.ChartLogForce.Series(1).Points(lngPointIndex1).XValue, frmMaster.ChartLogForce.Series(1).Points(lngPointIndex1).YValues(0))

                SecondsTemp = CLng(myPoint.X * 60)

                frmMaster.TxtMesDuring.Text = "T: " & returnTimeString(SecondsTemp)

                frmMaster.ChartLogForce.Series(1).Points(lngPointIndex1).Label = "R: " & myPoint.Y.ToString("0.000")
                frmMaster.ChartLogForce.Series(1).Points(lngPointIndex1).Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
                frmMaster.ChartLogForce.Series(1).Points(lngPointIndex1).MarkerStyle = DataVisualization.Charting.MarkerStyle.Circle
                frmMaster.ChartLogForce.Series(1).Points(lngPointIndex1).MarkerSize = 5

            End If

            If lngPointIndex2 > 0 And lngPointIndex2 < frmMaster.ChartLogForce.Series(2).Points.Count Then
                Dim myPoint2 As New PointF(frmMaster.ChartLogForce.Series(2).Points(lngPointIndex2).XValue, frmMaster.ChartLogForce.Series(2).Points(lngPointIndex2).YValues(0))

                frmMaster.ChartLogForce.Series(2).Points(lngPointIndex2).Label = "R-Diff: " & myPoint2.Y.ToString("0.000")
                frmMaster.ChartLogForce.Series(2).Points(lngPointIndex2).Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
                frmMaster.ChartLogForce.Series(2).Points(lngPointIndex2).MarkerStyle = DataVisualization.Charting.MarkerStyle.Circle
                frmMaster.ChartLogForce.Series(2).Points(lngPointIndex2).MarkerSize = 5

            End If

        End If

    End Sub

    ''' <summary>
    ''' Undoes what markPoint drew. It resets only the label and marker style, so a MarkerSize or
    ''' Font set earlier stays on the point.
    ''' </summary>
    Public Sub removePoint(lngPointIndex1 As Long, lngPointIndex2 As Long, bolOverwrite As Boolean)

        If frmMaster.TabControl.SelectedTab.Name = "TabPage3" Then

            ' Unless bolOverwrite is True, a point whose first index equals any stored T index
            ' (Start, T1, T2, T3) is left as it is, so those markers survive. Only lngPointIndex1
            ' is compared, and the series-2 point is cleared only when that test passes.
            If bolOverwrite = True Or (Not lngPointIndex1 = lngPointIndex1Start And Not lngPointIndex1 = lngPointIndex1T1 And Not lngPointIndex1 = lngPointIndex1T2 And Not lngPointIndex1 = lngPointIndex1T3) Then

                frmMaster.ChartCh1.Annotations(0).Visible = False
                frmMaster.ChartCh1.Annotations(1).Visible = False

                If lngPointIndex1 > 0 And lngPointIndex1 < frmMaster.ChartCh1.Series(1).Points.Count Then

                    frmMaster.ChartCh1.Series(1).Points(lngPointIndex1).Label = ""
                    frmMaster.ChartCh1.Series(1).Points(lngPointIndex1).MarkerStyle = DataVisualization.Charting.MarkerStyle.None

                End If

                If lngPointIndex2 > 0 And lngPointIndex2 < frmMaster.ChartCh1.Series(2).Points.Count Then

                    frmMaster.ChartCh1.Series(2).Points(lngPointIndex2).Label = ""
                    frmMaster.ChartCh1.Series(2).Points(lngPointIndex2).MarkerStyle = DataVisualization.Charting.MarkerStyle.None

                End If

            End If

        ElseIf frmMaster.TabControl.SelectedTab.Name = "TabPage5" Then

            ' On TabPage5 there is no protection check, and bolOverwrite has no effect.
            If lngPointIndex1 > 0 And lngPointIndex1 < frmMaster.ChartLogForce.Series(1).Points.Count Then

                frmMaster.ChartLogForce.Series(1).Points(lngPointIndex1).Label = ""
                frmMaster.ChartLogForce.Series(1).Points(lngPointIndex1).MarkerStyle = DataVisualization.Charting.MarkerStyle.None

            End If

            If lngPointIndex2 > 0 And lngPointIndex2 < frmMaster.ChartLogForce.Series(2).Points.Count Then

                frmMaster.ChartLogForce.Series(2).Points(lngPointIndex2).Label = ""
                frmMaster.ChartLogForce.Series(2).Points(lngPointIndex2).MarkerStyle = DataVisualization.Charting.MarkerStyle.None

            End If

        End If

    End Sub

    ''' <summary>
    ''' Takes a base path and appends "_T0toT3.csv". Each T point goes in its own writeTextToFile
    ''' call as "name;index1;index2", for example "T1;120;118".
    ''' </summary>
    Public Sub writeT0toT3Log(strLogPathT0toT3 As String)

        writeTextToFile(strLogPathT0toT3 & "_T0toT3.csv", "T0" & ";" & lngPointIndex1Start & ";" & lngPointIndex2Start)
        writeTextToFile(strLogPathT0toT3 & "_T0toT3.csv", "T1" & ";" & lngPointIndex1T1 & ";" & lngPointIndex2T1)
        writeTextToFile(strLogPathT0toT3 & "_T0toT3.csv", "T2" & ";" & lngPointIndex1T2 & ";" & lngPointIndex2T2)
        writeTextToFile(strLogPathT0toT3 & "_T0toT3.csv", "T3" & ";" & lngPointIndex1T3 & ";" & lngPointIndex2T3)

    End Sub

    Public Sub readT0toT3Log(strLogPathT0toT3 As String)

        ' The four-slot array is replaced by the Split result on each line, so its declared size
        ' does not limit the field count.
        Dim strT0toT3(3) As String
        frmMaster.TxtMesDuring.Text = ""
        frmMaster.TxtMouseMoveR.Text = ""
        frmMaster.TxtMouseMoveRDiff.Text = ""

        Try
            ' Unlike the write and delete routines, this opens strLogPathT0toT3 as given, so the
            ' caller passes the full file name, suffix included.
            Using srLogFile As System.IO.StreamReader = System.IO.File.OpenText(strLogPathT0toT3)
                Dim strLine As String
                ' The log box is cleared only once the file has opened, so markPoint's appends on
                ' TabPage7 rebuild it line by line.
                frmMaster.TxtT0toT5Log.Text = ""
                Do While srLogFile.Peek() >= 0
                    strLine = srLogFile.ReadLine()
                    ' Each line needs at least three fields with numeric second and third fields.
                    ' Otherwise indexing or Convert.ToInt64 throws, which goes to the Catch below.
                    strT0toT3 = strLine.Split(";"c)
                    markPoint(Convert.ToInt64(strT0toT3(1)), Convert.ToInt64(strT0toT3(2)), strT0toT3(0))
                Loop
            End Using

            frmMaster.TxtT0toT5Log.Visible = True
        Catch ex As Exception
            frmMaster.TxtT0toT5Log.Visible = False
            frmMaster.TxtT0toT5Log.Text = ""
        End Try

    End Sub

    Public Sub deleteT0toT3Log(strLogPathT0toT3 As String)

        ' Uses the same base path plus suffix as writeT0toT3Log. The existence check means a
        ' missing file is simply skipped.
        If System.IO.File.Exists(strLogPathT0toT3 & "_T0toT3.csv") Then
            System.IO.File.Delete(strLogPathT0toT3 & "_T0toT3.csv")
        End If

    End Sub


End Module
