Imports FillUpLevelEditor

Public Class FillUpTests
    Inherits EditorTests(Of Form1)

    ''' <summary>
    ''' The tools list the free, start and obstacle buttons in palette order, so Gray, Red and Black
    ''' read as 0, 1 and 2.
    ''' </summary>
    Public Sub New()
        MyBase.New("FillUp Level Editor", 16, 8, {Color.Gray, Color.Red, Color.Black},
                   {"TSBtn_free", "TSBtn_user", "TSBtn_obstacle"},
                   {"BorderToolStripMenuItem", "EmptyFieldToolStripMenuItem", "FilledFieldToolStripMenuItem"})
    End Sub

    <Fact>
    Public Sub PaintSetsTheClickedCellToThePickedTool()
        Using form = Ui.Show(Of Form1)()
            ' With no tool picked yet, a click leaves the board unchanged.
            Ui.ClickCell(form, 1)
            Assert.Equal(Empty, Board(form))

            Ui.Press(form, "TSBtn_user")
            ' Cell 19 is column 3 of row 2 on the 16-wide board.
            Ui.ClickCell(form, 19)
            Ui.Press(form, "TSBtn_obstacle")
            ' Cells 16 and 128 end rows 1 and 8, and cell 17 starts row 2 and is set back to free
            ' below.
            Ui.ClickCell(form, 16)
            Ui.ClickCell(form, 17)
            Ui.ClickCell(form, 128)
            Ui.Press(form, "TSBtn_free")
            Ui.ClickCell(form, 17)
            Assert.Equal(Ui.Mark(Ui.Mark(Empty, "1"c, New Point(3, 2)), "2"c, New Point(16, 1), New Point(16, 8)), Board(form))
        End Using
    End Sub

    <Fact>
    Public Sub SaveNeedsExactlyOneStartAndWritesALevelThatOpensBack()
        Using form = Ui.Show(Of Form1)()
            Assert.Equal({"It looks like you forgot a starting position..."}, SaveMessages(form))
            Ui.Press(form, "TSBtn_user")
            Ui.ClickCell(form, 19)
            Ui.ClickCell(form, 20)
            ' Two start cells, (3,2) and (4,2), give the too-many message instead.
            Assert.Equal({"You've been a little bit too enthousiastic with the start positions..."}, SaveMessages(form))

            Ui.Press(form, "TSBtn_free")
            Ui.ClickCell(form, 20)
            Ui.Press(form, "TSBtn_obstacle")
            Ui.ClickCell(form, 16)
            SaveAndOpenBack(form, "3,2")
        End Using
    End Sub
End Class
