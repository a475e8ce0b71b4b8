Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program's main window as the program does and answers its modal boxes from a timer
''' that ticks inside their modal loops: a message box is closed and its text kept in Seen, a file
''' dialog is given File_Answer, and MRCC_Frm is given each of Codes in turn, then closed.
''' </summary>
Module Helpers
    Public Seen As New List(Of String)
    Public File_Answer As String
    Public Codes As New Queue(Of String)
    Const NP As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Public
    Private WithEvents Ticker As Timer

    Private Sub Ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Ticker.Tick
        ' Only the newest window is answered: it is the one whose modal loop runs.
        Dim f As Form = Application.OpenForms(Application.OpenForms.Count - 1)
        Select Case f.GetType().Name
            Case "MessageBoxForm"
                Seen.Add(Field(f, "msgbox_text")) : f.Close()
            Case "DialogForm"
                Dim fd As FileDialog = Field(f, "owner")
                CType(Field(fd, "fileNameComboBox", GetType(FileDialog)), ComboBox).Text = File_Answer
                CType(Field(fd, "openSaveButton", GetType(FileDialog)), Button).PerformClick()
            Case "MRCC_Frm"
                Dim cc As MRCC_Frm = f
                If Not Seen.Contains("MRCC_Frm") Then Seen.Add("MRCC_Frm")
                If Codes.Count = 0 Then cc.Close() : Exit Sub
                cc.T_Code.Text = Codes.Dequeue()
                cc.BeginInvoke(New Action(AddressOf cc.b_OK.PerformClick))
        End Select
    End Sub

    ''' <summary>Opens a new main window; with no first-run date this is the first run.</summary>
    Function Start_Main(Optional ByVal first_run As String = Nothing) As MRMain
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
        If first_run Is Nothing Then IO.File.Delete(Trial_File) Else IO.File.WriteAllText(Trial_File, first_run & vbCrLf)
        Seen.Clear()
        Ticker = New Timer With {.Interval = 100}
        Ticker.Start()
        Start_Main = New MRMain
        Try
            Start_Main.Show()
        Catch ex As NullReferenceException When Start_Main.IsDisposed
            ' Under Mono, Show fails on a window that its own Load has closed.
        End Try
    End Function

    ''' <summary>Starts the program, picks the first default picture and cuts it into that many pieces.</summary>
    Function New_Puzzle(ByVal pieces As Integer) As MRMain
        Dim m As MRMain = Start_Main()
        m.List_files.SelectedIndex = 0
        CType(m.Panel_New.Controls("b_new_" & pieces), Button).PerformClick()
        Return m
    End Function

    ''' <summary>Puts piece i, j with its top left corner at x, y.</summary>
    Sub Place(ByVal m As MRMain, ByVal i As Integer, ByVal j As Integer, ByVal x As Integer, ByVal y As Integer)
        Grid(m)(i, j).xds = x : Grid(m)(i, j).yds = y
    End Sub

    ''' <summary>Puts every piece with its top left corner at x, y.</summary>
    Sub Place_All(ByVal m As MRMain, ByVal x As Integer, ByVal y As Integer)
        For Each p As PZ_Part In Grid(m)
            p.xds = x : p.yds = y
        Next
    End Sub

    ''' <summary>A left click on the board at x, y.</summary>
    Sub Click(ByVal m As MRMain, ByVal x As Integer, ByVal y As Integer)
        GetType(Control).GetMethod("OnMouseDown", NP).Invoke(m.P_Game, {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
    End Sub

    ''' <summary>Two clicks: the first selects the piece at x1, y1, the second drops it at x2, y2.</summary>
    Sub Move(ByVal m As MRMain, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer)
        Click(m, x1, y1) : Click(m, x2, y2)
    End Sub

    ''' <summary>Application.Exit leaves a quit behind for the next modal loop: a blank box takes it.</summary>
    Sub Take_Quit()
        MsgBox("")
    End Sub

    Function Field(ByVal o As Object, ByVal name As String, Optional ByVal t As Type = Nothing) As Object
        Return If(t, o.GetType()).GetField(name, NP).GetValue(o)
    End Function

    Function Grid(ByVal m As MRMain) As PZ_Part(,)
        Return Field(m, "Grid")
    End Function

    Function Order(ByVal m As MRMain) As OrdX()
        Return Field(m, "OrderG")
    End Function
End Module
