''' <summary>
''' Runs a jigsaw game on a form: a picture from the images folder or a chosen file is cut into a
''' square grid of pieces with random knobs and sockets, scattered at random, and drawn onto the
''' P_Game bitmap. Grid holds each piece's geometry and edge codes, while OrderG lists cells in
''' paint order, so later entries are drawn on top and win hit tests. A first left click selects the
''' topmost piece under the cursor; the next click moves it, snaps it to fitting neighbours, brings
''' it to the front, repaints the board and checks for a solved board. Paint_piece builds each piece
''' through the two shared per-piece bitmaps, so Create_Puzzle must size them before any painting.
''' Games are saved to and loaded from a line-based text file that rebuilds Grid and OrderG and then
''' calls Create_Puzzle without reshuffling.
''' </summary>
Public Class MRMain

    ''' <summary>
    ''' Largest grid side; the arrays run 0 To MAXX, so they hold 11 cells per side. Resize_Picture
    ''' also uses it as a 10-pixel margin.
    ''' </summary>
    Const MAXX As Integer = 10

    ''' <summary>
    ''' Indexed (column, row). Cells past dimenx or dimeny stay as the empty PZ_Part objects from
    ''' grid_Reset, and the game loops stop at dimenx and dimeny.
    ''' </summary>
    Dim Grid(MAXX, MAXX) As PZ_Part
    ''' <summary>
    ''' Paint order of cells: Puzzle_Paint draws from index 0 up, so the last entry sits on top;
    ''' only 0 To OrderGMax is in use.
    ''' </summary>
    Dim OrderG((MAXX + 1) * (MAXX + 1)) As OrdX
    ''' <summary>
    ''' Last used index of OrderG, that is the piece count minus one (3 for a 2x2 puzzle).
    ''' </summary>
    Dim OrderGMax As Integer
    ''' <summary>
    ''' Last column index, not a count; -1 until a puzzle exists, so loops up to it do nothing.
    ''' </summary>
    Dim dimenx As Integer
    Dim dimeny As Integer
    ''' <summary>
    ''' Selected cell column and row; -1 while nothing is selected.
    ''' </summary>
    Dim xs As Integer ' Cell x selected 
    Dim ys As Integer
    ''' <summary>
    ''' Graphics on P_Game.Image, recreated by Create_Puzzle for each new board bitmap.
    ''' </summary>
    Dim gr1 As Graphics
    ''' <summary>
    ''' True between the click that picks a piece and the click that drops it.
    ''' </summary>
    Dim CellSelected As Boolean
    ''' <summary>
    ''' Bmp_buf and Bmp_mask are sized from Grid(0,0) for one piece plus a knob margin on every
    ''' side, and every Paint_piece call reuses them.
    ''' </summary>
    Dim Bmp_buf As Bitmap
    Dim Bmp_mask As Bitmap
    ''' <summary>
    ''' Full path of the picture, written into saved games so a load can reopen it.
    ''' </summary>
    Dim Path_image As String
    ''' <summary>
    ''' Zoom percent for P_Game; 0 means fit to Panel_Game.
    ''' </summary>
    Dim Zooms As Integer

    ''' <summary>
    ''' dimenx -1 marks that there is no puzzle yet; Randomize seeds Rnd from the clock, so each run
    ''' scatters pieces differently.
    ''' </summary>
    Private Sub MRMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dimenx = -1
        Zooms = 100
        Randomize()

        ' The image list and the size panel come first so the player can choose a picture and a
        ' grid size.
        Call Get_files()
        Panel_New.Visible = True
        Call Check_xz()


    End Sub
    ''' <summary>
    ''' Calls CheckSize more than once: a result of 0 shows an expiry message and the MRCC_Frm
    ''' dialog, then exits unless CheckSize now returns -1; any other result but -1 is shown as the
    ''' days left. Any exception closes the application.
    ''' </summary>
    Sub Check_xz()
        Try
            If CheckSize() = 0 Then
                MsgBox("Shareware period expired!!!!", MsgBoxStyle.Critical, "CALVINEX RealPuzzle!!!")
                Dim CC As New MRCC_Frm
                CC.ShowDialog()
                If CheckSize() <> -1 Then Application.Exit() : Exit Sub
            ElseIf CheckSize() <> -1 Then
                MsgBox("Shareware version, you have " & CheckSize() & " days left!!!!", MsgBoxStyle.Information, "CALVINEX Square")

            End If
        Catch ex As Exception
            MsgBox("Error Application!!!")
            Application.Exit()

        End Try
    End Sub
    ''' <summary>
    ''' Each b_new_ button starts a fresh square puzzle of that side; False asks Create_Puzzle for
    ''' new random pieces.
    ''' </summary>
    Private Sub b_new_4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_new_4.Click
        Call Create_Puzzle(2, 2, False)


    End Sub
    ''' <summary>
    ''' Gives every cell of the whole 11x11 array a new PZ_Part and refills OrderG column by column;
    ''' Create_Puzzle and Load_Game then overwrite the entries they use.
    ''' </summary>
    Sub grid_Reset()
        Dim i, j As Integer
        Dim cnt As Integer = 0
        For i = 0 To MAXX
            For j = 0 To MAXX
                Grid(i, j) = New PZ_Part
                OrderG(cnt) = New OrdX(i, j) : cnt += 1
            Next
        Next
    End Sub

    ''' <summary>
    ''' dimx and dimy are counts of columns and rows; loadx True keeps Grid and OrderG as loaded and
    ''' only rebuilds the board bitmap, the buffers and the zoom.
    ''' </summary>
    Sub Create_Puzzle(ByVal dimx As Integer, ByVal dimy As Integer, ByVal loadx As Boolean)

        ' Create, fill grid

        Dim cnt As Integer
        Dim i, j, pw, ph As Integer
        Dim xp, yp As Integer
        Dim knob_w As Integer
        Dim knob_h As Integer

        Try

            cnt = 0

            ' Nothing can be cut until a picture is in P_Solution.
            If P_Solution.Image Is Nothing Then
                MsgBox("Select a image!!!", MsgBoxStyle.Critical) : Exit Sub

            End If
            Panel_New.Visible = False
            ' Any selection from a previous board is dropped.
            xs = -1 : ys = -1
            CellSelected = False

            ' The / operator gives a Double that is rounded into the Integer, so the board can be
            ' a few pixels smaller than the picture: 640 split into 3 gives pw 213 and a 639-wide
            ' board.
            pw = P_Solution.Image.Width / dimx
            ph = P_Solution.Image.Height / dimy

            P_Game.Image = New Bitmap(pw * dimx, ph * dimy)
            P_Game.Width = P_Game.Image.Width
            P_Game.Height = P_Game.Image.Height

            ' Every Paint_piece call draws through gr1, so it must point at the new bitmap before
            ' painting.
            gr1 = Graphics.FromImage(P_Game.Image)

            ' Stored as last indices; Load_Game passes dimenx + 1 back in to recover the counts.
            dimenx = dimx - 1
            dimeny = dimy - 1

            If loadx = False Then
                Call grid_Reset()
                For i = 0 To dimenx

                    For j = 0 To dimeny

                        ' Paint order follows creation order: column by column, with the rows
                        ' inside each column.
                        OrderG(cnt) = New OrdX(i, j) : cnt += 1

                        ' Random top-left corner inside a 25-pixel border. For a 640x480 picture
                        ' cut 2x2, pw is 320, so xp falls between 25 and 295.
                        xp = 25 + Rnd() * (P_Game.Image.Width - 50 - pw)
                        yp = 25 + Rnd() * (P_Game.Image.Height - 50 - ph)
                        Grid(i, j).Set_Puzzle(i * pw, j * ph, pw, ph, xp, yp)

                        ' Edge codes: 0 is flat, 1 draws a knob out of the body and 2 a socket
                        ' into it, as Paint_piece shows. A top edge mirrors the bottom of the
                        ' piece above: a knob there becomes a socket here, and a socket there
                        ' becomes a knob here.
                        If j = 0 Then
                            Grid(i, j).top = 0
                        ElseIf Grid(i, j - 1).bottom = 1 Then
                            Grid(i, j).top = 2
                        Else
                            Grid(i, j).top = 1
                        End If
                        ' Left edges mirror the right edge of the left neighbour the same way;
                        ' both neighbours read here are already filled, because i runs in the
                        ' outer loop and j in the inner one.
                        If i = 0 Then
                            Grid(i, j).left = 0
                        ElseIf Grid(i - 1, j).right = 1 Then
                            Grid(i, j).left = 2
                        Else
                            Grid(i, j).left = 1
                        End If

                        ' Outer edges stay flat; inner right and bottom edges pick 1 or 2 at
                        ' random, since Int(Rnd() * 2) is 0 or 1.
                        If i = dimenx Then
                            Grid(i, j).right = 0
                        Else
                            Grid(i, j).right = 1 + Int(Rnd() * 2)
                        End If

                        If j = dimeny Then
                            Grid(i, j).bottom = 0
                        Else
                            Grid(i, j).bottom = 1 + Int(Rnd() * 2)
                        End If
                    Next j
                Next i
                ' A 2x2 board ends with cnt 4 and OrderGMax 3.
                OrderGMax = cnt - 1
            End If


            ' The buffers leave a margin of a third of a piece on each side for the knobs.
            knob_w = Grid(0, 0).Wid / 3
            ' Every piece is drawn through buffers sized from Grid(0,0), so all pieces share one
            ' buffer size.
            knob_h = Grid(0, 0).Hei / 3

            Bmp_buf = New Bitmap(Grid(0, 0).Wid + (knob_w * 2), Grid(0, 0).Hei + (knob_h * 2))
            Bmp_mask = New Bitmap(Grid(0, 0).Wid + (knob_w * 2), Grid(0, 0).Hei + (knob_h * 2))


            ' Applies the current zoom to the new board control before the first paint.
            Call Resize_Picture(Zooms)

            Call Puzzle_Paint(-1, -1)

        Catch ex As Exception
            MsgBox(" Error Create Puzzle")
        End Try
    End Sub

    Private Sub b_new_9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_new_9.Click
        Call Create_Puzzle(3, 3, False)

    End Sub

    Private Sub b_new_16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_new_16.Click
        Call Create_Puzzle(4, 4, False)

    End Sub

    Private Sub b_new_25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_new_25.Click
        Call Create_Puzzle(5, 5, False)

    End Sub

    Private Sub b_new_36_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_new_36.Click
        Call Create_Puzzle(6, 6, False)

    End Sub

    Private Sub b_new_49_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_new_49.Click
        Call Create_Puzzle(7, 7, False)

    End Sub

    Private Sub b_new_64_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_new_64.Click
        Call Create_Puzzle(8, 8, False)

    End Sub

    Private Sub b_new_81_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_new_81.Click
        Call Create_Puzzle(9, 9, False)

    End Sub

    Private Sub b_new_100_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_new_100.Click
        Call Create_Puzzle(MAXX, MAXX, False)

    End Sub

    Private Sub MMGame_New_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MMGame_New.Click
        Panel_New.Visible = True

    End Sub

    ''' <summary>
    ''' The parameters hide the selection fields of the same name. The cell they name is left out of
    ''' the painting, and every caller here passes -1, so all pieces are drawn. The frame uses
    ''' P_Solution's size, which can be a little larger than the board because of the rounding in
    ''' Create_Puzzle.
    ''' </summary>
    Sub Puzzle_Paint(ByVal xs As Integer, ByVal ys As Integer)
        Dim cnt, xp, yp As Integer
        gr1.Clear(Color.White)
        gr1.DrawRectangle(New Pen(Color.Black, 3), 0, 0, P_Solution.Image.Width - 2, P_Solution.Image.Height - 2)

        For cnt = 0 To OrderGMax
            xp = OrderG(cnt).x1
            yp = OrderG(cnt).y1
            If (xp = xs) And (yp = ys) Then

            Else
                ' Drawing in OrderG order puts later pieces over earlier ones.
                Call Paint_piece(xp, yp, System.Drawing.Color.Black, 2)

            End If
        Next
        P_Game.Invalidate()

    End Sub

    Sub Paint_piece(ByVal x As Integer, ByVal y As Integer, ByVal cr As System.Drawing.Color, ByVal pen_width As Integer)
        '--------------------------------------------------------------------
        '     Draws single piece of jigsaw puzzle onto Picture.Image
        '--------------------------------------------------------------------

        Dim p As PZ_Part
        Dim half_w As Integer
        Dim knob_w As Integer
        Dim half_h As Integer
        Dim knob_h As Integer
        Dim Rct1, Rct2 As Rectangle
        Dim attr, attr1 As System.Drawing.Imaging.ImageAttributes
        Dim grX As Graphics
        Dim grS As Graphics
        Dim xnew As Integer
        Dim ynew As Integer

        ' Grid holds the objects themselves, so changes made through p reach the stored piece.
        p = Grid(x, y)  ' local handle for the piece

        ' Both the buffer margin and the knob size come from these values. For example, a 60x45
        ' piece gives half_w 30, knob_w 20, half_h 22 and knob_h 15. The knob is then 20x15 and
        ' the buffer is 100x75.
        half_w = p.Wid / 2
        knob_w = p.Wid / 3
        half_h = p.Hei / 2
        knob_h = p.Hei / 3


        ' Mask colours: yellow marks what lies outside the piece, white marks the body and knobs,
        ' and cr marks the outline. Both graphics wrap the shared buffers, so each call wipes the
        ' previous piece.
        grS = Graphics.FromImage(Bmp_mask)
        grX = Graphics.FromImage(Bmp_buf)

        grS.Clear(Color.Yellow)

        ' Copies the picture area around the piece, starting one knob width left of and one knob
        ' height above its source point xsr, ysr, so the knobs show the pixels of the neighbouring
        ' area.
        grX.DrawImage(P_Solution.Image, New Rectangle(0, 0, Bmp_buf.Width, Bmp_buf.Height), New Rectangle(p.xsr - knob_w, p.ysr - knob_h, Bmp_buf.Width, Bmp_buf.Height), GraphicsUnit.Pixel)

        ' The body fills the centre of the mask and leaves the knob margin yellow.
        grS.FillRectangle(New SolidBrush(Color.White), knob_w, knob_h, p.Wid, p.Hei)
        grS.DrawRectangle(New Pen(cr, pen_width), knob_w, knob_h, p.Wid, p.Hei)

        If (p.bottom = 1) Then
            ' This centres the knob on the edge. With knob_w 20 and half_w 30, xnew is 40, so the
            ' knob spans 40 to 60 over a body that spans 20 to 80.
            xnew = knob_w + half_w - (knob_w / 2)
            ' Bottom code 1: the knob starts 3 pixels inside the bottom edge and runs out into the
            ' lower margin; the white rectangle above it clears the outline arc that falls on the
            ' body.
            ynew = knob_h + p.Hei - 3
            grS.FillEllipse(New SolidBrush(Color.White), New Rectangle(xnew, ynew, knob_w, knob_h))
            Draw_Piece_Elipse(grS, xnew, ynew, knob_w, knob_h, cr, pen_width)
            grS.FillRectangle(New SolidBrush(Color.White), New Rectangle(xnew, ynew - knob_h + 3, knob_w, knob_h))
        End If
        If (p.bottom = 2) Then
            ' Bottom code 2: the socket ellipse lies inside the body and ends 3 pixels past the
            ' edge; it is painted yellow so it turns into a hole, and the yellow rectangle below
            ' clears the arc in the margin.
            xnew = knob_w + half_w - (knob_w / 2)
            ynew = knob_h + p.Hei - knob_h + 3
            grS.FillEllipse(New SolidBrush(Color.Yellow), New Rectangle(xnew, ynew, knob_w, knob_h))
            Draw_Piece_Elipse(grS, xnew, ynew, knob_w, knob_h, cr, pen_width)
            grS.FillRectangle(New SolidBrush(Color.Yellow), New Rectangle(xnew, ynew + knob_h - 2, knob_w, knob_h))
        End If

        If (p.top = 1) Then
            ' Top, left and right follow the same pattern, mirrored: code 1 puts the knob in the
            ' margin, overlapping the body by 3 pixels, and code 2 puts a yellow socket inside the
            ' body.
            xnew = knob_w + half_w - (knob_w / 2)
            ynew = 3
            grS.FillEllipse(New SolidBrush(Color.White), New Rectangle(xnew, ynew, knob_w, knob_h))
            Draw_Piece_Elipse(grS, xnew, ynew, knob_w, knob_h, cr, pen_width)
            grS.FillRectangle(New SolidBrush(Color.White), New Rectangle(xnew, ynew + knob_h - 2, knob_w, knob_h))
        End If
        If (p.top = 2) Then
            xnew = knob_w + half_w - (knob_w / 2)
            ynew = knob_h - 3
            grS.FillEllipse(New SolidBrush(Color.Yellow), New Rectangle(xnew, ynew, knob_w, knob_h))
            Draw_Piece_Elipse(grS, xnew, ynew, knob_w, knob_h, cr, pen_width)
            grS.FillRectangle(New SolidBrush(Color.Yellow), New Rectangle(xnew, ynew - knob_h + 3, knob_w, knob_h))
        End If

        If (p.left = 1) Then
            xnew = 3
            ynew = knob_h + half_h - (knob_h / 2)
            grS.FillEllipse(New SolidBrush(Color.White), New Rectangle(xnew, ynew, knob_w, knob_h))
            Draw_Piece_Elipse(grS, xnew, ynew, knob_w, knob_h, cr, pen_width)
            grS.FillRectangle(New SolidBrush(Color.White), New Rectangle(xnew + knob_w - 2, ynew, knob_w, knob_h))
        End If
        If (p.left = 2) Then
            xnew = knob_w - 3
            ynew = knob_h + half_h - (knob_h / 2)
            grS.FillEllipse(New SolidBrush(Color.Yellow), New Rectangle(xnew, ynew, knob_w, knob_h))
            Draw_Piece_Elipse(grS, xnew, ynew, knob_w, knob_h, cr, pen_width)
            grS.FillRectangle(New SolidBrush(Color.Yellow), New Rectangle(0, ynew, knob_w, knob_h))
        End If

        If (p.right = 1) Then
            xnew = knob_w + p.Wid - 3
            ynew = knob_h + half_h - (knob_h / 2)
            grS.FillEllipse(New SolidBrush(Color.White), New Rectangle(xnew, ynew, knob_w, knob_h))
            Draw_Piece_Elipse(grS, xnew, ynew, knob_w, knob_h, cr, pen_width)
            grS.FillRectangle(New SolidBrush(Color.White), New Rectangle(xnew - knob_w + 3, ynew, knob_w, knob_h))
        End If
        If (p.right = 2) Then
            xnew = knob_w + p.Wid - knob_w + 3
            ynew = knob_h + half_h - (knob_h / 2)
            grS.FillEllipse(New SolidBrush(Color.Yellow), New Rectangle(xnew, ynew, knob_w, knob_h))
            Draw_Piece_Elipse(grS, xnew, ynew, knob_w, knob_h, cr, pen_width)
            grS.FillRectangle(New SolidBrush(Color.Yellow), New Rectangle(xnew + knob_w - 2, ynew, knob_w, knob_h))
        End If


        attr1 = New System.Drawing.Imaging.ImageAttributes
        attr1.SetColorKey(Color.Yellow, Color.Yellow)
        attr = New System.Drawing.Imaging.ImageAttributes
        attr.SetColorKey(Color.White, Color.White)

        Rct2 = New Rectangle(0, 0, Bmp_buf.Width, Bmp_buf.Height)

        ' With white keyed out, the overlay leaves the picture wherever the mask is white, while
        ' the yellow and outline colours paint over it.
        grX.DrawImage(Bmp_mask, Rct2, 0, 0, Bmp_buf.Width, Bmp_buf.Height, GraphicsUnit.Pixel, attr)

        Rct1 = New Rectangle(p.xds - knob_w, p.yds - knob_h, Bmp_buf.Width, Bmp_buf.Height)

        ' With yellow keyed out, only the body, knobs and outline reach the board. They are placed
        ' so that the body's top-left corner lands on xds, yds.
        gr1.DrawImage(Bmp_buf, Rct1, 0, 0, Bmp_buf.Width, Bmp_buf.Height, GraphicsUnit.Pixel, attr1)
        grS.Dispose() : grX.Dispose() : attr.Dispose() : attr1.Dispose()

    End Sub
    ''' <summary>
    ''' Outlines one knob or socket with the piece's colour and pen width.
    ''' </summary>
    Sub Draw_Piece_Elipse(ByVal grX As Graphics, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer, ByVal cr As System.Drawing.Color, ByVal pen_width As Integer)
        grX.DrawEllipse(New Pen(cr, pen_width), New Rectangle(x, y, w, h))

    End Sub
  
    Private Sub P_Game_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles P_Game.MouseDown
        Dim cnt As Integer
        Dim xp As Integer
        Dim yp As Integer
        Dim xf As Integer
        Dim yf As Integer
        Dim p As PZ_Part

        ' The board has no picture and no pieces until a puzzle is made.
        If P_Game.Image Is Nothing Then Exit Sub
        ' Converts the click to board-bitmap pixels: in fit mode by the ratio of bitmap size to
        ' control size, otherwise by the zoom percent, so at 150 a click at x 300 maps to 200.
        If Zooms = 0 Then
            xf = e.X * (P_Game.Image.Width / P_Game.Width)
            yf = e.Y * (P_Game.Image.Height / P_Game.Height)
        Else
            xf = e.X / (Zooms / 100)
            yf = e.Y / (Zooms / 100)
        End If

        ' First click: the loop checks every piece and keeps the last match, which is the one
        ' drawn on top. Only the body rectangle counts, with strict bounds, so clicks on knobs or
        ' on exact edges miss.
        If CellSelected = False Then

            xs = -1 : ys = -1

            ' Only a left click can select; other buttons leave xs at -1, so nothing happens.
            If e.Button = MouseButtons.Left Then
                For cnt = 0 To OrderGMax
                    xp = OrderG(cnt).x1
                    yp = OrderG(cnt).y1
                    p = Grid(xp, yp)
                    If (xf > p.xds) And (xf < p.xds + p.Wid) And (yf > p.yds) And (yf < p.yds + p.Hei) Then
                        xs = xp : ys = yp : CellSelected = True

                    End If

                Next
            End If
            If xs <> -1 Then

                ' The selected piece is redrawn over the board with a thicker red outline; the
                ' full repaint after the drop removes it.
                Call Paint_piece(xs, ys, Color.Red, 4)
                P_Game.Invalidate()
            End If
        Else
            ' Move the Piece 
            Call Set_Piece_Position(xs, ys, xf, yf)
            ' Second click, with any button. xs and ys must stay set until Attach_To_Others has
            ' run, because it reads them; they are cleared afterwards.
            CellSelected = False
            Call Attach_To_Others()
            Call Puzzle_Paint(-1, -1)
            P_Game.Invalidate()
            xs = -1 : ys = -1
            Call check_win()
        End If

    End Sub

    ''' <summary>
    ''' A piece counts as home when its drawn position, divided by the piece size and rounded,
    ''' equals its cell: with 213-wide pieces, xds 300 gives 1.41, which rounds to 1 and matches
    ''' column 1. On a win the board shows the whole picture.
    ''' </summary>
    Sub check_win()
        Dim i, j As Integer
        Dim win As Boolean = True
        Dim wpz, hpz As Integer
        Dim xpz1, ypz1 As Integer

        wpz = Grid(0, 0).Wid
        hpz = Grid(0, 0).Hei

        For i = 0 To dimenx
            For j = 0 To dimeny
                xpz1 = Grid(i, j).xds / wpz : ypz1 = Grid(i, j).yds / hpz
                If xpz1 <> i Or ypz1 <> j Then win = False
            Next
        Next
        If win = True Then
            P_Game.Image = P_Solution.Image
            P_Game.Invalidate()
            MsgBox("You win!!!!", MsgBoxStyle.Information)
        End If


    End Sub
    ''' <summary>
    ''' Takes the wanted centre in board pixels and clamps it so the body stays inside the bitmap:
    ''' with 320-wide pieces on a 640 board, a click at x 600 is clamped to 480, which gives xds
    ''' 320.
    ''' </summary>
    Sub Set_Piece_Position(ByVal x1 As Integer, ByVal y1 As Integer, ByVal xa As Integer, ByVal ya As Integer)

        Dim p1 As PZ_Part
        Dim Wid1, Hei1 As Integer

        p1 = Grid(x1, y1)

        Wid1 = p1.Wid / 2
        Hei1 = p1.Hei / 2

        If xa < Wid1 Then xa = Wid1
        If ya < Hei1 Then ya = Hei1

        If xa > (P_Game.Image.Width - Wid1) Then xa = (P_Game.Image.Width - Wid1)
        If ya > (P_Game.Image.Height - Hei1) Then ya = (P_Game.Image.Height - Hei1)

        p1.xds = xa - (p1.Wid / 2)
        p1.yds = ya - (p1.Hei / 2)

    End Sub

    ''' <summary>
    ''' Pulls each piece's body back inside the board; it runs after snapping, which can place a
    ''' piece past the edge.
    ''' </summary>
    Public Sub check_pieces()
        Dim ix As Integer
        Dim jx As Integer
        Dim pix As PZ_Part

        For ix = 0 To dimenx
            For jx = 0 To dimeny
                pix = Grid(ix, jx)

                If pix.xds < 0 Then pix.xds = 0
                If pix.yds < 0 Then pix.yds = 0

                If pix.xds > (P_Game.Image.Width - pix.Wid) Then pix.xds = P_Game.Image.Width - pix.Wid
                If pix.yds > (P_Game.Image.Height - pix.Hei) Then pix.yds = P_Game.Image.Height - pix.Hei
            Next
        Next


    End Sub
    ''' <summary>
    ''' Snaps the selected piece to its left, right, upper and lower neighbours in that order. Each
    ''' check uses the position left by the one before, so a later match wins. The tolerance on both
    ''' axes is a quarter of the piece height.
    ''' </summary>
    Sub Attach_To_Others()
        Dim ix As Integer
        Dim flgx As Integer
        Dim ptx As OrdX
        Dim snap_range As Integer
        Dim deltax, deltay As Integer
        Dim xx, yy As Integer

        snap_range = Grid(xs, ys).Hei / 4
        deltax = Grid(xs, ys).Wid
        deltay = Grid(xs, ys).Hei

        If xs > 0 Then
            ' Left: the piece should sit one width to the right of its neighbour. With width 320,
            ' height 240 and the neighbour at 100, a piece at 430 is 10 off, inside the range of
            ' 60, and snaps to 420.
            xx = Math.Abs(Grid(xs - 1, ys).xds + deltax - Grid(xs, ys).xds)
            yy = Math.Abs(Grid(xs - 1, ys).yds - Grid(xs, ys).yds)
            If xx < snap_range And yy < snap_range Then
                Grid(xs, ys).xds = Grid(xs - 1, ys).xds + deltax
                Grid(xs, ys).yds = Grid(xs - 1, ys).yds
            End If
        End If
        If xs < dimenx Then
            xx = Math.Abs(Grid(xs, ys).xds + deltax - Grid(xs + 1, ys).xds)
            yy = Math.Abs(Grid(xs, ys).yds - Grid(xs + 1, ys).yds)
            If xx < snap_range And yy < snap_range Then
                Grid(xs, ys).xds = Grid(xs + 1, ys).xds - deltax
                Grid(xs, ys).yds = Grid(xs + 1, ys).yds
            End If
        End If
        If ys > 0 Then
            xx = Math.Abs(Grid(xs, ys - 1).xds - Grid(xs, ys).xds)
            ' The absolute gap is taken first, so this also matches when the piece sits one height
            ' above the upper neighbour; the snap still puts it below.
            yy = Math.Abs(Math.Abs(Grid(xs, ys - 1).yds - Grid(xs, ys).yds) - deltay)
            If xx < snap_range And yy < snap_range Then
                Grid(xs, ys).xds = Grid(xs, ys - 1).xds
                Grid(xs, ys).yds = Grid(xs, ys - 1).yds + deltay
            End If
        End If
        If ys < dimenx Then
            xx = Math.Abs(Grid(xs, ys + 1).xds - Grid(xs, ys).xds)
            yy = Math.Abs(Math.Abs(Grid(xs, ys + 1).yds - Grid(xs, ys).yds) - deltay)

            If xx < snap_range And yy < snap_range Then
                Grid(xs, ys).xds = Grid(xs, ys + 1).xds
                Grid(xs, ys).yds = Grid(xs, ys + 1).yds - deltay
            End If

        End If

        ' Moves the piece's OrderG entry to the end, so it is painted last and found first by the
        ' next click; the entries after it shift down by one.
        ptx = New OrdX(xs, ys)
        flgx = -1
        For ix = 0 To OrderGMax
            If OrderG(ix).x1 = xs And OrderG(ix).y1 = ys Then
                ptx = OrderG(ix) : flgx = ix + 1 : Exit For
            End If
        Next
        If (flgx <= OrderGMax) Then

            For ix = flgx To OrderGMax
                OrderG(ix - 1) = OrderG(ix)
            Next
            OrderG(OrderGMax) = ptx
        End If
        Call check_pieces()

    End Sub

    ''' <summary>
    ''' Fills List_files with the names of the files in the images folder beside the executable;
    ''' removing the folder length plus one strips the folder and the separator.
    ''' </summary>
    Sub Get_files()
        Dim fls() As String
        Dim fl As String
        Dim flx As String
        Dim st1 As String

        st1 = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location), "images")

        fls = System.IO.Directory.GetFiles(st1)

        List_files.Items.Clear()

        For Each fl In fls

            flx = fl.Remove(0, st1.Length + 1)
            List_files.Items.Add(flx)
        Next
    End Sub


    Private Sub List_files_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles List_files.SelectedIndexChanged
        Dim gr1 As Graphics
        Dim fsx As String
        ' Joins the same folder with the chosen entry, which works because Get_files stores bare
        ' file names. The local gr1 hides the board's field of the same name.
        fsx = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location), "images", List_files.SelectedItem)

        If System.IO.File.Exists(fsx) = True Then
            P_Solution.Image = New Bitmap(fsx)
            Path_image = fsx

            gr1 = Graphics.FromImage(P_Solution.Image)
            ' The 3-pixel black frame is drawn into the picture itself, so the outer pieces are
            ' cut with the frame on their edges.
            gr1.DrawRectangle(New Pen(Color.Black, 3), 1, 1, P_Solution.Image.Width - 2, P_Solution.Image.Height - 2)

            P_Solution.Invalidate()
        End If

    End Sub

    Private Sub Panel_New_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel_New.Paint
        Dim gr1 As Graphics
        gr1 = e.Graphics
        ' Draws a frame around the panel on each repaint.
        gr1.DrawRectangle(New Pen(Color.Black, 3), 0, 0, Panel_New.Width - 1, Panel_New.Height - 1)

    End Sub

    ''' <summary>
    ''' Changes only the control size: the bitmap keeps its full size, and MouseDown maps clicks
    ''' back to it. Fit mode sets the longer side to the panel size less 10 and scales the other
    ''' side to keep the ratio, so a 1000x750 image in an 810-wide panel becomes 800x600.
    ''' </summary>
    Sub Resize_Picture(ByVal zoom As Integer)
        Dim rate As Double
        Try
            Select Case zoom
                Case 0
                    If P_Game.Image.Width > P_Game.Image.Height Then
                        P_Game.Width = Panel_Game.Width - MAXX
                        P_Game.Height = P_Game.Image.Height * (P_Game.Width / P_Game.Image.Width)

                    Else
                        P_Game.Height = Panel_Game.Height - MAXX
                        P_Game.Width = P_Game.Image.Width * (P_Game.Height / P_Game.Image.Height)
                    End If
                Case 100
                    P_Game.Width = P_Game.Image.Width
                    P_Game.Height = P_Game.Image.Height
                Case Else
                    rate = (zoom / 100)
                    P_Game.Width = P_Game.Image.Width * rate
                    P_Game.Height = P_Game.Image.Height * rate


            End Select
        Catch ex As Exception
            MsgBox("Error Resizepicture")
        End Try
    End Sub

    ''' <summary>
    ''' Each zoom item stores its percent, unchecks the others, checks itself and resizes the board.
    ''' </summary>
    Private Sub MMGame_Zoom100_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MMGame_Zoom100.Click
        Zooms = 100
        Call ResetMenuZoom()
        MMGame_Zoom100.Checked = True
        Call Resize_Picture(Zooms)
    End Sub

    Private Sub MMGame_Zoom150_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MMGame_Zoom150.Click
        Zooms = 150
        Call ResetMenuZoom()
        MMGame_Zoom150.Checked = True
        Call Resize_Picture(Zooms)
    End Sub

    Private Sub MMGame_Zoom200_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MMGame_Zoom200.Click
        Zooms = 200
        Call ResetMenuZoom()
        MMGame_Zoom200.Checked = True
        Call Resize_Picture(Zooms)
    End Sub

    Private Sub MMGame_FitScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MMGame_FitScreen.Click
        Zooms = 0
        Call ResetMenuZoom()
        MMGame_FitScreen.Checked = True
        Call Resize_Picture(Zooms)
    End Sub
    Sub ResetMenuZoom()
        MMGame_Zoom100.Checked = False
        MMGame_Zoom150.Checked = False
        MMGame_Zoom200.Checked = False
        MMGame_FitScreen.Checked = False
    End Sub

    Private Sub MMGame_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MMGame_Exit.Click
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Loads a saved game, then applies the zoom stored in it.
    ''' </summary>
    Private Sub MMGame_OpenPuzzle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MMGame_OpenPuzzle.Click
        MROpen1.Filter = "*.MRPZ|*.MRPZ"
        If MROpen1.ShowDialog() <> DialogResult.OK Then Exit Sub
        Call Load_Game(MROpen1.FileName)
        Call Resize_Picture(Zooms)

    End Sub
    ''' <summary>
    ''' Writes a plain text save: a header line, five labelled lines whose labels Load_Game strips
    ''' by character count, ten numbers per piece, then two per OrderG entry in paint order. Sizes
    ''' are stored as last indices, and the picture is kept only by its path.
    ''' </summary>
    Sub Save_Game(ByVal filename1 As String)
        Dim i, j As Integer
        Dim swx As IO.StreamWriter
        Try
            If System.IO.File.Exists(filename1) = True Then System.IO.File.Delete(filename1)

            swx = New IO.StreamWriter(filename1)
            swx.WriteLine("CALVINEX Real Puzzle 1.0")
            swx.WriteLine("Dimen X:" & dimenx)
            swx.WriteLine("Dimen Y:" & dimenx)
            swx.WriteLine("Zoom:" & Zooms)
            swx.WriteLine("Image Path:" & Path_image)
            swx.WriteLine("Pieces:" & OrderGMax)
            For i = 0 To dimenx

                For j = 0 To dimeny
                    ' The Grid(j, i) order with i outer matches the order in which Load_Game reads
                    ' the pieces back.
                    swx.WriteLine(Grid(j, i).xds)
                    swx.WriteLine(Grid(j, i).yds)
                    swx.WriteLine(Grid(j, i).xsr)
                    swx.WriteLine(Grid(j, i).ysr)
                    swx.WriteLine(Grid(j, i).Wid)
                    swx.WriteLine(Grid(j, i).Hei)
                    swx.WriteLine(Grid(j, i).top)
                    swx.WriteLine(Grid(j, i).bottom)
                    swx.WriteLine(Grid(j, i).left)
                    swx.WriteLine(Grid(j, i).right)
                Next
            Next
            For i = 0 To OrderGMax
                swx.WriteLine(OrderG(i).x1)
                swx.WriteLine(OrderG(i).y1)

            Next

            swx.Close()

        Catch ex As Exception
            MsgBox("Error save game")
        End Try

    End Sub
    ''' <summary>
    ''' Reads the format Save_Game writes, strictly in order. The header must match exactly, and
    ''' each labelled line loses its label by character count (8, 8, 5, 11 and 7). The rest converts
    ''' implicitly to Integer, so a malformed value throws and ends in the Catch message.
    ''' </summary>
    Sub Load_Game(ByVal filename1 As String)
        Dim i, j As Integer
        Dim x1 As System.IO.StreamReader
        Dim st1 As String
        Dim st2 As String
        Dim st3 As String
        Dim gr_disegno As Graphics

        Try


            If System.IO.File.Exists(filename1) = False Then MsgBox("Error loading file" & filename1) : Exit Sub

            x1 = New System.IO.StreamReader(filename1)
            st1 = x1.ReadLine
            If st1 <> "CALVINEX Real Puzzle 1.0" Then MsgBox("This is not a compatible file!!!") : x1.Close() : Exit Sub
            ' Fresh cells are made before the stored values are copied in.
            Call grid_Reset()

            st1 = x1.ReadLine
            st1 = st1.Remove(0, 8)
            dimenx = st1

            st1 = x1.ReadLine
            st1 = st1.Remove(0, 8)
            dimeny = st1

            st1 = x1.ReadLine
            st1 = st1.Remove(0, 5)
            Zooms = st1

            st1 = x1.ReadLine
            st1 = st1.Remove(0, 11)
            Path_image = st1

            st1 = x1.ReadLine
            st1 = st1.Remove(0, 7)
            OrderGMax = st1


            ' The picture is reopened from the saved path, so a save loads only while that file
            ' still exists.
            P_Solution.Image = New Bitmap(Path_image)
            gr_disegno = Graphics.FromImage(P_Solution.Image)
            gr_disegno.DrawRectangle(New Pen(Color.Black, 3), 1, 1, P_Solution.Image.Width - 2, P_Solution.Image.Height - 2)

            P_Solution.Invalidate()


            ' Same Grid(j, i) order as Save_Game, ten lines per piece.
            For i = 0 To dimenx

                For j = 0 To dimeny
                    Grid(j, i).xds = x1.ReadLine
                    Grid(j, i).yds = x1.ReadLine
                    Grid(j, i).xsr = x1.ReadLine
                    Grid(j, i).ysr = x1.ReadLine
                    Grid(j, i).Wid = x1.ReadLine
                    Grid(j, i).Hei = x1.ReadLine
                    Grid(j, i).top = x1.ReadLine
                    Grid(j, i).bottom = x1.ReadLine
                    Grid(j, i).left = x1.ReadLine
                    Grid(j, i).right = x1.ReadLine

                Next
            Next
            For i = 0 To OrderGMax
                st2 = x1.ReadLine
                st3 = x1.ReadLine

                OrderG(i) = New OrdX(st2, st3)

            Next
            ' loadx True keeps the loaded pieces and paint order and only rebuilds the board, the
            ' buffers and the zoom around them.
            Call Create_Puzzle(dimenx + 1, dimeny + 1, True)
            Puzzle_Paint(-1, -1)

            x1.Close()
        Catch ex As Exception
            ' x1 is still Nothing if the failure came before the reader was opened.
            If Not x1 Is Nothing Then x1.Close()
            MsgBox("Error loadgame")
        End Try

    End Sub

    Private Sub MMGame_SavePuzzle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MMGame_SavePuzzle.Click
        If MRSave1.ShowDialog = DialogResult.OK Then
            Call Save_Game(MRSave1.FileName)
        End If
    End Sub

    ''' <summary>
    ''' Lets the player cut a jpg of their own; it is framed like the list pictures, and the size
    ''' panel reopens for the grid choice. A wide image only brings a warning.
    ''' </summary>
    Private Sub b_load_Image_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_load_Image.Click
        Dim gr1 As Graphics
        Dim fsx As String
        Try

            MROpen1.Filter = "*.jpg|*.jpg"
            If MROpen1.ShowDialog() <> DialogResult.OK Then Exit Sub

            fsx = MROpen1.FileName

            P_Solution.Image = New Bitmap(fsx)
            If P_Solution.Image.Width > 800 Then
                MsgBox(" The image is too much big, the software will be very slow!!!")
            End If
            Path_image = fsx

            gr1 = Graphics.FromImage(P_Solution.Image)
            gr1.DrawRectangle(New Pen(Color.Black, 3), 1, 1, P_Solution.Image.Width - 2, P_Solution.Image.Height - 2)

            P_Solution.Invalidate()
            Panel_New.Visible = True

        Catch ex As Exception
            MsgBox("Error loadPersonalimage")
        End Try
    End Sub

    ''' <summary>
    ''' Shows info_soft when CheckSize returns -1; otherwise opens the MRCC_Frm dialog.
    ''' </summary>
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        If CheckSize() = -1 Then MsgBox(info_soft) : Exit Sub
        Dim CC As New MRCC_Frm
        CC.ShowDialog()
        If CheckSize() <> -1 Then Exit Sub

    End Sub
End Class
