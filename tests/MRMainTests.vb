''' <summary>
''' The jobs of the main window, each through its own handlers, then the rules that moving rests
''' on. The default pictures are 320x240, so 4 pieces are 160x120 and snap within 30 px.
''' </summary>
Public Class MRMainTests

    <Fact>
    Sub Start_lists_the_default_pictures_and_tells_the_days_left()
        ' Start_Main with no first-run date deletes the trial file, so this counts as day one;
        ' Seen is cleared first, which makes the 30-day notice the only box shown while the window
        ' loads.
        Dim m As MRMain = Start_Main()
        ' The list's order is not assumed, so the names are sorted before they are compared.
        Assert.Equal({"blue.jpg", "green.jpg"}, m.List_files.Items.Cast(Of String)().OrderBy(Function(s) s))
        Assert.True(m.Panel_New.Visible)
        Assert.Equal({"Shareware version, you have 30 days left!!!!"}, Seen)
    End Sub

    <Fact>
    Sub Choosing_a_default_picture_shows_it_framed()
        Dim m As MRMain = Start_Main()
        m.List_files.SelectedItem = "green.jpg"
        Dim b As Bitmap = m.P_Solution.Image
        ' Pixel 1,1 must be black, which shows a frame along the edge; 160,120 is the centre of a
        ' 320x240 picture, well inside that frame, so its green channel shows the picture itself.
        Assert.Equal(New Size(320, 240), b.Size)
        Assert.Equal(Color.Black.ToArgb(), b.GetPixel(1, 1).ToArgb())
        Assert.True(b.GetPixel(160, 120).G > 150)
        Assert.EndsWith("green.jpg", Field(m, "Path_image"))
    End Sub

    <Fact>
    Sub Load_Image_shows_the_chosen_picture_and_warns_when_it_is_wide()
        Dim m As MRMain = Start_Main()
        File_Answer = IO.Path.Combine(IO.Path.GetTempPath(), "wide.jpg")
        ' A 900x50 JPEG is the file the timer types into the open dialog; its 900 px width is what
        ' the warning is expected for.
        Call New Bitmap(900, 50).Save(File_Answer, Imaging.ImageFormat.Jpeg)
        m.b_load_Image.PerformClick()
        Assert.Equal(900, m.P_Solution.Image.Width)
        Assert.Equal(File_Answer, Field(m, "Path_image"))
        ' Contains is used because Seen also holds the start notice.
        Assert.Contains(" The image is too much big, the software will be very slow!!!", Seen)
    End Sub

    <Fact>
    Sub New_puzzle_cuts_pieces_whose_edges_fit_their_neighbours()
        Dim m As MRMain = Start_Main()
        ' No picture is chosen yet, so the button is expected only to show a box and leave the
        ' panel up.
        m.b_new_9.PerformClick()
        Assert.Contains("Select a image!!!", Seen)
        Assert.True(m.Panel_New.Visible)

        m.List_files.SelectedIndex = 0
        ' Every size from 4 to 100 pieces is cut on the same window, and the panel is reopened
        ' through the New menu each time.
        For Each n As Integer In {4, 9, 16, 25, 36, 49, 64, 81, 100}
            m.MMGame_New.PerformClick()
            Assert.True(m.Panel_New.Visible)
            CType(m.Panel_New.Controls("b_new_" & n), Button).PerformClick()
            Assert.False(m.Panel_New.Visible)
            ' OrderGMax is the last index of the draw order, so n pieces give n - 1.
            Assert.Equal(n - 1, Field(m, "OrderGMax"))
            ' d is the last column and row index: 4 pieces give 1, 100 give 9. The first grid
            ' index is the column, the second the row.
            Dim d As Integer = Math.Sqrt(n) - 1
            Dim g As PZ_Part(,) = Grid(m)
            For i As Integer = 0 To d
                ' The outer edges of the first and last column and row must add up to 0.
                Assert.Equal(0, g(0, i).left + g(d, i).right + g(i, 0).top + g(i, d).bottom)
                For j As Integer = 0 To d - 1
                    ' Each pair of facing edges, across and down, must add up to 3 to count as
                    ' fitting.
                    Assert.Equal(3, g(j, i).right + g(j + 1, i).left)
                    Assert.Equal(3, g(i, j).bottom + g(i, j + 1).top)
                Next
            Next
        Next
        ' The piece drawn last shows the picture in its body.
        Dim top As PZ_Part = Grid(m)(9, 9)
        Dim board As Bitmap = m.P_Game.Image
        ' With 100 pieces each is 32x24, so 16,12 from its top left corner is the middle of the
        ' body of piece 9,9.
        Assert.Equal(DirectCast(m.P_Solution.Image, Bitmap).GetPixel(160, 120), board.GetPixel(top.xds + 16, top.yds + 12))
    End Sub

    <Fact>
    Sub A_first_click_selects_the_top_piece_and_a_second_drops_its_centre_there()
        ' Before any puzzle there is nothing to select.
        Dim m As MRMain = Start_Main()
        Click(m, 20, 20)
        ' With no puzzle cut, the click leaves CellSelected False.
        Assert.False(Field(m, "CellSelected"))
        m = New_Puzzle(4)
        Place_All(m, 0, 0)
        Click(m, 20, 20)
        ' All four pieces lie at 0,0, and the one found is 1,1, last in the new draw order.
        Assert.Equal({1, 1}, {Field(m, "xs"), Field(m, "ys")})
        Assert.Equal(Color.Red.ToArgb(), DirectCast(m.P_Game.Image, Bitmap).GetPixel(20, 1).ToArgb())
        Click(m, 200, 150)
        Assert.False(Field(m, "CellSelected"))
        ' The drop centres the piece on 200,150, giving 200 - 80 = 120 and 150 - 60 = 90. Its snap
        ' spots, 160,0 right of 0,1 and 0,120 below 1,0, are 40 and 120 px off, so it does not
        ' snap.
        Assert.Equal({120, 90}, {Grid(m)(1, 1).xds, Grid(m)(1, 1).yds})
    End Sub

    <Fact>
    Sub A_moved_piece_is_drawn_on_top_from_then_on()
        Dim m As MRMain = New_Puzzle(4)
        ' The new order is (0,0), (0,1), (1,0), (1,1): move the one before last.
        Place(m, 0, 0, 0, 120) : Place(m, 0, 1, 0, 120) : Place(m, 1, 1, 0, 120) : Place(m, 1, 0, 160, 0)
        ' Only 1,0 covers 240,60, and dropping it there keeps it at 160,0, so only the draw order
        ' changes.
        Move(m, 240, 60, 240, 60)
        Assert.Equal({1, 0}, {Order(m)(3).x1, Order(m)(3).y1})
        Assert.Equal({1, 1}, {Order(m)(2).x1, Order(m)(2).y1})
    End Sub

    <Fact>
    Sub A_dropped_piece_snaps_to_a_true_neighbour_alone()
        Dim m As MRMain = New_Puzzle(4)
        Place(m, 0, 0, 0, 120) : Place(m, 1, 1, 0, 120) : Place(m, 0, 1, 0, 10) : Place(m, 1, 0, 160, 0)
        ' (0,1) lies close to the left but is no neighbour of (1,0).
        Move(m, 240, 60, 235, 74)
        ' The centre at 235,74 gives 155,14. The right side of 0,1 would be 160,10, only 5 and 4
        ' px off, but the piece stays put.
        Assert.Equal({155, 14}, {Grid(m)(1, 0).xds, Grid(m)(1, 0).yds})
        Place(m, 0, 1, 0, 120) : Place(m, 0, 0, 0, 10)
        Move(m, 235, 74, 235, 74)
        ' Now the true left neighbour 0,0 lies at 0,10, and the drop snaps to its right side,
        ' 160,10.
        Assert.Equal({160, 10}, {Grid(m)(1, 0).xds, Grid(m)(1, 0).yds})
    End Sub

    <Fact>
    Sub Dropped_and_snapped_pieces_are_kept_on_the_board()
        Dim m As MRMain = New_Puzzle(4)
        Place(m, 0, 1, 0, 0) : Place(m, 1, 1, 160, 120) : Place(m, 1, 0, 300, 300) : Place(m, 0, 0, 0, 120)
        ' Only 0,0 covers 40,200. Centring it on 319,239 would give 239,179, and it is expected at
        ' 160,120, the farthest spot where a 160x120 piece still lies within 320x240.
        Move(m, 40, 200, 319, 239)
        Assert.Equal({160, 120}, {Grid(m)(0, 0).xds, Grid(m)(0, 0).yds})
        ' Snapping left of (1,0) would put (0,0) at x -10.
        Place(m, 1, 0, 150, 0)
        ' Centring on 1,1 would give -79,-59.
        Move(m, 200, 140, 1, 1)
        Assert.Equal({0, 0}, {Grid(m)(0, 0).xds, Grid(m)(0, 0).yds})
    End Sub

    <Fact>
    Sub The_last_piece_home_shows_the_whole_picture()
        Dim m As MRMain = New_Puzzle(4)
        For Each p As OrdX In Order(m).Take(3)
            ' The first three pieces in draw order go to their true spots, column x 160 and row x
            ' 120, and the last, 1,1, goes on top at 0,0.
            Place(m, p.x1, p.y1, p.x1 * 160, p.y1 * 120)
        Next
        Place(m, 1, 1, 0, 0)
        Move(m, 20, 20, 100, 100)
        ' Centring on 100,100 puts 1,1 at 20,40, not home, so the board keeps its own image.
        Assert.NotSame(m.P_Solution.Image, m.P_Game.Image)
        Move(m, 100, 100, 240, 180)
        ' Now 1,1 lands at 160,120, and the board shows the very same image object as the
        ' solution.
        Assert.Same(m.P_Solution.Image, m.P_Game.Image)
        Assert.Contains("You win!!!!", Seen)
    End Sub

    <Fact>
    Sub Zoom_resizes_the_board_and_clicks_still_find_their_piece()
        Dim m As MRMain = New_Puzzle(4)
        Place_All(m, 0, 0)
        Place(m, 0, 0, 160, 120)
        m.MMGame_Zoom150.PerformClick()
        ' At 150%, 320x240 becomes 480x360.
        Assert.Equal(New Size(480, 360), m.P_Game.Size)
        Assert.Equal({False, True, False, False}, {m.MMGame_Zoom100.Checked, m.MMGame_Zoom150.Checked, m.MMGame_Zoom200.Checked, m.MMGame_FitScreen.Checked})
        ' 360,270 on screen is 240,180 on the picture, inside 0,0 at 160,120 and outside the three
        ' pieces at 0,0.
        Click(m, 360, 270)
        Assert.Equal({0, 0}, {Field(m, "xs"), Field(m, "ys")})
        ' The second click drops the piece where it was, which clears the selection.
        Click(m, 360, 270)

        m.MMGame_FitScreen.PerformClick()
        Assert.True(m.MMGame_FitScreen.Checked)
        Assert.Equal(m.Panel_Game.Width - 10, m.P_Game.Width)
        ' Three quarters of the width and height lands on 240,180 of the picture at any scale.
        Click(m, m.P_Game.Width * 3 \ 4, m.P_Game.Height * 3 \ 4)
        Assert.Equal({0, 0}, {Field(m, "xs"), Field(m, "ys")})
    End Sub

    <Fact>
    Sub A_saved_puzzle_loads_back_with_its_pieces_order_and_zoom()
        Dim m As MRMain = New_Puzzle(9)
        Move(m, Grid(m)(2, 2).xds + 5, Grid(m)(2, 2).yds + 5, 60, 60)
        m.MMGame_Zoom200.PerformClick()
        ' The timer gives this same path to both the save and the open dialog, so the file opened
        ' is the one just saved.
        File_Answer = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".MRPZ")
        m.MMGame_SavePuzzle.PerformClick()
        ' board records each piece's place and edges plus the first nine draw-order entries, so
        ' the position, order and edges are all compared.
        Dim board = Function() String.Join(" ", Grid(m).Cast(Of PZ_Part).Select(Function(p) p.xds & "," & p.yds & "," & p.top & p.bottom & p.left & p.right)) &
                               " / " & String.Join(" ", Order(m).Take(9).Select(Function(o) o.x1 & o.y1))
        Dim saved As String = board()

        m.MMGame_Zoom100.PerformClick()
        m.MMGame_New.PerformClick()
        m.b_new_4.PerformClick()
        m.MMGame_OpenPuzzle.PerformClick()
        Assert.Equal(saved, board())
        ' 9 pieces give OrderGMax 8.
        Assert.Equal({200, 8}, {Field(m, "Zooms"), Field(m, "OrderGMax")})
        Assert.Equal(m.P_Game.Image.Width * 2, m.P_Game.Width)
    End Sub

    <Fact>
    Sub Load_Puzzle_refuses_a_file_that_is_not_one()
        Dim m As MRMain = New_Puzzle(4)
        File_Answer = IO.Path.Combine(IO.Path.GetTempPath(), "other.MRPZ")
        IO.File.WriteAllText(File_Answer, "Some other file" & vbCrLf & "Dimen X:9")
        m.MMGame_OpenPuzzle.PerformClick()
        Assert.Contains("This is not a compatible file!!!", Seen)
        ' dimenx keeps the 1 left by the 2x2 puzzle, so the file's Dimen X line is not applied.
        Assert.Equal(1, Field(m, "dimenx"))
    End Sub

    <Fact>
    Sub Exit_ends_the_program()
        Dim m As MRMain = New_Puzzle(4)
        m.MMGame_Exit.PerformClick()
        Assert.True(m.IsDisposed)
        ' Take_Quit takes the quit that Exit leaves behind, before the next test opens a modal
        ' box.
        Take_Quit()
    End Sub
End Class
