''' <summary>
''' Drives a shown Form1 as the program makes it. Modal boxes and file dialogs are answered from a
''' Windows Forms timer: a file dialog gets the given names typed in, any other box is answered
''' Yes or OK.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' MySettings.Default is read by reflection from Form1's own assembly and is shared by every
    ''' test, so a dirName written in one test stays in memory for later ones unless it is reloaded.
    ''' </summary>
    Private Shared ReadOnly Settings As ApplicationSettingsBase =
        GetType(Form1).Assembly.GetType("TextView.My.MySettings").GetProperty("Default").GetValue(Nothing)
    ''' <summary>
    ''' Each test instance gets its own random folder under the temp path, and Dispose deletes it
    ''' along with everything in it.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private form As Form1

    Public Sub New()
        Directory.CreateDirectory(folder)
        ' Mono's file dialog opens on the desktop folder once the last one it used is gone.
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Takes off the quit message that Application.Exit posts, which would end the next dialog.
        Application.DoEvents()
        ' Tests that close or quit the form have already disposed it, so it is disposed here only
        ' if it is still alive.
        If form IsNot Nothing AndAlso Not form.IsDisposed Then form.Dispose()
        Directory.Delete(folder, True)
    End Sub

    Private Sub Open()
        form = New Form1()
        form.Show()
    End Sub

    ''' <summary>
    ''' The parent folder is made first, so a name such as sub\b.txt works; the full path is
    ''' returned for the dialogs to type in.
    ''' </summary>
    Private Function MakeFile(name As String, content As Byte()) As String
        Dim fileName As String = Path.Combine(folder, name)
        Directory.CreateDirectory(Path.GetDirectoryName(fileName))
        File.WriteAllBytes(fileName, content)
        Return fileName
    End Function

    Private Function MakeFile(name As String, content As String) As String
        ' Encoding.Default gives one byte per character for the ASCII text the tests use.
        Return MakeFile(name, Encoding.Default.GetBytes(content))
    End Function

    Private Function Ctl(name As String) As Object
        ' The search goes through nested containers and takes the first match, so an unknown name
        ' throws. The result is an Object, so tests can set Text, Checked or SelectedIndex
        ' late-bound.
        Return form.Controls.Find(name, True)(0)
    End Function

    Private Function Item(name As String) As ToolStripItem
        Dim items = CType(Ctl("ToolStrip1"), ToolStrip).Items
        ' A name missing from the toolbar gives Nothing, and the search then falls back to the
        ' text view's context menu.
        Return If(items(name), CType(Ctl("RichTextBox1"), RichTextBox).ContextMenuStrip.Items(name))
    End Function

    Private Function Field(name As String) As FieldInfo
        ' Private instance fields of Form1 are reached by name, to read or force state that no
        ' control shows.
        Return GetType(Form1).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance)
    End Function

    ''' <summary>Runs the job and returns the captions of the boxes that it opened.</summary>
    Private Function Answer(job As Action, ParamArray fileNames As String()) As List(Of String)
        Dim captions As New List(Of String)
        ' A Windows Forms timer ticks on the UI thread, so its ticks still run while the job is
        ' blocked inside a modal loop. The timer is disposed once the job returns, so later boxes
        ' go unanswered.
        Using timer As New Timer() With {.Interval = 100}
            AddHandler timer.Tick,
                Sub()
                    ' Only the topmost box is answered, as a user would: a file dialog can open a box of its own.
                    Dim box As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault()
                    ' If the form itself is topmost, no box is open yet.
                    If box Is Nothing OrElse box Is form Then Exit Sub
                    ' A box can stay open across several ticks, so each caption is recorded once,
                    ' in the order the boxes appeared.
                    If Not captions.Contains(box.Text) Then captions.Add(box.Text)
                    Dim buttons = box.Controls.OfType(Of Button)()
                    ' A file dialog is recognised by its editable file-name combo box.
                    Dim nameBox = box.Controls.OfType(Of ComboBox)().FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                    If nameBox IsNot Nothing Then
                        ' Each name is quoted and the names are joined with spaces, so {a, b} is
                        ' typed as "a" "b" to pick several files at once.
                        nameBox.Text = String.Join(" ", fileNames.Select(Function(n) """" & n & """"))
                        ' The click on Open or Save is queued with BeginInvoke, so it runs after
                        ' this Tick handler returns rather than inside it.
                        box.BeginInvoke(New Action(AddressOf buttons.First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick))
                    Else
                        ' Setting DialogResult closes the modal box: Yes where the box has a Yes
                        ' button, otherwise OK.
                        box.DialogResult = If(buttons.Any(Function(b) b.Text = "Yes"), DialogResult.Yes, DialogResult.OK)
                    End If
                End Sub
            timer.Start()
            job()
        End Using
        Return captions
    End Function

    Private Sub AddFiles(ParamArray fileNames As String())
        Answer(Sub() Item("btnAddfile").PerformClick(), fileNames)
    End Sub

    Private Function Show(fileName As String) As String
        AddFiles(fileName)
        ' AddFiles appends, so the file just added is the last item, and selecting it puts its
        ' contents in the view.
        Ctl("lstFiles").SelectedIndex = Ctl("lstFiles").Items.Count - 1
        Return Ctl("RichTextBox1").Text
    End Function

    Private Function Lines(text As String) As String()
        ' Splitting on CR and LF and dropping empty entries makes LF, CRLF and blank lines compare
        ' alike.
        Return text.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    <Fact>
    Public Sub StartOpensTheWindowWithWordsIniAndTheSavedFolder()
        ' The folder is saved and reloaded before the form is made, so the form starts with it.
        Settings("dirName") = folder
        Settings.Save()
        Settings.Reload()
        Open()
        Assert.True(form.Visible)
        Assert.Equal("TextView 1.02", form.Text)
        Assert.Contains("that", CType(Field("wordList").GetValue(form), List(Of String)))
        Assert.Equal(folder, Field("dirName").GetValue(form))
    End Sub

    <Fact>
    Public Sub AddFilesListsEachPathOnceWithItsFolderAsTooltip()
        Dim first As String = MakeFile("a.txt", "one")
        Dim second As String = MakeFile(Path.Combine("sub", "b.txt"), "two")
        Open()
        AddFiles(first, second)
        ' Adding a path that is already listed must leave the list unchanged.
        AddFiles(first)
        Dim list As ListBox = Ctl("lstFiles")
        Assert.Equal({"a.txt", "b.txt"}, list.Items.Cast(Of String)())
        Dim mouseMove As MethodInfo = GetType(Form1).GetMethod("lstFiles_MouseMove", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim toolTip As ToolTip = GetType(Form1).GetProperty("ToolTip1", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form)
        For index As Integer = 0 To 1
            Dim place As Point = list.GetItemRectangle(index).Location
            ' The handler is invoked directly with a point one pixel inside each item, since no
            ' real mouse moves over the list.
            mouseMove.Invoke(form, {list, New MouseEventArgs(MouseButtons.None, 0, place.X + 1, place.Y + 1, 0)})
            Assert.Equal(Path.GetDirectoryName({first, second}(index)), toolTip.GetToolTip(list))
        Next
    End Sub

    <Fact>
    Public Sub AddFromFolderWalksSubfoldersDepthFirst()
        MakeFile("a.txt", "a")
        MakeFile(Path.Combine("s1", "b.txt"), "b")
        MakeFile(Path.Combine("s1", "deep", "c.txt"), "c")
        MakeFile(Path.Combine("s2", "d.txt"), "d")
        ' dirName is set in memory only; the folder box below gets no names and is answered OK, so
        ' the walk starts from this folder.
        Settings("dirName") = folder
        Open()
        Answer(Sub() Item("btnFromfolder").PerformClick())
        Dim names As List(Of String) = CType(Ctl("lstFiles"), ListBox).Items.Cast(Of String)().ToList()
        Assert.Equal(4, names.Count)
        Assert.Equal("a.txt", names(0))
        ' Depth-first means s1\deep\c.txt comes straight after s1\b.txt, before s2\d.txt.
        Assert.Equal(names.IndexOf("b.txt") + 1, names.IndexOf("c.txt"))
    End Sub

    <Fact>
    Public Sub ClearEmptiesTheListSoTheSameFileCanBeAddedAgain()
        Dim fileName As String = MakeFile("a.txt", "one")
        Open()
        AddFiles(fileName)
        ' Clearing asks first, in a box captioned Confirmation, which is answered Yes.
        Assert.Equal({"Confirmation"}, Answer(Sub() Item("btnClearfiles").PerformClick()))
        Assert.Equal(0, Ctl("lstFiles").Items.Count)
        AddFiles(fileName)
        Assert.Equal(1, Ctl("lstFiles").Items.Count)
    End Sub

    <Fact>
    Public Sub TextViewShowsPlainTextWholeAndTheReadableRunsOfBinary()
        Open()
        Assert.Equal("First line" & vbLf & "second" & vbTab & "line", Show(MakeFile("plain.txt", "First line" & vbLf & "second" & vbTab & "line")))
        Assert.Equal("Plain Text", CType(Ctl("StatusStrip1"), StatusStrip).Items(0).Text)
        ' The bytes are 0, 1, "Hello world", 0, "ABC", 200. Only the eleven-letter run is shown:
        ' the three-letter run ABC is dropped.
        Dim runs As Byte() = New Byte() {0, 1}.Concat(Encoding.ASCII.GetBytes("Hello world")).Concat(New Byte() {0, 65, 66, 67, 200}).ToArray()
        Assert.Equal({"Hello world"}, Lines(Show(MakeFile("runs.bin", runs))))
        Assert.Equal("Binary", CType(Ctl("StatusStrip1"), StatusStrip).Items(0).Text)
        ' A run that reaches the end of the file with no byte after it is still shown.
        Dim runAtEnd As Byte() = New Byte() {0, 1}.Concat(Encoding.ASCII.GetBytes("Hello world at end")).ToArray()
        Assert.Equal({"Hello world at end"}, Lines(Show(MakeFile("end.bin", runAtEnd))))
        Assert.Equal({"[no text]"}, Lines(Show(MakeFile("none.bin", New Byte() {0, 1, 2, 3, &HC8, &HC9}))))
    End Sub

    <Fact>
    Public Sub BinaryOptionShowsTheFileInTheHexView()
        Open()
        ' Checking RadioButton1 switches the view from text to hex.
        Ctl("RadioButton1").Checked = True
        Show(MakeFile("data.bin", New Byte() {0, 1, 2, 65}))
        Assert.True(Ctl("HexBox1").Visible)
        Assert.NotNull(Ctl("HexBox1").ByteProvider)
        Assert.False(Ctl("RichTextBox1").Visible)
    End Sub

    <Fact>
    Public Sub SearchHighlightsMatchesIgnoringCaseAndAnEmptyBoxDoesNothing()
        Open()
        Show(MakeFile("cats.txt", "the cat sat on a cat"))
        Dim view As RichTextBox = Ctl("RichTextBox1")
        Ctl("TextBox1").Text = "CAT"
        Ctl("Button12").PerformClick()
        ' "CAT" matches "cat", so the case is ignored.
        Assert.Equal(Color.Yellow, view.SelectionBackColor)
        Ctl("TextBox1").Text = "dog"
        Ctl("Button12").PerformClick()
        Assert.Equal(view.BackColor, view.SelectionBackColor)
        Ctl("RadioButton1").Checked = True
        Item("ToolStripMenuItem3").PerformClick()
        ' With the hex view showing, a search with an empty box must leave that view in place.
        Ctl("TextBox1").Text = ""
        Ctl("Button12").PerformClick()
        Assert.True(Ctl("HexBox1").Visible)
    End Sub

    <Fact>
    Public Sub WordsCountsMostFrequentFirstWithoutStopWordsShortWordsOrDigits()
        Open()
        ' With nothing shown yet, counting words opens one box with an empty caption.
        Assert.Equal({""}, Answer(Sub() Item("ToolStripMenuItem7").PerformClick()))
        Show(MakeFile("words.txt", "That apple, that Apple and THAT apple. Banana banana cherry mp3s 2024 the cat."))
        Item("ToolStripMenuItem7").PerformClick()
        ' Case is folded, so apple counts 3. The and that are dropped, cat is too short, and mp3s
        ' and 2024 contain digits. The rest is ordered by count, highest first.
        Assert.Equal({"3  apple", "2  banana", "1  cherry"}, Lines(Ctl("RichTextBox1").Text))
    End Sub

    <Fact>
    Public Sub GetFilesListsTheNamesFoundSortedAndOnce()
        Open()
        Dim refs As String = MakeFile("refs.bin", "load C:\Tools\run.exe then readme.txt, (notes.doc) and README.TXT end." & vbNullChar)
        ' Commas, parentheses and the trailing dot are stripped. readme.txt and README.TXT count
        ' once, as README.TXT, and the list is sorted ignoring case.
        Assert.Equal({"C:\Tools\run.exe", "notes.doc", "README.TXT"}, Lines(form.GetFiles(refs)))
        ' Opening the file with FileShare.None succeeds only if GetFiles has closed its handle.
        File.Open(refs, FileMode.Open, FileAccess.ReadWrite, FileShare.None).Dispose()
        Assert.Equal({"[no files]"}, Lines(form.GetFiles(MakeFile("none.txt", "no names here"))))
        Show(refs)
        ' With the shown file deleted, the menu action must report the path in the view and enable
        ' the list again.
        File.Delete(refs)
        Item("ToolStripMenuItem4").PerformClick()
        Assert.Contains(refs, Ctl("RichTextBox1").Text)
        Assert.True(Ctl("lstFiles").Enabled)
    End Sub

    <Fact>
    Public Sub SelectAllAndCopyPutTheShownTextOnTheClipboard()
        Open()
        Show(MakeFile("copy.txt", "copy me"))
        Item("ToolStripMenuItem1").PerformClick()
        Assert.Equal("copy me", Ctl("RichTextBox1").SelectedText)
        Item("ToolStripMenuItem2").PerformClick()
        Assert.Equal("copy me", Clipboard.GetText())
    End Sub

    <Fact>
    Public Sub SaveWritesTheShownTextToATextFile()
        Open()
        Show(MakeFile("in.txt", "saved words"))
        Dim target As String = Path.Combine(folder, "out.txt")
        ' The Save dialog is answered with the full target path typed in.
        Answer(Sub() Item("ToolStripMenuItem5").PerformClick(), target)
        Assert.Equal("saved words", File.ReadAllText(target))
    End Sub

    <Fact>
    Public Sub ClosingIsRefusedWhileBusyThenSavesTheFolderAndEnds()
        Open()
        ' Setting isBusy stands for a running job: the close is refused and the job is flagged to
        ' cancel.
        Field("isBusy").SetValue(form, True)
        form.Close()
        Assert.True(form.Visible)
        Assert.True(Field("isCancelled").GetValue(form))
        Field("isBusy").SetValue(form, False)
        Field("dirName").SetValue(form, folder)
        Dim saves As Integer = 0
        Dim counter As SettingsSavingEventHandler =
            Sub()
                saves += 1
                ' More than two saves means closing keeps re-entering its save, and the exception
                ' stops the test instead of letting it loop.
                If saves > 2 Then Throw New InvalidOperationException("closing saves again and again")
            End Sub
        AddHandler Settings.SettingsSaving, counter
        Try
            form.Close()
        Finally
            ' The handler comes off even when Close throws, since Settings outlives this test.
            RemoveHandler Settings.SettingsSaving, counter
        End Try
        Assert.True(form.IsDisposed)
        Settings.Reload()
        Assert.Equal(folder, Settings("dirName"))
    End Sub

    <Fact>
    Public Sub ExitAskedAndAnsweredYesSavesTheFolderAndEnds()
        Open()
        Field("dirName").SetValue(form, folder)
        ' Quitting asks in a box captioned Confirmation, answered Yes, and the form then saves
        ' dirName and is disposed.
        Assert.Equal({"Confirmation"}, Answer(Sub() Item("btnQuit").PerformClick()))
        Assert.True(form.IsDisposed)
        Settings.Reload()
        Assert.Equal(folder, Settings("dirName"))
    End Sub
End Class
