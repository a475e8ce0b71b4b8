Module MRPieces
    Public Function Xax() As String
        Dim d As String
        Dim y As Integer

        d = ""
        y = 0
        ' Runs five times (y = 0, 10, 20, 30, 40) and adds three characters per pass, so the
        ' result is always 15 characters. The step must land exactly on 50, or the loop never
        ' ends.
        Do Until y = 50
            d += Chr(49 + y) + Chr(52 + y) + Chr(70 + y)

            y += 10


        Loop
        Xax = d


    End Function

    ''' <summary>
    ''' Always returns the same fixed text.
    ''' </summary>
    Public Function info_soft() As String
        Dim a As String
        a = "a$sh^djd@a@"

        Return "Software activated!!"

    End Function

    ''' <summary>
    ''' The trial file in the program's folder: the date of the first run on its first line, and
    ''' the activation code on the second once MRCC_Frm has accepted one.
    ''' </summary>
    Public Function Trial_File() As String
        Return System.IO.Path.Combine(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location), "MRRealPuzzle.txt")
    End Function

    ''' <summary>
    ''' Returns -1 once the program is activated, 0 once the 30 days from the first run are over,
    ''' and otherwise the days left. The first call writes the date of the first run.
    ''' </summary>
    Public Function CheckSize() As Integer
        Dim lines() As String
        Dim days As Integer

        If System.IO.File.Exists(Trial_File) = False Then System.IO.File.WriteAllText(Trial_File, Date.Today.ToString("yyyy-MM-dd") & vbCrLf)
        lines = System.IO.File.ReadAllLines(Trial_File)
        If lines.Length > 1 AndAlso lines(1) = Xax() Then Return -1

        days = 30 - DateDiff(DateInterval.Day, Date.ParseExact(lines(0), "yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture), Date.Today)
        Return Math.Max(0, Math.Min(30, days))
    End Function

    Class PZ_Part
        ' hien thi vung chon hinh vuong chu nhat
        Public xds As Integer = 0 ' xdest
        Public yds As Integer = 0 'ydest
        Public Wid As Integer = 0 ' width
        Public Hei As Integer = 0 ' Height
        Public xsr As Integer = 0 ' xsource
        Public ysr As Integer = 0 'ysource
        Public top As Integer = 0
        Public bottom As Integer = 0
        Public left As Integer = 0
        Public right As Integer = 0
        ''' <summary>
        ''' Sets only source, destination and size; top, bottom, left and right keep their
        ''' values.
        ''' </summary>
        Public Sub Set_Puzzle(ByVal xsource As Integer, ByVal ysource As Integer, ByVal w1 As Integer, ByVal h1 As Integer, ByVal xdest As Integer, ByVal ydest As Integer)
            xsr = xsource : ysr = ysource
            xds = xdest : yds = ydest
            Wid = w1 : Hei = h1
        End Sub
    End Class
    Class OrdX
        Public x1 As Integer
        Public y1 As Integer
        Public Sub New(ByVal x As Integer, ByVal y As Integer)
            x1 = x : y1 = y
        End Sub

    End Class
End Module
