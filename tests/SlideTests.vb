Imports SlideLevelEditor

Public Class SlideTests
    Inherits EditorTests(Of Form1)

    Public Sub New()
        ' Four tools in palette order: free 0, start 1, obstacle 2 and finish 3.
        MyBase.New("Slide Level Editor", 20, 11, {Color.Gray, Color.FromArgb(255, 255, 156, 8), Color.Black, Color.FromArgb(255, 255, 132, 24)},
                   {"TSBtn_free", "TSBtn_user", "TSBtn_obstacle", "TSBtn_finish"},
                   {"BorderToolStripMenuItem", "EmptyToolStripMenuItem", "FilledToolStripMenuItem"})
    End Sub

    <Fact>
    Public Sub PaintSetsTheClickedTileToThePickedTool()
        Using form = Ui.Show(Of Form1)()
            Ui.ClickCell(form, 1)
            Assert.Equal(Empty, Board(form))

            Ui.Press(form, "TSBtn_user")
            ' On the 20-wide board, cell 21 is (1,2), cells 20 and 40 end rows 1 and 2, and cell
            ' 220 is the last cell, (20,11).
            Ui.ClickCell(form, 21)
            Ui.Press(form, "TSBtn_obstacle")
            Ui.ClickCell(form, 20)
            Ui.ClickCell(form, 40)
            Ui.Press(form, "TSBtn_finish")
            Ui.ClickCell(form, 220)
            Ui.Press(form, "TSBtn_free")
            ' Freeing cell 40 takes back the obstacle at (20,2), so only (20,1) stays black.
            Ui.ClickCell(form, 40)
            Assert.Equal(Ui.Mark(Ui.Mark(Ui.Mark(Empty, "1"c, New Point(1, 2)), "2"c, New Point(20, 1)), "3"c, New Point(20, 11)), Board(form))
        End Using
    End Sub

    <Fact>
    Public Sub SaveNeedsOneStartAndOneFinishAndWritesALevelThatOpensBack()
        Const NoStart = "It looks like you forgot a starting position..."
        Const ManyStarts = "You've been a little bit too enthousiastic with the start positions..."
        Const NoFinish = "How do people will finish your level without a finish position?!"
        Const ManyFinishes = "More than one finish position?"
        Using form = Ui.Show(Of Form1)()
            ' Both checks run on one save, and the start message comes before the finish one.
            Assert.Equal({NoStart, NoFinish}, SaveMessages(form))
            Ui.Press(form, "TSBtn_user")
            Ui.ClickCell(form, 23)
            Ui.ClickCell(form, 24)
            Ui.Press(form, "TSBtn_finish")
            Ui.ClickCell(form, 219)
            Ui.ClickCell(form, 220)
            ' Starts at (3,2) and (4,2) and finishes at (19,11) and (20,11) give both too-many
            ' messages.
            Assert.Equal({ManyStarts, ManyFinishes}, SaveMessages(form))
            Ui.Press(form, "TSBtn_free")
            Ui.ClickCell(form, 24)
            Ui.ClickCell(form, 219)
            Ui.ClickCell(form, 220)
            ' One start is left and both finishes are freed, so only the finish check fails.
            Assert.Equal({NoFinish}, SaveMessages(form))

            Ui.Press(form, "TSBtn_finish")
            Ui.ClickCell(form, 200)
            Ui.Press(form, "TSBtn_obstacle")
            Ui.ClickCell(form, 1)
            SaveAndOpenBack(form, "2,1")
        End Using
    End Sub
End Class
