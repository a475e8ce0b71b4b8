<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MRMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private M_Menu As System.Windows.Forms.MainMenu
    Friend WithEvents MMGame As System.Windows.Forms.MenuItem
    Friend WithEvents MMGame_OpenPuzzle As System.Windows.Forms.MenuItem
    Friend WithEvents MMGame_SavePuzzle As System.Windows.Forms.MenuItem
    Friend WithEvents List_files As System.Windows.Forms.ListBox
    Friend WithEvents b_new_4 As System.Windows.Forms.Button
    Friend WithEvents P_Solution As System.Windows.Forms.PictureBox
    Friend WithEvents Panel_Game As System.Windows.Forms.Panel
    Friend WithEvents P_Game As System.Windows.Forms.PictureBox
    Friend WithEvents MMGame_Zoom As System.Windows.Forms.MenuItem
    Friend WithEvents MMGame_Zoom100 As System.Windows.Forms.MenuItem
    Friend WithEvents MMGame_Zoom150 As System.Windows.Forms.MenuItem
    Friend WithEvents MMGame_Zoom200 As System.Windows.Forms.MenuItem
    Friend WithEvents MMGame_FitScreen As System.Windows.Forms.MenuItem
    Friend WithEvents Sep2 As System.Windows.Forms.MenuItem
    Friend WithEvents Panel_New As System.Windows.Forms.Panel
    Friend WithEvents b_new_16 As System.Windows.Forms.Button
    Friend WithEvents b_new_9 As System.Windows.Forms.Button
    Friend WithEvents b_new_100 As System.Windows.Forms.Button
    Friend WithEvents b_new_81 As System.Windows.Forms.Button
    Friend WithEvents b_new_64 As System.Windows.Forms.Button
    Friend WithEvents b_new_49 As System.Windows.Forms.Button
    Friend WithEvents b_new_36 As System.Windows.Forms.Button
    Friend WithEvents b_new_25 As System.Windows.Forms.Button
    Friend WithEvents MMGame_New As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents Sep3 As System.Windows.Forms.MenuItem
    Friend WithEvents MMGame_Exit As System.Windows.Forms.MenuItem
    Friend WithEvents MROpen1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MRSave1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents b_load_Image As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.M_Menu = New System.Windows.Forms.MainMenu
        Me.MMGame = New System.Windows.Forms.MenuItem
        Me.MMGame_New = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MMGame_Zoom = New System.Windows.Forms.MenuItem
        Me.MMGame_Zoom100 = New System.Windows.Forms.MenuItem
        Me.MMGame_Zoom150 = New System.Windows.Forms.MenuItem
        Me.MMGame_Zoom200 = New System.Windows.Forms.MenuItem
        Me.MMGame_FitScreen = New System.Windows.Forms.MenuItem
        Me.Sep2 = New System.Windows.Forms.MenuItem
        Me.MMGame_OpenPuzzle = New System.Windows.Forms.MenuItem
        Me.MMGame_SavePuzzle = New System.Windows.Forms.MenuItem
        Me.Sep3 = New System.Windows.Forms.MenuItem
        Me.MMGame_Exit = New System.Windows.Forms.MenuItem
        Me.Panel_Game = New System.Windows.Forms.Panel
        Me.P_Game = New System.Windows.Forms.PictureBox
        Me.List_files = New System.Windows.Forms.ListBox
        Me.b_new_4 = New System.Windows.Forms.Button
        Me.P_Solution = New System.Windows.Forms.PictureBox
        Me.Panel_New = New System.Windows.Forms.Panel
        Me.b_load_Image = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.b_new_100 = New System.Windows.Forms.Button
        Me.b_new_81 = New System.Windows.Forms.Button
        Me.b_new_64 = New System.Windows.Forms.Button
        Me.b_new_49 = New System.Windows.Forms.Button
        Me.b_new_36 = New System.Windows.Forms.Button
        Me.b_new_25 = New System.Windows.Forms.Button
        Me.b_new_16 = New System.Windows.Forms.Button
        Me.b_new_9 = New System.Windows.Forms.Button
        Me.MROpen1 = New System.Windows.Forms.OpenFileDialog
        Me.MRSave1 = New System.Windows.Forms.SaveFileDialog
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.Panel_Game.SuspendLayout()
        Me.Panel_New.SuspendLayout()
        Me.SuspendLayout()
        '
        'M_Menu
        '
        Me.M_Menu.MenuItems.Add(Me.MMGame)
        Me.M_Menu.MenuItems.Add(Me.MenuItem2)
        '
        'MMGame
        '
        Me.MMGame.MenuItems.Add(Me.MMGame_New)
        Me.MMGame.MenuItems.Add(Me.MenuItem1)
        Me.MMGame.MenuItems.Add(Me.MMGame_Zoom)
        Me.MMGame.MenuItems.Add(Me.Sep2)
        Me.MMGame.MenuItems.Add(Me.MMGame_OpenPuzzle)
        Me.MMGame.MenuItems.Add(Me.MMGame_SavePuzzle)
        Me.MMGame.MenuItems.Add(Me.Sep3)
        Me.MMGame.MenuItems.Add(Me.MMGame_Exit)
        Me.MMGame.Text = "&Game"
        '
        'MMGame_New
        '
        Me.MMGame_New.Text = "New Game"
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = "-"
        '
        'MMGame_Zoom
        '
        Me.MMGame_Zoom.MenuItems.Add(Me.MMGame_Zoom100)
        Me.MMGame_Zoom.MenuItems.Add(Me.MMGame_Zoom150)
        Me.MMGame_Zoom.MenuItems.Add(Me.MMGame_Zoom200)
        Me.MMGame_Zoom.MenuItems.Add(Me.MMGame_FitScreen)
        Me.MMGame_Zoom.Text = "Zoom"
        '
        'MMGame_Zoom100
        '
        Me.MMGame_Zoom100.Checked = True
        Me.MMGame_Zoom100.Text = "100%"
        '
        'MMGame_Zoom150
        '
        Me.MMGame_Zoom150.Text = "150%"
        '
        'MMGame_Zoom200
        '
        Me.MMGame_Zoom200.Text = "200%"
        '
        'MMGame_FitScreen
        '
        Me.MMGame_FitScreen.Text = "Fit Screen"
        '
        'Sep2
        '
        Me.Sep2.Text = "-"
        '
        'MMGame_OpenPuzzle
        '
        Me.MMGame_OpenPuzzle.Text = "Load Puzzle"
        '
        'MMGame_SavePuzzle
        '
        Me.MMGame_SavePuzzle.Text = "Save Puzzle"
        '
        'Sep3
        '
        Me.Sep3.Text = "-"
        '
        'MMGame_Exit
        '
        Me.MMGame_Exit.Text = "Exit"
        '
        'Panel_Game
        '
        Me.Panel_Game.AutoScroll = True
        Me.Panel_Game.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
        Me.Panel_Game.Controls.Add(Me.P_Game)
        Me.Panel_Game.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Game.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Game.Name = "Panel_Game"
        Me.Panel_Game.Size = New System.Drawing.Size(240, 268)
        '
        'P_Game
        '
        Me.P_Game.Location = New System.Drawing.Point(3, 3)
        Me.P_Game.Name = "P_Game"
        Me.P_Game.Size = New System.Drawing.Size(214, 215)
        Me.P_Game.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'List_files
        '
        Me.List_files.Location = New System.Drawing.Point(3, 125)
        Me.List_files.Name = "List_files"
        Me.List_files.Size = New System.Drawing.Size(107, 100)
        Me.List_files.TabIndex = 12
        '
        'b_new_4
        '
        Me.b_new_4.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.b_new_4.Location = New System.Drawing.Point(3, 3)
        Me.b_new_4.Name = "b_new_4"
        Me.b_new_4.Size = New System.Drawing.Size(59, 29)
        Me.b_new_4.TabIndex = 9
        Me.b_new_4.Text = "4 Pieces"
        '
        'P_Solution
        '
        Me.P_Solution.Location = New System.Drawing.Point(116, 124)
        Me.P_Solution.Name = "P_Solution"
        Me.P_Solution.Size = New System.Drawing.Size(76, 60)
        Me.P_Solution.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Panel_New
        '
        Me.Panel_New.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
        Me.Panel_New.Controls.Add(Me.b_load_Image)
        Me.Panel_New.Controls.Add(Me.Label1)
        Me.Panel_New.Controls.Add(Me.b_new_100)
        Me.Panel_New.Controls.Add(Me.b_new_81)
        Me.Panel_New.Controls.Add(Me.b_new_64)
        Me.Panel_New.Controls.Add(Me.b_new_49)
        Me.Panel_New.Controls.Add(Me.b_new_36)
        Me.Panel_New.Controls.Add(Me.b_new_25)
        Me.Panel_New.Controls.Add(Me.b_new_16)
        Me.Panel_New.Controls.Add(Me.b_new_9)
        Me.Panel_New.Controls.Add(Me.b_new_4)
        Me.Panel_New.Controls.Add(Me.List_files)
        Me.Panel_New.Controls.Add(Me.P_Solution)
        Me.Panel_New.Location = New System.Drawing.Point(26, 20)
        Me.Panel_New.Name = "Panel_New"
        Me.Panel_New.Size = New System.Drawing.Size(197, 235)
        '
        'b_load_Image
        '
        Me.b_load_Image.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.b_load_Image.Location = New System.Drawing.Point(116, 196)
        Me.b_load_Image.Name = "b_load_Image"
        Me.b_load_Image.Size = New System.Drawing.Size(76, 29)
        Me.b_load_Image.TabIndex = 26
        Me.b_load_Image.Text = "Load Image"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(5, 107)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(105, 17)
        Me.Label1.Text = "Default Pictures"
        '
        'b_new_100
        '
        Me.b_new_100.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.b_new_100.Location = New System.Drawing.Point(133, 73)
        Me.b_new_100.Name = "b_new_100"
        Me.b_new_100.Size = New System.Drawing.Size(59, 29)
        Me.b_new_100.TabIndex = 23
        Me.b_new_100.Text = "100 Pieces"
        '
        'b_new_81
        '
        Me.b_new_81.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.b_new_81.Location = New System.Drawing.Point(68, 73)
        Me.b_new_81.Name = "b_new_81"
        Me.b_new_81.Size = New System.Drawing.Size(59, 29)
        Me.b_new_81.TabIndex = 22
        Me.b_new_81.Text = "81 Pieces"
        '
        'b_new_64
        '
        Me.b_new_64.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.b_new_64.Location = New System.Drawing.Point(3, 73)
        Me.b_new_64.Name = "b_new_64"
        Me.b_new_64.Size = New System.Drawing.Size(59, 29)
        Me.b_new_64.TabIndex = 21
        Me.b_new_64.Text = "64 Pieces"
        '
        'b_new_49
        '
        Me.b_new_49.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.b_new_49.Location = New System.Drawing.Point(133, 38)
        Me.b_new_49.Name = "b_new_49"
        Me.b_new_49.Size = New System.Drawing.Size(59, 29)
        Me.b_new_49.TabIndex = 20
        Me.b_new_49.Text = "49 Pieces"
        '
        'b_new_36
        '
        Me.b_new_36.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.b_new_36.Location = New System.Drawing.Point(68, 38)
        Me.b_new_36.Name = "b_new_36"
        Me.b_new_36.Size = New System.Drawing.Size(59, 29)
        Me.b_new_36.TabIndex = 19
        Me.b_new_36.Text = "36 Pieces"
        '
        'b_new_25
        '
        Me.b_new_25.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.b_new_25.Location = New System.Drawing.Point(3, 38)
        Me.b_new_25.Name = "b_new_25"
        Me.b_new_25.Size = New System.Drawing.Size(59, 29)
        Me.b_new_25.TabIndex = 18
        Me.b_new_25.Text = "25 Pieces"
        '
        'b_new_16
        '
        Me.b_new_16.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.b_new_16.Location = New System.Drawing.Point(133, 3)
        Me.b_new_16.Name = "b_new_16"
        Me.b_new_16.Size = New System.Drawing.Size(59, 29)
        Me.b_new_16.TabIndex = 16
        Me.b_new_16.Text = "16 Pieces"
        '
        'b_new_9
        '
        Me.b_new_9.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.b_new_9.Location = New System.Drawing.Point(68, 3)
        Me.b_new_9.Name = "b_new_9"
        Me.b_new_9.Size = New System.Drawing.Size(59, 29)
        Me.b_new_9.TabIndex = 15
        Me.b_new_9.Text = "9 Pieces"
        '
        'MRSave1
        '
        Me.MRSave1.Filter = "*.MRPZ|*.MRPZ"
        '
        'MenuItem2
        '
        Me.MenuItem2.MenuItems.Add(Me.MenuItem4)
        Me.MenuItem2.Text = "Help"
        '
        'MenuItem4
        '
        Me.MenuItem4.Text = "License"
        '
        'MRMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.Panel_New)
        Me.Controls.Add(Me.Panel_Game)
        Me.Menu = Me.M_Menu
        Me.Name = "MRMain"
        Me.Text = "CALVINEX RealPuzzle"
        Me.Panel_Game.ResumeLayout(False)
        Me.Panel_New.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
