Public Class Form1
    Friend Cubes(128) As PictureBox '16*8 (pictureboxes array)

    ''' <summary>
    ''' Indexed from 1 as (x, y), so row and column 0 are unused. 0 is free (gray), 1 is the start
    ''' (red) and 2 is an obstacle (black).
    ''' </summary>
    Private CubesArray(16, 8) As Byte

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me 'change the form size
            ' The fixed size and border keep the form fitted to the 16 by 8 board, whose right
            ' edge is at 528 pixels.
            .Size = New Size(545, 326)
            .FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
            .Text = "FillUp Level Editor - New"
        End With
        Dim FreeImg As Bitmap = New Bitmap(16, 16) 'create some basic images for the 'free', 'user' and 'obstacle' toolbuttons
        Dim FreeGraph As Graphics = Graphics.FromImage(FreeImg)
        FreeGraph.Clear(Color.Gray)
        Dim UserImg As Bitmap = New Bitmap(16, 16)
        Dim UserGraph As Graphics = Graphics.FromImage(UserImg)
        UserGraph.Clear(Color.Red)
        Dim ObstacleImg As Bitmap = New Bitmap(16, 16)
        Dim ObstacleGraph As Graphics = Graphics.FromImage(ObstacleImg)
        ObstacleGraph.Clear(Color.Black)
        ' The tool buttons show the same colors as the cells they paint.
        TSBtn_free.Image = FreeImg
        TSBtn_user.Image = UserImg
        TSBtn_obstacle.Image = ObstacleImg

        DrawBoard() 'run the function for drawing the board
    End Sub

    Sub DrawBoard() 'create pixels (gray ones)
        For y As Byte = 1 To 8
            For x As Byte = 1 To 16
                ' Cells are numbered row by row from 1, so x = 3, y = 2 gives 19; element 0 of
                ' Cubes stays unused.
                Cubes(16 * (y - 1) + x) = New PictureBox
                With Cubes(16 * (y - 1) + x)
                    .Size = New Size(32, 32)
                    ' A 33 pixel step leaves a 1 pixel gap between 32 pixel cells, and the 26
                    ' pixel offset puts row 1 below the 25 pixel high toolstrip.
                    .Location = New Point(33 * (x - 1) + 1, (y - 1) * 33 + 26)
                    .Name = "Cubes" & (16 * (y - 1) + x)
                    .BackColor = Color.Gray
                End With
                Me.Controls.Add(Cubes(16 * (y - 1) + x))
                AddHandler Cubes(16 * (y - 1) + x).Click, AddressOf CubesClick
            Next
        Next
        Me.Show()
    End Sub

    Sub CubesClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim item As PictureBox = DirectCast(sender, PictureBox)
        ' The name is "Cubes" followed by the index set in DrawBoard, so removing its first 5
        ' characters leaves a number from 1 to 128.
        Dim positie As Byte = CByte(item.Name.Remove(0, 5))
        Dim x As Byte = positie Mod 16
        ' Mod gives 0 for the last column, so 16, 32 ... 128 map to x = 16; for example 32 gives x
        ' = 16 and y = (32 - 16) / 16 + 1 = 2.
        If positie Mod 16 = 0 Then x += 16
        Dim y As Byte = (positie - x) / 16 + 1
        ' If no tool button is checked, the click leaves the array unchanged.
        If TSBtn_free.Checked = True Then CubesArray(x, y) = "0"
        If TSBtn_user.Checked = True Then CubesArray(x, y) = "1"
        If TSBtn_obstacle.Checked = True Then CubesArray(x, y) = "2"
        DisplayCubesArray()
    End Sub

    Sub DisplayCubesArray() 'This loop converts numbers to gray, red or black cubes
        For y As Byte = 1 To 8
            For x As Byte = 1 To 16
                ' Values other than 0, 1 and 2 leave the cell's color as it was.
                Select Case CubesArray(x, y)
                    Case 0
                        Cubes(16 * (y - 1) + x).BackColor = Color.Gray
                    Case 1
                        Cubes(16 * (y - 1) + x).BackColor = Color.Red
                    Case 2
                        Cubes(16 * (y - 1) + x).BackColor = Color.Black
                End Select
            Next
        Next
    End Sub

    Private Sub TSBtn_free_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSBtn_free.Click
        TSBtn_free.Checked = True 'select 'free' button
        TSBtn_user.Checked = False
        TSBtn_obstacle.Checked = False
    End Sub

    Private Sub TSBtn_user_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSBtn_user.Click
        TSBtn_user.Checked = True 'select 'user' button
        TSBtn_free.Checked = False
        TSBtn_obstacle.Checked = False
    End Sub

    Private Sub TSBtn_obstacle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSBtn_obstacle.Click
        TSBtn_obstacle.Checked = True 'select 'obstacle' button
        TSBtn_free.Checked = False
        TSBtn_user.Checked = False
    End Sub

    Private Sub TSBtn_nieuw_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSBtn_new.Click
        If MessageBox.Show("Are you sure you want to create a new level?" & vbNewLine & "If the current level isn't saved, it will be lost.", "FillUp Level Editor - New level", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            For y As Integer = 1 To 8
                For x As Integer = 1 To 16
                    CubesArray(x, y) = "0"
                Next
            Next
            Me.Text = "FillUp Level Editor - New" 'reset the name of the level to 'new'
            DisplayCubesArray() 'refresh the board
        End If
    End Sub

    Private Sub TSBtn_open_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSBtn_open.Click
        With OFDialog
            .Title = "Open FillUp level" 'configure the openfiledialog
            .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            .FileName = ""
            .Multiselect = False
            .Filter = "FillUp levels (*.lvl) | *.lvl"
        End With
        If OFDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then 'openfiledialog = OK
            Dim input As IO.StreamReader = IO.File.OpenText(OFDialog.FileName)
            Try
                ' This skips the "# name" header written on save. Only the 8 board lines are read, and
                ' the start position line after them is ignored, since the start is the cell holding
                ' 1.
                input.ReadLine() 'the first, starting line is always ignored
                Dim CubesLine() As String 'create a string array using a comma as splitter
                Dim LoadedArray(16, 8) As Byte 'the board is only replaced once the whole file is read
                For y As Byte = 1 To 8 'the for() next loop reads lines and splits them, after which the values of the array are read out one by one
                    ' Each of the 8 lines must hold at least 16 comma-separated values.
                    CubesLine = input.ReadLine.Split(",")
                    For x As Byte = 1 To 16
                        LoadedArray(x, y) = CubesLine(x - 1)
                    Next
                Next
                CubesArray = LoadedArray
                Me.Text = "FillUp Level Editor - " & IO.Path.GetFileName(OFDialog.FileName) 'change the windowname to the name of the level
            Catch ex As Exception 'a file with too few lines or values, or a value that isn't a number, leaves the current level as it was
                MessageBox.Show("This file isn't a FillUp level, or it is damaged." & vbNewLine & "The current level is kept.", "FillUp Level Editor - Opening level failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                input.Close() 'close streamreader
            End Try
            DisplayCubesArray() 'refresh the board
        End If
    End Sub

    Private Sub TSBtn_opslaan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSBtn_save.Click
        With SFDialog
            .Title = "Save FillUp level" 'configure the Savefiledialog
            .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            .FileName = "Fill in the level name here"
            .Filter = "FillUp levels (*.lvl) | *.lvl"
        End With
        ' A Byte is enough here, as at most 128 cells can hold 1.
        Dim StartCount As Byte = 0 'This loop checks if there are enough red cubes
        For y As Byte = 1 To 8 ' 1 = OK, more than one = FAIL, 0 = FAIL
            For x As Byte = 1 To 16
                If CubesArray(x, y) = "1" Then StartCount += 1
            Next
        Next
        Select Case StartCount
            Case 0
                MessageBox.Show("It looks like you forgot a starting position..." & vbNewLine & "Please re-check your level and make sure you add one 'red cube'.", "FillUp Level Editor - Saving level failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Case Is > 1
                MessageBox.Show("You've been a little bit too enthousiastic with the start positions..." & vbNewLine & "There can only be one start position in a level." & vbNewLine & "Makes sense, right?", "FillUp Level Editor - Saving level failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
        If StartCount = 1 Then 'if everything worked alright, then:
            Dim xStart, yStart As Byte
            ' The save dialog only opens after the start check passes.
            If SFDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then 'savefiledialog = OK
                ' Append False creates or empties the file, and every later write appends to it.
                My.Computer.FileSystem.WriteAllText(SFDialog.FileName, "# " & IO.Path.GetFileName(SFDialog.FileName) & vbNewLine, False) 'write level number (name) to the file
                For y As Byte = 1 To 8
                    For x As Byte = 1 To 16
                        If CubesArray(x, y) = "1" Then xStart = x : yStart = y
                        If x <> 16 Then
                            My.Computer.FileSystem.WriteAllText(SFDialog.FileName, CubesArray(x, y) & ",", True)
                        Else
                            My.Computer.FileSystem.WriteAllText(SFDialog.FileName, CubesArray(x, y), True)
                        End If
                    Next
                    My.Computer.FileSystem.WriteAllText(SFDialog.FileName, vbNewLine, True)
                Next
                ' These are the 1-based column and row of the single start cell, such as "3,2",
                ' with no newline after them.
                My.Computer.FileSystem.WriteAllText(SFDialog.FileName, xStart & "," & yStart, True)
                Me.Text = "FillUp Level Editor - " & IO.Path.GetFileName(SFDialog.FileName) 'change the form's name
            End If

        End If
    End Sub

    Private Sub BorderToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BorderToolStripMenuItem.Click
        For y As Byte = 1 To 8
            For x As Byte = 1 To 16
                ' Rows 1 and 8 and columns 1 and 16 become obstacles, while inner cells keep their
                ' values, including a start cell.
                If y = 1 Or y = 8 Then CubesArray(x, y) = "2"
                CubesArray(1, y) = "2"
                CubesArray(16, y) = "2"
            Next
        Next
        DisplayCubesArray()
    End Sub

    Private Sub EmptyFieldToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EmptyFieldToolStripMenuItem.Click
        For y As Byte = 1 To 8
            For x As Byte = 1 To 16
                CubesArray(x, y) = "0"
            Next
        Next
        DisplayCubesArray()
    End Sub

    Private Sub FilledFieldToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FilledFieldToolStripMenuItem.Click
        For y As Byte = 1 To 8
            For x As Byte = 1 To 16
                CubesArray(x, y) = "2"
            Next
        Next
        DisplayCubesArray()
    End Sub

End Class
