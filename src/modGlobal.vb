Module modGlobal

    ' Indexes of the marked and stored points, shared by the form and modTestGraph.
    Public lngPointIndexPage3Del As Long
    Public lngPointIndexPage5Del As Long
    Public lngPointIndex1Temp As Long
    Public lngPointIndex2Temp As Long
    Public SecondsTemp As Long
    Public lngPointIndex1Start As Long
    Public lngPointIndex1T1 As Long
    Public lngPointIndex1T2 As Long
    Public lngPointIndex1T3 As Long
    Public lngPointIndex2Start As Long
    Public lngPointIndex2T1 As Long
    Public lngPointIndex2T2 As Long
    Public lngPointIndex2T3 As Long
    Public strResistTemp As String

    Public Sub Main()
        Application.Run(frmMaster)
    End Sub

    ''' <summary>
    ''' Gives the seconds as "hh:mm:ss".
    ''' </summary>
    Public Function returnTimeString(lngSeconds As Long) As String
        Return TimeSpan.FromSeconds(lngSeconds).ToString("hh\:mm\:ss")
    End Function

    ''' <summary>
    ''' Appends the text and a line break, creating the file when missing.
    ''' </summary>
    Public Sub writeTextToFile(strPath As String, strText As String)
        System.IO.File.AppendAllText(strPath, strText & vbNewLine)
    End Sub

End Module
