''' <summary>
''' The jobs that both editors share, run on an editor's Form1 as a user runs them. FillUpTests and
''' SlideTests add what each editor does its own way: painting and the checks before a save.
''' </summary>
Public MustInherit Class EditorTests(Of TForm As {Form, New})
    ''' <summary>
    ''' Editor name as the title bar shows it, before " - " and the level's file name or New.
    ''' </summary>
    Private ReadOnly Title As String
    Private ReadOnly Width, Height As Integer
    ''' <summary>
    ''' Colors of the tools in the order of Tools; a cell's index in this array is the digit that
    ''' Board and the level file give that cell.
    ''' </summary>
    Private ReadOnly Palette As Color()
    Private ReadOnly Tools, Presets As String()
    Protected ReadOnly Empty, Filled As String()

    ''' <param name="presets">The names of the Border, Empty field and Filled field menu items.</param>
    Protected Sub New(title As String, width As Integer, height As Integer, palette As Color(), tools As String(), presets As String())
        Me.Title = title
        Me.Width = width
        Me.Height = height
        Me.Palette = palette
        Me.Tools = tools
        Me.Presets = presets
        ' For a 16 by 8 board, Empty is eight rows of sixteen 0s, and Filled is the same in 2s,
        ' the obstacle color's index.
        Empty = Enumerable.Repeat(New String("0"c, width), height).ToArray()
        Filled = Enumerable.Repeat(New String("2"c, width), height).ToArray()
    End Sub

    Protected Function Board(form As Form) As String()
        Return Ui.Board(form, Width, Height, Palette)
    End Function

    Protected Sub Open(form As Form, path As String)
        ' The Answers timer types path into the open dialog and presses Open while the modal
        ' dialog is up.
        Using New Answers("Open", path)
            Ui.Press(form, "TSBtn_open")
        End Using
    End Sub

    <Fact>
    Public Sub StartShowsANewEmptyBoardAndTheToolColors()
        ' Declared outside the lambda because the form closes once inspect returns, so its values
        ' are copied out while it is shown.
        Dim shownTitle As String = Nothing, rows As String() = Nothing, colors As Integer() = Nothing
        Ui.RunProgram(Of TForm)(Sub(form)
                                    shownTitle = form.Text
                                    rows = Board(form)
                                    colors = Ui.ToolColors(form, Tools)
                                End Sub)
        Assert.Equal(Title & " - New", shownTitle)
        Assert.Equal(Empty, rows)
        ' Each tool button's picture must show its palette color, in palette order, which is the
        ' order Board uses to read cells.
        Assert.Equal(Palette.Select(Function(c) c.ToArgb()), colors)
    End Sub

    <Fact>
    Public Sub NewLevelClearsOnlyWhenConfirmed()
        Using form = Ui.Show(Of TForm)()
            ' A filled level is opened first so that clearing shows in both the title and the
            ' board.
            Open(form, Ui.WriteLevel("walls.lvl", Filled, "1,1"))
            Using answers As New Answers("No")
                Ui.Press(form, "TSBtn_new")
                Assert.StartsWith("Are you sure you want to create a new level?", answers.Shown.Single())
            End Using
            Assert.Equal(Title & " - walls.lvl", form.Text)
            Assert.Equal(Filled, Board(form))

            Using New Answers("Yes")
                Ui.Press(form, "TSBtn_new")
            End Using
            Assert.Equal(Title & " - New", form.Text)
            Assert.Equal(Empty, Board(form))
        End Using
    End Sub

    <Fact>
    Public Sub OpenShowsTheChosenLevelWhileCancelOrADamagedFileChangesNothing()
        Dim rows = Ui.Mark(Ui.Mark(Empty, "2"c, New Point(1, 1), New Point(Width, Height)), "1"c, New Point(5, 3))
        Dim path = Ui.WriteLevel("corners.lvl", rows, "5,3")
        Using form = Ui.Show(Of TForm)()
            Using New Answers("Cancel")
                Ui.Press(form, "TSBtn_open")
            End Using
            Assert.Equal(Title & " - New", form.Text)
            Assert.Equal(Empty, Board(form))

            Open(form, path)
            Assert.Equal(Title & " - corners.lvl", form.Text)
            Assert.Equal(rows, Board(form))

            ' One row and an empty start line, which the editor must refuse.
            Dim damaged = Ui.WriteLevel("damaged.lvl", Filled.Take(1).ToArray(), "")
            Using answers As New Answers("Open", damaged)
                Ui.Press(form, "TSBtn_open")
                ' Last, because Shown first holds the open dialog's title and then the error box.
                Assert.StartsWith("This file isn't a", answers.Shown.Last())
            End Using
            Assert.Equal(Title & " - corners.lvl", form.Text)
            Assert.Equal(rows, Board(form))
            IO.File.WriteAllText(damaged, "") 'the editor has closed the file
        End Using
    End Sub

    ''' <summary>The first line of each message that a save shows, all answered with OK.</summary>
    Protected Shared Function SaveMessages(form As Form) As String()
        Using answers As New Answers("OK")
            Ui.Press(form, "TSBtn_save")
            ' Only the text before the first line feed is kept, trimmed so that a carriage return
            ' or trailing space doesn't break the comparison.
            Return answers.Shown.Select(Function(m) m.Split(ControlChars.Lf)(0).TrimEnd()).ToArray()
        End Using
    End Function

    ''' <summary>
    ''' Saves a level that passes the editor's checks, compares the file with the board and the
    ''' start line that the editor writes, then opens the file back onto a new level.
    ''' </summary>
    Protected Sub SaveAndOpenBack(form As Form, start As String)
        Dim rows = Board(form)
        Dim path = Ui.TempLevel("mine.lvl")
        Using answers As New Answers("Save", path)
            Ui.Press(form, "TSBtn_save")
            ' Only the save dialog may appear. For example, FillUp Level Editor gives the title
            ' Save FillUp level.
            Assert.Equal({"Save " & Title.Replace(" Level Editor", " level")}, answers.Shown)
        End Using
        Assert.Equal(Ui.LevelText("mine.lvl", rows, start), IO.File.ReadAllText(path))
        Assert.Equal(Title & " - mine.lvl", form.Text)

        ' Clearing first means the rows compared below can only have come from the file.
        Using New Answers("Yes")
            Ui.Press(form, "TSBtn_new")
        End Using
        Open(form, path)
        Assert.Equal(rows, Board(form))
    End Sub

    <Fact>
    Public Sub PresetsSetTheBorderOrTheWholeField()
        Using form = Ui.Show(Of TForm)()
            Ui.Press(form, "TSBtn_user")
            ' Cells are numbered along the rows from 1. With Width 16, cell 18 is (2,2) and cell
            ' 32 is (16,2), on the border.
            Ui.ClickCell(form, Width + 2)
            Ui.ClickCell(form, 2 * Width)
            Ui.Press(form, Presets(0))
            Dim inner = "2" & New String("0"c, Width - 2) & "2"
            Dim border = {Filled(0)}.Concat(Enumerable.Repeat(inner, Height - 2)).Concat({Filled(0)}).ToArray()
            ' The Border preset keeps the inner start at (2,2) but paints over the one at
            ' (Width,2).
            Assert.Equal(Ui.Mark(border, "1"c, New Point(2, 2)), Board(form))

            Ui.Press(form, Presets(2))
            Assert.Equal(Filled, Board(form))
            Ui.Press(form, Presets(1))
            Assert.Equal(Empty, Board(form))
        End Using
    End Sub
End Class
