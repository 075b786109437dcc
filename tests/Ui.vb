<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives an editor's form as a user does: it presses toolbar items, clicks board cells and
''' answers the message boxes and file dialogs that Mono's Windows Forms shows.
''' </summary>
Module Ui
    ''' <summary>Shows a new form, which runs its Load handler and draws the board.</summary>
    Function Show(Of T As {Form, New})() As T
        Dim form As New T
        form.Show()
        Return form
    End Function

    ''' <summary>Clicks a toolbar button or a Presets menu item by its name.</summary>
    Sub Press(form As Form, name As String)
        Dim items = form.Controls.OfType(Of ToolStrip)().Single().Items.Cast(Of ToolStripItem)()
        Dim menus = items.OfType(Of ToolStripDropDownItem)().SelectMany(Function(m) m.DropDownItems.Cast(Of ToolStripItem)())
        items.Concat(menus).Single(Function(i) i.Name = name).PerformClick()
    End Sub

    ''' <summary>Raises the Click event of cell Cubes<i>number</i>, as a mouse click on it does.</summary>
    Sub ClickCell(form As Form, number As Integer)
        Dim onClick = GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        onClick.Invoke(form.Controls("Cubes" & number), {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Reads the board as rows of digits, each the index in palette of the cell's color, so that a
    ''' row reads as the level file stores it without its commas.
    ''' </summary>
    Function Board(form As Form, width As Integer, height As Integer, palette As Color()) As String()
        Return Enumerable.Range(0, height).Select(
            Function(y) String.Concat(Enumerable.Range(1, width).Select(
                Function(x) Array.FindIndex(palette, Function(c) c.ToArgb() = form.Controls("Cubes" & (width * y + x)).BackColor.ToArgb())))).ToArray()
    End Function

    Function TempLevel(name As String) As String
        Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString())
        IO.Directory.CreateDirectory(folder)
        Return IO.Path.Combine(folder, name)
    End Function

    ''' <summary>A level file's text as both editors save it: its name, the board and the start line.</summary>
    Function LevelText(name As String, rows As String(), start As String) As String
        Return "# " & name & vbCrLf & String.Concat(rows.Select(Function(r) String.Join(",", r.Select(Function(c) c.ToString())) & vbCrLf)) & start
    End Function

    Function WriteLevel(name As String, rows As String(), start As String) As String
        Dim path = TempLevel(name)
        IO.File.WriteAllText(path, LevelText(name, rows, start))
        Return path
    End Function

    ''' <summary>Copies the rows with the given 1-based (x, y) cells set to value.</summary>
    Function Mark(rows As String(), value As Char, ParamArray cells As Point()) As String()
        Dim marked = rows.Select(Function(r) r.ToCharArray()).ToArray()
        For Each cell In cells
            marked(cell.Y - 1)(cell.X - 1) = value
        Next
        Return marked.Select(Function(r) New String(r)).ToArray()
    End Function

    ''' <summary>
    ''' Starts the editor as the program does, through its entry point, hands the main form to
    ''' inspect once it is shown and then closes it, which ends the program.
    ''' </summary>
    Sub RunProgram(Of T As Form)(inspect As Action(Of T))
        Dim ticker As New Timer With {.Interval = 100}
        AddHandler ticker.Tick,
            Sub()
                ticker.Stop()
                Dim main = Application.OpenForms.OfType(Of T)().Single()
                inspect(main)
                main.Close()
            End Sub
        ticker.Start()
        GetType(T).Assembly.EntryPoint.Invoke(Nothing, {New String() {}})
        ticker.Dispose()
    End Sub

    Function ToolColors(form As Form, ParamArray names As String()) As Integer()
        Dim strip = form.Controls.OfType(Of ToolStrip)().Single()
        Return names.Select(Function(n) DirectCast(strip.Items(n).Image, Bitmap).GetPixel(8, 8).ToArgb()).ToArray()
    End Function
End Module

''' <summary>
''' While it lives, answers each dialog that opens: types the file name into a file dialog, then
''' presses the button with the given text, or OK on a message box that lacks it. Shown lists each
''' message box's message, or the title of a file dialog.
''' </summary>
Class Answers
    Implements IDisposable
    Public ReadOnly Shown As New List(Of String)
    Private ReadOnly Answered As New HashSet(Of Form)
    Private ReadOnly Ticker As New Timer With {.Interval = 50}

    Sub New(button As String, Optional fileName As String = Nothing)
        AddHandler Ticker.Tick,
            Sub()
                For Each dialog In Application.OpenForms.OfType(Of Form)().Where(Function(f) f.Modal AndAlso Not Answered.Contains(f)).ToList()
                    Answered.Add(dialog)
                    Dim message = dialog.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    Shown.Add(If(message Is Nothing, dialog.Text, CStr(message.GetValue(dialog))))
                    Dim nameBox = dialog.Controls.OfType(Of ComboBox)().FirstOrDefault(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown)
                    If nameBox IsNot Nothing Then nameBox.Text = fileName
                    Dim buttons = dialog.Controls.OfType(Of Button)()
                    Dim pressed = If(buttons.FirstOrDefault(Function(b) b.Text = button), buttons.First(Function(b) b.Text = "OK"))
                    pressed.PerformClick()
                Next
            End Sub
        Ticker.Start()
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        Ticker.Dispose()
    End Sub
End Class
