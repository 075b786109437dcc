Public Class Form1
    'Variables: A 221-piece array (220 actual pieces, Cubes(0) stays unused)
    Friend Cubes(220) As PictureBox


    ''' <summary>
    ''' This is indexed as (column, line), counting from 1 in both directions. Row 0 and column 0
    ''' are never read or written.
    ''' </summary>
    Private CubesArray(20, 11) As Byte
    'It looks a bit difficult at first sight, but it's simple: 20 pixelcubes wide, 11 pixelcubes high.


    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Make sure the window doesn't change in size
        With Me
            ' The fixed size is meant to hold 20 by 11 tiles on a 25-pixel pitch below the
            ' toolstrip. FixedDialog stops the user resizing the window.
            .Size = New Size(517, 339)
            .FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
            .Text = "Slide Level Editor - New"
        End With

        'Create the gray, black, orange (both regular and landable) bitmaps.
        'Gray
        Dim BGray As New Bitmap(16, 16)
        Dim GGray As Graphics
        GGray = Graphics.FromImage(BGray)
        GGray.Clear(Color.Gray)

        'Orange
        Dim BOrange As New Bitmap(16, 16)
        Dim GOrange As Graphics
        GOrange = Graphics.FromImage(BOrange)
        GOrange.Clear(Color.FromArgb(255, 255, 156, 8))

        'Black
        Dim BBlack As New Bitmap(16, 16)
        Dim GBlack As Graphics
        GBlack = Graphics.FromImage(BBlack)
        GBlack.Clear(Color.Black)

        'Orange (landable)
        Dim BLandableOrange As New Bitmap(16, 16)
        Dim GLandableOrange As Graphics
        GLandableOrange = Graphics.FromImage(BLandableOrange)
        GLandableOrange.Clear(Color.FromArgb(255, 255, 132, 24))

        TSBtn_free.Image = BGray
        TSBtn_user.Image = BOrange
        TSBtn_obstacle.Image = BBlack
        TSBtn_finish.Image = BLandableOrange

        ' This creates the 220 tiles once. Every later change only recolors them through
        ' DisplayCubesArray.
        DrawBoard()
    End Sub

    Sub DrawBoard()
        'The toolstrip buttons above represent the cube properties. When you click them, you want to save them properties in the field somehow.
        'It's a good idea to draw the cubes in lines. A piece that won't land shouldn't be able
        'to travel to another line, it's as good as impossible (Unless you add a part to make it possible, which is annoying)

        'Define variables
        Dim WhatLine, WhatCube As Byte                           'Line amount & cube position in that line


        'Start the loop...
        For WhatLine = 1 To 11
            For WhatCube = 1 To 20
                'Create a new PictureBox to place it into the array for storage
                Cubes(20 * (WhatLine - 1) + WhatCube) = New PictureBox

                With Cubes(20 * (WhatLine - 1) + WhatCube)
                    .Size = New Size(24, 24)
                    ' Each 24-pixel tile sits on a 25-pixel pitch, leaving a 1-pixel gap. The
                    ' 26-pixel y offset keeps the grid clear of the 25-pixel-high toolstrip. For
                    ' example, the last tile lands at (476, 276).
                    .Location = New Point(25 * (WhatCube - 1) + 1, (WhatLine - 1) * 25 + 26)
                    .Name = "Cubes" & (20 * (WhatLine - 1) + WhatCube)
                    .BackColor = Color.Gray
                End With

                'Add the PictureBox to the form
                Me.Controls.Add(Cubes(20 * (WhatLine - 1) + WhatCube))
                AddHandler Cubes(20 * (WhatLine - 1) + WhatCube).Click, AddressOf CubesClick

            Next WhatCube
        Next WhatLine

        'Show the form, finally.
        Me.Show()
    End Sub

    Sub CubesClick(sender As Object, e As EventArgs)
        'Coordinates of the cube are required... something to be used by the arrays.
        'ArrayX = a time X is eventually used in an array, same for Y.
        'CubeNumber = Cube number that is clicked

        Dim CubeClicked As PictureBox = DirectCast(sender, PictureBox)

        ' The number is read back from the Name set in DrawBoard by cutting the five-letter
        ' "Cubes" prefix, so both places must change together. The largest number, 220, still fits
        ' in a Byte.
        Dim CubeNumber As Byte = CByte(CubeClicked.Name.Remove(0, 5))

        Dim ArrayX As Byte = CubeNumber Mod 20
        Dim ArrayY As Byte

        ' Mod 20 gives 0 for the last tile of each line, so it becomes column 20. For example,
        ' tile 40 gives X = 20 and Y = (40 - 20) / 20 + 1 = 2, and tile 21 gives X = 1 and Y = 2.
        If CubeNumber Mod 20 = 0 Then ArrayX += 20

        'Fix for the 0 coordinate stuff
        ArrayY = ((CubeNumber - ArrayX) / 20) + 1

        'After finding out what cube is clicked, let's check what toolstrip button is pressed... and use it's property to change the cubeproperty.
        If TSBtn_free.Checked = True Then CubesArray(ArrayX, ArrayY) = "0"
        If TSBtn_user.Checked = True Then CubesArray(ArrayX, ArrayY) = "1"
        If TSBtn_obstacle.Checked = True Then CubesArray(ArrayX, ArrayY) = "2"
        If TSBtn_finish.Checked = True Then CubesArray(ArrayX, ArrayY) = "3"

        'Finally, redraw the picturebox.
        DisplayCubesArray()
    End Sub

    Sub DisplayCubesArray()
        Dim WhatLine, WhatCube As Byte

        For WhatLine = 1 To 11
            For WhatCube = 1 To 20
                ' A value outside 0 to 3, which is possible from a loaded file, matches no case,
                ' so the tile keeps its previous color.
                Select Case CubesArray(WhatCube, WhatLine)
                    'Cube properties:
                    'No cube - Gray, non-landable
                    'User (You, the player) - Walkable, landable.
                    'Obstacle - Can't be walked on, black.
                    'Finish - The player should reach it to exit.

                    Case 0
                        Cubes(20 * (WhatLine - 1) + WhatCube).BackColor = Color.Gray
                    Case 1
                        ' The two orange colors and the other cases must match the toolbar bitmaps
                        ' made in Form1_Load, so each button shows what it paints.
                        Cubes(20 * (WhatLine - 1) + WhatCube).BackColor = Color.FromArgb(255, 255, 156, 8)
                    Case 2
                        Cubes(20 * (WhatLine - 1) + WhatCube).BackColor = Color.Black
                    Case 3
                        Cubes(20 * (WhatLine - 1) + WhatCube).BackColor = Color.FromArgb(255, 255, 132, 24)
                End Select
            Next
        Next
    End Sub

    'If you want to know what the next stuff does, check the entire stuff again.


    Private Sub BorderToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles BorderToolStripMenuItem.Click
        'Preset "Border"
        Dim WhatLine, WhatCube As Byte
        For WhatLine = 1 To 11
            For WhatCube = 1 To 20
                If WhatLine = 1 Or WhatLine = 11 Then CubesArray(WhatCube, WhatLine) = "2"
                CubesArray(1, WhatLine) = "2"
                CubesArray(20, WhatLine) = "2"
            Next
        Next
        DisplayCubesArray()
    End Sub

    Private Sub EmptyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EmptyToolStripMenuItem.Click
        'Preset "Empty Field"
        Dim WhatLine, WhatCube As Byte
        For WhatLine = 1 To 11
            For WhatCube = 1 To 20
                CubesArray(WhatCube, WhatLine) = "0"
            Next
        Next
        DisplayCubesArray()
    End Sub

    Private Sub FilledToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FilledToolStripMenuItem.Click
        'Preset "Filled Field"
        Dim WhatLine, WhatCube As Byte
        For WhatLine = 1 To 11
            For WhatCube = 1 To 20
                CubesArray(WhatCube, WhatLine) = "2"
            Next
        Next
        DisplayCubesArray()
    End Sub

    Private Sub TSBtn_new_Click(sender As Object, e As EventArgs) Handles TSBtn_new.Click
        ' Button2 makes No the default, so pressing Enter does not clear the level.
        If MessageBox.Show("Are you sure you want to create a new level?" & ControlChars.NewLine &
                           "If the current level isn't saved, it will be lost.", "Slide Level Editor - New level",
                           MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation,
                           MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            Dim WhatLine, WhatCube As Integer
            'New level = Reset cubearray to all the same
            For WhatLine = 1 To 11
                For WhatCube = 1 To 20
                    CubesArray(WhatCube, WhatLine) = "0"
                Next
            Next

            Me.Text = "Slide Level Editor - New"

            DisplayCubesArray()
        End If
    End Sub

    'OFFICIAL LEVEL FORMAT
    'Starts with #, then a space, then the name of the level = perfect to show in the level chooser screen.
    'Then a 20-row number sequence (values from 0 to 3, separated by comma's) and once completed, a line enter (vbNewLine or ControlChars.NewLine will do)
    'and a 11-row number sequence, again separated by comma's... then start position values separated by comma's.

    Private Sub TSBtn_open_Click_1(sender As Object, e As EventArgs) Handles TSBtn_open.Click
        'After opening a file, we gotta load the array before drawing the cubes.
        With Me.OFDialog
            .Title = "Open Slide level"
            .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            .FileName = ""
            .Multiselect = False

            .Filter = "Slide levels (*.lvl) | *.lvl"
        End With

        If OFDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim FileReader As System.IO.StreamReader
            FileReader = System.IO.File.OpenText(OFDialog.FileName)

            Try
                'The first line is only used for storing what the level name is. We already know that, so don't read the first line.
                FileReader.ReadLine()

                'SLIDE FORMAT as for February 24 2014:

                'The readstuff is the thing that will matter. I'll treat it like an array. It will be a string array.

                'The readstuff will be 11 lines... and at the end, a sequence x,y for the player...

                'Now let's define the variables...
                Dim readstuff() As String
                Dim LineCounter, CubeCounter As Byte
                Dim LoadedArray(20, 11) As Byte 'the board is only replaced once the whole file is read

                For LineCounter = 1 To 11
                    ' Each of the 11 lines must hold at least 20 numbers from 0 to 255, or the
                    ' file isn't opened. Extra fields are ignored. The trailing start line
                    ' is never read, because the start is taken from the grid.
                    readstuff = FileReader.ReadLine().Split(",")

                    'readstuff read, next version is required, so the CubeCounter will be 1 back again.
                    For CubeCounter = 1 To 20
                        'BTW, pay attention: the readstuff elements start at 0, so it's <readstuff element> <cubecounter> - 1
                        LoadedArray(CubeCounter, LineCounter) = CType(readstuff(CubeCounter - 1), Byte)
                    Next
                Next

                CubesArray = LoadedArray

                'Finally, the form title.
                Me.Text = "Slide Level Editor - " & System.IO.Path.GetFileName(OFDialog.FileName)
            Catch ex As Exception 'a short or missing line, or a field that isn't a number from 0 to 255, leaves the current level as it was
                MessageBox.Show("This file isn't a Slide level, or it is damaged." & ControlChars.NewLine & "The current level is kept.", "Slide Level Editor - Opening level failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                'Finally, closing the filereader... and display cubes array
                FileReader.Close()
            End Try
            DisplayCubesArray()

        End If
    End Sub

    'Save a level
    Private Sub TSBtn_save_Click(sender As Object, e As EventArgs) Handles TSBtn_save.Click
        With SFDialog
            .Title = "Save Slide level"
            .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            .FileName = "Fill in the level name here"

            .Filter = "Slide levels (*.lvl) | *.lvl"
        End With

        'Before we should do that, the program should check if there's 1 start and only 1 finish point in the level. After all, what would
        'be the use of the game when players can only fall or overshoot the starting or finishing point?

        Dim StartTest, FinishTest As Byte
        Dim StartX, StartY As Byte
        Dim Line, Column As Byte

        'Counting time
        StartTest = 0 : FinishTest = 0

        'VERSION FEBRUARY 24 2014
        For Line = 1 To 11
            For Column = 1 To 20
                'Start is a value 1 on the ArrayX, ArrayY where you selected it.
                If CubesArray(Column, Line) = "1" Then StartTest += 1
                'Finish is a value 3  on the ArrayX, ArrayY coordinate. It can be only 1 time in the level.
                If CubesArray(Column, Line) = "3" Then FinishTest += 1
            Next
        Next

        'Pretty self explanatory... but multiple start points and finish points are less self explanatory than one start or finish point.
        If StartTest = 0 Then MessageBox.Show("It looks like you forgot a starting position..." & ControlChars.NewLine & "Please re-check your level and make sure you add one start position.", "Slide Level Editor - Saving level failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
        If StartTest > 1 Then MessageBox.Show("You've been a little bit too enthousiastic with the start positions..." & ControlChars.NewLine & "There can only be one start position in a level." & ControlChars.NewLine & "Makes sense, right?", "Slide Level Editor - Saving level failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
        If FinishTest = 0 Then MessageBox.Show("How do people will finish your level without a finish position?!" & ControlChars.NewLine & "Please add one finish position.", "Slide Level Editor - Saving level failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
        If FinishTest > 1 Then MessageBox.Show("More than one finish position?" & ControlChars.NewLine & "Please add only one finish position." & ControlChars.NewLine, "Slide Level Editor - Saving level failed", MessageBoxButtons.OK, MessageBoxIcon.Error)

        ' The earlier messages can appear together, but the save dialog opens only when both
        ' counts are exactly 1.
        If StartTest = 1 And FinishTest = 1 Then 'If statement to check if there's one start position and 1 finish position.
            If Me.SFDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then

                'Yup, it's the save for formatting level.
                My.Computer.FileSystem.WriteAllText(SFDialog.FileName, "# " & System.IO.Path.GetFileName(SFDialog.FileName) & vbNewLine, False)
                Dim WhatLine, WhatCube As Byte 'counting... this time for ALL levels, not only 1 type of them.
                For WhatLine = 1 To 11
                    For WhatCube = 1 To 20
                        'Now we have THE ACTUAL DATA to be written... make sure the last value on a line, value 20 for example, ends with a line enter, when WhatLine has not reached 11 yet.
                        'So if not 20, then...
                        If CubesArray(WhatCube, WhatLine) = "1" Then
                            ' This stores the position of the value 1 (start) tile. The check
                            ' above ensures there is exactly one such tile.
                            StartX = WhatCube
                            StartY = WhatLine
                        End If
                        ' Values are separated by commas, with none after column 20. This gives
                        ' exactly the 20 fields the open routine splits on.
                        If WhatCube <> 20 Then
                            My.Computer.FileSystem.WriteAllText(SFDialog.FileName, CubesArray(WhatCube, WhatLine) & ",", True)
                        Else
                            My.Computer.FileSystem.WriteAllText(SFDialog.FileName, CubesArray(WhatCube, WhatLine), True)
                        End If
                        'To be continued... if you want to find out how many times, head up.
                    Next
                    'The cursor will return on the next line
                    My.Computer.FileSystem.WriteAllText(SFDialog.FileName, vbNewLine, True)
                Next
                'Finally, the player start position.
                My.Computer.FileSystem.WriteAllText(SFDialog.FileName, (StartX - 1) & "," & (StartY - 1), True)

                'The form will be updated accordingly with the name when saving is completed.
                Me.Text = "Slide Level Editor - " & System.IO.Path.GetFileName(SFDialog.FileName)
            End If
        End If
    End Sub

    'Alternatives and non-alternative buttons and their alternatives
    Private Sub TSBtn_free_Click_1(sender As Object, e As EventArgs) Handles TSBtn_free.Click
        ' These four handlers make the tool buttons act as a group, with at most one checked at a
        ' time.
        TSBtn_free.Checked = True
        TSBtn_user.Checked = False
        TSBtn_obstacle.Checked = False
        TSBtn_finish.Checked = False
    End Sub

    Private Sub TSBtn_user_Click_1(sender As Object, e As EventArgs) Handles TSBtn_user.Click
        TSBtn_user.Checked = True
        TSBtn_free.Checked = False
        TSBtn_obstacle.Checked = False
        TSBtn_finish.Checked = False
    End Sub

    Private Sub TSBtn_obstacle_Click_1(sender As Object, e As EventArgs) Handles TSBtn_obstacle.Click
        TSBtn_obstacle.Checked = True
        TSBtn_free.Checked = False
        TSBtn_user.Checked = False
        TSBtn_finish.Checked = False
    End Sub


    Private Sub TSBtn_finish_Click(sender As Object, e As EventArgs) Handles TSBtn_finish.Click
        TSBtn_finish.Checked = True
        TSBtn_obstacle.Checked = False
        TSBtn_free.Checked = False
        TSBtn_user.Checked = False
    End Sub

End Class
