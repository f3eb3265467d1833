' Lets the user collect files into a list and shows the selected one in a hex editor or as text,
' where binary files are reduced to their runs of printable characters. From the text view it can
' highlight a search term, count the words shown, or list the path-like and dotted names found in
' the selected file's raw bytes. Selecting a list item runs Start, ConvertFiles and ShowFile in
' turn, while menu and button handlers call the search, word-count and name-extraction routines.
' Long work runs on the UI thread and shares the isBusy and isCancelled flags: guarded handlers
' refuse to start while isBusy is set, and loops call DoEvents and stop once isCancelled is
' raised.
Imports System.IO
Imports System.Text
Imports Be.Windows.Forms
Imports System.Threading

''' <summary>
''' Main window. The file list is kept in lstFiles and in two 1-based arrays, so list item k maps to
''' filePaths(k + 1) and folderNames(k + 1), and slot 0 is never filled. Long jobs run on the UI
''' thread, call DoEvents and poll isCancelled.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' Set by ShowFile when every byte of the file is printable or in a fixed set of control codes;
    ''' decides between loading the file as plain text and extracting its printable runs.
    ''' </summary>
    Private isAscii As Boolean
    ''' <summary>
    ''' Guards against starting a second job while one runs; while it is set, the close handler
    ''' cancels the job instead of closing.
    ''' </summary>
    Private isBusy As Boolean = False
    ''' <summary>
    ''' Polled by the long loops after DoEvents; set by the Stop and cancel buttons and by a close
    ''' attempt during a job, and reset by each job before it starts.
    ''' </summary>
    Private isCancelled As Boolean = False
    ''' <summary>
    ''' True only while ConvertFiles has ShowFile running.
    ''' </summary>
    Private isProcessed As Boolean = False

    'lijst
    Private dirName As String
    ''' <summary>
    ''' Full path of each list entry, 1-based; a path already here is not added again.
    ''' </summary>
    Private filePaths As String() = Nothing
    ''' <summary>
    ''' Directory of each entry, same indexing as filePaths, shown as the list tooltip.
    ''' </summary>
    Private folderNames As String() = Nothing
    ''' <summary>
    ''' Lowercased lines of Words.ini that do not start with a semicolon, loaded once at startup;
    ''' GetWordCounts drops any word found here.
    ''' </summary>
    Private ReadOnly wordList As List(Of String) = New List(Of String)()

    ''' <summary>
    ''' While a job runs, the close is refused and the job is asked to stop, so the user must close
    ''' again after it ends; otherwise the last folder is saved to settings.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If isBusy Then
            isCancelled = True
            e.Cancel = True
            Exit Sub
        End If
        With My.Settings
            .dirName = dirName
            .Save()
        End With
        ' Application.Exit raises FormClosing again, with ApplicationExitCall; Mono has no guard
        ' against that nested call, so it is made only for a close of the window.
        If e.CloseReason <> CloseReason.ApplicationExitCall Then Application.Exit()
    End Sub

    ''' <summary>
    ''' Ignored during a job; the busy flag covers only the add itself, since no DoEvents runs
    ''' inside it.
    ''' </summary>
    Private Sub btnAddfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddfile.Click
        If isBusy = True Then Exit Sub
        If openFileDialog1.ShowDialog() = DialogResult.OK Then
            isBusy = True
            addFiles(openFileDialog1.FileNames)
            isBusy = False
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Before each add, fBase equals the number of list items, so the new item gets list index
    ''' fBase and array slot fBase + 1; with two items listed, the next file goes to index 2 and
    ''' slot 3. Each array grows by one slot per added file.
    ''' </summary>
    Private Sub addFiles(ByVal fileNames As String())
        ' Any exception ends the loop; files added before it stay in the list and the arrays.
        Try
            Dim fBase As Integer = lstFiles.Items.Count
            For Each fileName As String In fileNames
                ' Exact, case-sensitive string comparison; slot 0 holds Nothing and matches no
                ' path.
                If filePaths.Contains(fileName) Then Continue For
                Dim kFile As FileInfo = New FileInfo(fileName)
                ReDim Preserve filePaths(fBase + 1)
                ReDim Preserve folderNames(fBase + 1)
                filePaths(fBase + 1) = fileName
                folderNames(fBase + 1) = kFile.DirectoryName
                lstFiles.Items.Add(kFile.Name)
                fBase += 1
            Next
        Catch
        End Try
    End Sub
    Private Sub btnClearfiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearfiles.Click
        If isBusy Then Exit Sub
        If lstFiles.Items.Count <= 0 Then Exit Sub
        If MessageBox.Show("Do you want to clear the list?", "Confirmation", MessageBoxButtons.YesNo,
                                       MessageBoxIcon.Question) = DialogResult.Yes Then
            lstFiles.Items.Clear()
            ' Shrinking to one empty slot keeps the 1-based mapping, so the next file added lands
            ' at list index 0 and slot 1.
            ReDim filePaths(0)
            ReDim folderNames(0)
        Else
            Exit Sub
        End If
    End Sub
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        callWebsite("https://www.home.example/textview.html")
    End Sub

    ''' <summary>
    ''' Hands the address to the shell; a failure is shown in a message box instead of being thrown.
    ''' </summary>
    Private Sub callWebsite(ByVal Url As String)
        Try
            Process.Start(Url)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Could not open website",
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Starts from the last chosen folder, which is saved to settings on close and on exit.
    ''' </summary>
    Private Sub btnFromfolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFromfolder.Click
        If isBusy Then Exit Sub
        With FolderBrowserDialog1
            .SelectedPath = dirName
            If .ShowDialog() = DialogResult.OK Then
                dirName = .SelectedPath
                ' The Finally restores the progress bar, Stop button and busy flag even when the
                ' scan throws or is cancelled.
                Try
                    ProgressBar1.Visible = True
                    btnStop.Enabled = True
                    isBusy = True
                    isCancelled = False
                    addFilesFromFolder(dirName)
                Finally
                    ProgressBar1.Visible = False
                    btnStop.Enabled = False
                    isBusy = False
                End Try
            Else
                Exit Sub
            End If
        End With
    End Sub

    ''' <summary>
    ''' Adds the files of folderPath, then recurses into each subfolder depth-first. DoEvents before
    ''' each subfolder keeps the Stop button responsive, and once isCancelled is set every level
    ''' leaves its loop. Each call has its own Try, so a folder that cannot be listed ends only its
    ''' own call and its parent goes on with the next sibling.
    ''' </summary>
    Private Sub addFilesFromFolder(ByVal folderPath As String)
        Try
            addFiles(Directory.GetFiles(folderPath, "*.*"))
            For Each subfolder As String In Directory.GetDirectories(folderPath)
                My.Application.DoEvents()
                If isCancelled Then Exit For
                addFilesFromFolder(subfolder)
            Next
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Application.Exit then raises FormClosing with ApplicationExitCall, which saves again but
    ''' skips the nested Exit.
    ''' </summary>
    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        If MessageBox.Show("Do you want to exit the application?", "Confirmation", MessageBoxButtons.YesNo,
                                      MessageBoxIcon.Question) = DialogResult.Yes Then
            My.Settings.dirName = dirName
            My.Settings.Save()
            Application.Exit()
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Reached from a selection change and from a menu item; while busy the call is dropped, so a
    ''' selection change during a job does not reload the view.
    ''' </summary>
    Private Sub Start()
        If isBusy Then Exit Sub

        If lstFiles.Items.Count <= 0 Then
            MessageBox.Show("There are no files to show." & vbCrLf &
                                       "Please add files.", "Add files", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        isBusy = True
        ConvertFiles()
        isBusy = False
    End Sub

    Private Sub ConvertFiles()
        isProcessed = True
        ShowFile()
        isProcessed = False
    End Sub

    ''' <summary>
    ''' Only raises the flag; the running loop sees it at its next DoEvents poll and ends itself.
    ''' </summary>
    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        isCancelled = True
        btnStop.Enabled = False
        ProgressBar1.Visible = False
        RichTextBox1.Text = "Cancelled!"
    End Sub

    Private Sub lstFiles_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lstFiles.MouseDoubleClick
        If lstFiles.Items.Count <= 0 Then Exit Sub
        If lstFiles.SelectedIndex < 0 Then Exit Sub
        If e.Button = MouseButtons.Left Then
            ' Opens the file with its associated program; list index k maps to slot k + 1.
            Process.Start(filePaths(lstFiles.SelectedIndex + 1))
        End If
    End Sub

    ''' <summary>
    ''' Sets up the views and the 1-based arrays, then loads the stop-word list. The arrays start
    ''' with one empty slot so that addFiles can call Contains and ReDim Preserve on them.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Show()
        Me.Focus()
        dirName = My.Settings.dirName
        RichTextBox1.ContextMenuStrip = ContextMenuStrip1
        HexBox1.Location = New Point(190, 60)
        HexBox1.Size = New Size(830, 545)

        ReDim filePaths(0)
        ReDim folderNames(0)

        'load words.ini
        Using reader As StreamReader = My.Computer.FileSystem.OpenTextFileReader(Application.StartupPath & "\Words.ini")
            While Not reader.EndOfStream
                Dim line As String = reader.ReadLine()
                ' Lines starting with a semicolon are skipped; the rest are stored lowercased to
                ' match the lowercased lookup in GetWordCounts.
                If Not line.StartsWith(";") Then wordList.Add(line.ToLower())
            End While
        End Using

    End Sub

    ''' <summary>
    ''' Shows the folder of the item under the pointer; the tooltip is set only when its text
    ''' changes, not on every mouse move.
    ''' </summary>
    Private Sub lstFiles_MouseMove(sender As Object, e As MouseEventArgs) Handles lstFiles.MouseMove
        Dim index = lstFiles.IndexFromPoint(e.Location)
        If index <> -1 Then
            If index < lstFiles.Items.Count Then
                If ToolTip1.GetToolTip(lstFiles) <> folderNames(index + 1) Then
                    ToolTip1.SetToolTip(lstFiles, folderNames(index + 1))
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The whole file is read into memory first so it can be classified as plain text or binary.
    ''' With RadioButton1 checked it goes to the hex editor; otherwise the text box loads it
    ''' directly when plain, or shows the printable runs from ASCIIrip when binary. A read or
    ''' provider failure leaves a message in the text box and returns early.
    ''' </summary>
    Private Sub ShowFile()

        ' Assumes a selected item; list index k maps to slot k + 1.
        Dim fileName As String = filePaths(lstFiles.SelectedIndex + 1)

        If Not My.Computer.FileSystem.FileExists(fileName) Then
            MessageBox.Show("File Not Found: " & fileName)
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        TextBox1.Text = ""
        RichTextBox1.Clear()
        RichTextBox1.SelectionIndent = 10
        RichTextBox1.SelectionRightIndent = 12
        ToolStripStatusLabel1.Text = ""

        RichTextBox1.Font = New Font("Consolas", 10.2, FontStyle.Regular)

        isAscii = False
        ' Lets the cleared views and wait cursor paint before the read.
        My.Application.DoEvents()

        Dim ext As String = LCase(Path.GetExtension(fileName).TrimStart("."c))

        'binaire file

        Dim bytes As Byte()

        Try
            bytes = File.ReadAllBytes(fileName)

        Catch ex As Exception
            RichTextBox1.Visible = True
            RichTextBox1.Text = "File locked"
            HexBox1.Visible = False
            Me.Cursor = Cursors.Default
            Exit Sub
        End Try
        ' Smaller of the last byte index and 99: a 5-byte file gives 4, a 1000-byte file gives 99,
        ' and an empty file gives -1, which skips both views and the status text.
        Dim byteCount As Integer = Math.Min(bytes.Length - 1, 99)

        If byteCount > -1 Then

            ' TakeWhile counts the leading bytes that are in codes 32 to 127 or the fixed control
            ' set, so the count equals the length only when every byte of the whole file
            ' qualifies; one other byte anywhere marks it binary.
            isAscii = bytes.TakeWhile(Function(b As Byte) (b >= 32 AndAlso b <= 127) OrElse {2, 4, 7, 8, 9, 10, 12, 13, 16, 18, 26, 27, 29}.Contains(b)).Count() = bytes.Length


            If isAscii Then
                ToolStripStatusLabel1.Text = "Plain Text"
            Else
                ToolStripStatusLabel1.Text = "Binary"
            End If

            If RadioButton1.Checked Then
                Try
                    ' The ?. makes a missing provider a no-op, and a provider that supports
                    ' IDisposable is disposed before the new one is attached.
                    TryCast(HexBox1.ByteProvider, IDisposable)?.Dispose()
                    Dim dynamicByteProvider As New DynamicFileByteProvider(fileName, True)
                    HexBox1.ByteProvider = dynamicByteProvider
                    HexBox1.Visible = True
                    RichTextBox1.Visible = False
                Catch ex As Exception
                    RichTextBox1.Visible = True
                    HexBox1.Visible = False

                    RichTextBox1.Text = "Access denied"
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End Try
            Else
                RichTextBox1.Visible = True
                HexBox1.Visible = False
                RichTextBox1.SelectionStart = 0
                RichTextBox1.SelectionLength = byteCount
                ' Plain files load as they are; binary files are reduced to their printable runs
                ' longer than four characters.
                If isAscii Then
                    RichTextBox1.LoadFile(fileName, RichTextBoxStreamType.PlainText)
                Else 'non directly readable ascii file
                    RichTextBox1.Text = ASCIIrip(fileName)
                End If
            End If
        End If

        Me.Cursor = Cursors.Default
        bytes = Nothing
    End Sub

    Private Sub lstFiles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstFiles.SelectedIndexChanged
        ' Each selection change shows the new file, unless a job is running.
        Start()
    End Sub

    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        RichTextBox1.SelectAll()
        RichTextBox1.Focus()
    End Sub

    Private Sub ToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem2.Click
        RichTextBox1.Copy()
    End Sub

    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click

        PrepareSearch()

    End Sub
    ''' <summary>
    ''' Empty search text does nothing. Otherwise the hex view gives way to the text view, and the
    ''' list, search controls and three job menu items stay disabled while HighlightText runs, then
    ''' are restored.
    ''' </summary>
    Private Sub PrepareSearch()

        If String.IsNullOrEmpty(TextBox1.Text) Then
            Exit Sub
        End If
        isCancelled = False
        HexBox1.Visible = False
        RichTextBox1.Visible = True
        isBusy = True
        ToggleControls(False)
        ToolStripMenuItem3.Enabled = False
        ToolStripMenuItem4.Enabled = False
        ToolStripMenuItem7.Enabled = False
        HighlightText(RichTextBox1, TextBox1.Text)
        ToggleControls(True)
        ToolStripMenuItem3.Enabled = True
        ToolStripMenuItem4.Enabled = True
        ToolStripMenuItem7.Enabled = True
        isBusy = False
        If isCancelled Then RichTextBox1.Text = $"CANCELLED!{vbCrLf}{vbCrLf}{RichTextBox1.Text}"
    End Sub

    ''' <summary>
    ''' Enables or disables the fixed set of controls from which another job could be started.
    ''' </summary>
    Private Sub ToggleControls(isEnabled As Boolean)
        For Each ctl As Control In {lstFiles, gbProgressbar, TextBox1, Button12, ToolStrip1, RadioButton1, RadioButton2}
            ctl.Enabled = isEnabled
        Next
    End Sub

    Private Sub TextBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Enter Then
            PrepareSearch()
        End If
    End Sub

    ''' <summary>
    ''' Clears old highlighting by resetting the whole text's background, then walks the matches
    ''' with Find. RichTextBoxFinds.None makes the search case-insensitive and not limited to whole
    ''' words. Each search resumes just past the previous match, so matches never overlap: searching
    ''' 'aa' in 'aaaa' colours positions 0-1 and 2-3 only.
    ''' </summary>
    Private Sub HighlightText(rtb As RichTextBox, searchText As String)
        If String.IsNullOrEmpty(searchText) Then Exit Sub

        ' Clear existing highlighting
        rtb.SelectAll()
        rtb.SelectionBackColor = rtb.BackColor
        rtb.Select(0, 0) ' Deselect

        Dim startIndex As Integer = 0
        Dim highlightColor As Color = Color.Yellow
        While startIndex < rtb.TextLength
            startIndex = rtb.Find(searchText, startIndex, RichTextBoxFinds.None)
            ' Find returns -1 when no further match exists.
            If startIndex = -1 Then Exit While

            rtb.SelectionStart = startIndex
            rtb.SelectionLength = searchText.Length
            rtb.SelectionBackColor = highlightColor

            startIndex += searchText.Length ' Move past the last found instance
        End While

        rtb.Select(0, 0) ' Deselect the last highlighted word
    End Sub

    Private Sub ToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem3.Click
        Start()
    End Sub

    ''' <summary>
    ''' Replaces the text view with word counts of whatever text it currently shows, not of the file
    ''' on disk.
    ''' </summary>
    Private Sub ToolStripMenuItem7_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem7.Click
        If lstFiles.SelectedItem Is Nothing Then
            MessageBox.Show("Please select a file.")
            Exit Sub
        End If
        ' Reset before each job so an earlier cancel does not end this one at once.
        isCancelled = False
        HexBox1.Visible = False
        RichTextBox1.Visible = True
        ToolStripStatusLabel1.Text = ""
        isBusy = True
        ToggleControls(False)
        ToolStripMenuItem3.Enabled = False
        ToolStripMenuItem4.Enabled = False
        ToolStripMenuItem7.Enabled = False
        RichTextBox1.SelectionIndent = 10
        RichTextBox1.SelectionRightIndent = 12

        RichTextBox1.Text = CountWords()

        ' Hides the cancel button that GetWordCounts shows once counting takes over a second.
        Button10.Visible = False
        ToggleControls(True)
        ToolStripMenuItem3.Enabled = True
        ToolStripMenuItem4.Enabled = True
        ToolStripMenuItem7.Enabled = True
        isBusy = False
        If isCancelled Then RichTextBox1.Text = "CANCELLED!" & vbCrLf & vbCrLf & RichTextBox1.Text
        RichTextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Builds one line per distinct word, count first, two spaces, then the word, most frequent
    ''' first; 'cats' seen three times gives '3  cats'. DoEvents runs every 100 lines so a cancel
    ''' can end the loop with a partial list. The text is read before GetWordCounts overwrites the
    ''' view with Loading.
    ''' </summary>
    Function CountWords() As String
        Dim str As String = RichTextBox1.Text

        Dim wordCounts = GetWordCounts(str)

        Dim sortedEntries = SortWordCounts(wordCounts)

        Dim content As StringBuilder = New StringBuilder()

        ' Counter and interval for event handling
        Dim counter As Integer = 0
        Dim interval As Integer = 100

        For Each kvp In sortedEntries
            content.Append(kvp.Value.ToString())
            content.Append("  ")
            content.Append(kvp.Key)
            content.AppendLine()

            counter += 1
            If counter Mod interval = 0 Then
                My.Application.DoEvents()
            End If

            If isCancelled Then
                Exit For
            End If
        Next

        CountWords = content.ToString
        btnStop.Visible = True
    End Function

    Private Function SortWordCounts(wordCounts As Dictionary(Of String, Integer)) _
    As List(Of KeyValuePair(Of String, Integer))
        Dim entries = wordCounts.ToList()
        ' OrderByDescending is stable, so words with equal counts keep the order in which the
        ' dictionary yielded them.
        Dim sortedEntries = entries.OrderByDescending(Function(kvp) kvp.Value).ToList()
        Return sortedEntries
    End Function

    ''' <summary>
    ''' Control codes 0 to 31 and punctuation codes 33-47, 58-64, 91-96 and 123-126 become spaces,
    ''' except codes 35 to 38, which stay inside words. A word is then dropped if it is a stop word,
    ''' has a character above code 126, contains a digit, or is under four characters. For example
    ''' 'Cats, cats and 2cats' counts cats twice, if not a stop word, since 'and' is too short and
    ''' '2cats' has a digit.
    ''' </summary>
    Private Function GetWordCounts(sText As String) As Dictionary(Of String, Integer)
        Dim wordCounts As New Dictionary(Of String, Integer)()

        ' Flags for codes 0 to 128; only codes marked 1 are spared by the punctuation passes
        ' below. New elements are already 0, so the loops that write 0 leave them as they were.
        Dim keepChar(128) As Short

        RichTextBox1.Text = "Loading..."
        My.Application.DoEvents()
        Thread.Sleep(500)
        Me.ActiveControl = StatusStrip1

        ' Replaced as a pair first, so each line break becomes one space rather than two.
        sText = Replace(sText, vbNewLine, " ")

        For i As Integer = 33 To 47
            keepChar(i) = 0
        Next

        keepChar(35) = 1
        keepChar(36) = 1
        keepChar(37) = 1
        keepChar(38) = 1

        For i As Integer = 58 To 64
            keepChar(i) = 0
        Next

        For i As Integer = 91 To 96
            keepChar(i) = 0
        Next

        For i As Integer = 123 To 126
            keepChar(i) = 0
        Next

        For i As Integer = 0 To &H1F ' wissen van tekens (0 tot 31)
            sText = Replace(sText, Chr(i), " ")
        Next

        For i As Integer = 33 To 47 'wissen van leestekens
            If keepChar(i) = 0 Then sText = Replace(sText, Chr(i), " ")
        Next

        For i As Integer = 58 To 64 'wissen van leestekens
            If keepChar(i) = 0 Then sText = Replace(sText, Chr(i), " ")
        Next

        For i As Integer = 91 To 96 'wissen van leestekens
            If keepChar(i) = 0 Then sText = Replace(sText, Chr(i), " ")
        Next

        For i As Integer = 123 To 126 'wissen van leestekens
            If keepChar(i) = 0 Then sText = Replace(sText, Chr(i), " ")
        Next


        Dim iStart As Integer
        ' Whole seconds of the time of day, rounded into an Integer; used only to tell when more
        ' than a second has passed.
        iStart = System.DateTime.Now.TimeOfDay.TotalSeconds
        ' Tab, comma, period and semicolon were all replaced with spaces above, so this splits on
        ' spaces; RemoveEmptyEntries drops the gaps left by runs of spaces.
        Dim Words As String() = sText.Split(New [Char]() {" "c, ","c, "."c, ";"c, vbTab},
                            StringSplitOptions.RemoveEmptyEntries)

        For i As Integer = 0 To Words.Length - 1
            ' After the first second, the cancel button is shown and DoEvents runs for every
            ' remaining word so it can be clicked.
            If (DateTime.Now.TimeOfDay.TotalSeconds - iStart) > 1 Then
                Button10.Visible = True : My.Application.DoEvents()
            End If
            If wordList.Contains(Words(i).ToLower()) Then
                ' Rejected words are blanked in place and filtered out in one pass after the loop.
                Words(i) = ""
                Continue For
            End If

            Dim c As Integer = Words(i).Length
            For s As Integer = 1 To c
                Dim h As Integer = Asc(Mid(Words(i), s, 1))
                If h > 126 Then
                    Words(i) = ""
                    Exit For
                End If
            Next s

            'delete numbers
            If Words(i) <> "" Then
                Dim te As Integer = Words(i).Length
                Dim p As String
                For s As Integer = 1 To te
                    p = Mid(Words(i), s, 1)
                    ' String comparison of one character, true only for the digits 0 to 9.
                    If p >= "0" And p <= "9" Then
                        Words(i) = ""
                        Exit For
                    End If
                Next s
            End If

            If Words(i) <> "" Then
                ' Keeps only words of four or more characters.
                If Not Len(Words(i)) >= 4 Then Words(i) = ""
            End If

            If isCancelled Then Exit For
        Next

        'For sorting
        If Not isCancelled Then
            Dim wList = Words.Where(Function(s) Not String.IsNullOrEmpty(s)).ToList()
            Words = wList.ToArray
            For Each word As String In Words
                ' Lowercasing merges case variants, so 'Cats' and 'cats' share one entry.
                Dim lword As String = word.ToLower()
                If wordCounts.ContainsKey(lword) Then
                    wordCounts(lword) += 1
                Else
                    wordCounts(lword) = 1
                End If
                If isCancelled Then
                    Exit For
                End If
            Next
        End If
        ' A cancel at any stage returns an empty dictionary, so CountWords produces no lines.
        If isCancelled Then wordCounts.Clear()
        Return wordCounts
    End Function

    ''' <summary>
    ''' Replaces the text view with the path-like and dotted names found in the raw bytes of the
    ''' selected file.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem4.Click
        If lstFiles.SelectedItem Is Nothing Then
            MessageBox.Show("Please select a file.")
            Exit Sub
        End If
        isCancelled = False
        HexBox1.Visible = False
        RichTextBox1.Visible = True
        ToolStripStatusLabel1.Text = ""
        isBusy = True
        ToggleControls(False)
        ToolStripMenuItem3.Enabled = False
        ToolStripMenuItem4.Enabled = False
        ToolStripMenuItem7.Enabled = False
        RichTextBox1.SelectionIndent = 10
        RichTextBox1.SelectionRightIndent = 12
        RichTextBox1.Text = GetFiles(filePaths(lstFiles.SelectedIndex + 1))
        Button10.Visible = False
        ToggleControls(True)
        ToolStripMenuItem3.Enabled = True
        ToolStripMenuItem4.Enabled = True
        ToolStripMenuItem7.Enabled = True
        isBusy = False
        If isCancelled Then RichTextBox1.Text =
                "CANCELLED!" & vbCrLf & vbCrLf & RichTextBox1.Text
        RichTextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Scans the file in 10000-byte chunks decoded with the system default code page and collects
    ''' tokens around each backslash, then around each period. A token is a run of characters above
    ''' space, bounded on each side by the nearest character at or below space. Tokens are then
    ''' cleaned, those without a letter dropped, duplicates removed case-insensitively, and the rest
    ''' sorted and joined with CRLF. A cancel returns an empty string; finding nothing returns [no
    ''' files].
    ''' </summary>
    Public Function GetFiles(ByVal fileName As String) As String
        Dim i As Integer
        Dim j As Integer
        Dim hasAlnum As Short
        ' Short is enough because a position never exceeds the 10000-character chunk.
        Dim foundPos As Short
        Dim startPos As Integer
        Dim endPos As Integer
        Dim tmp As String
        Dim part As String
        Dim ch As String
        Dim chunk As String
        Dim names As String() = Nothing
        Dim lastIndex As Integer
        Dim totalLen As Integer
        Dim lastLen As Integer
        Dim info As String
        Dim buffer As Byte()
        Dim bytesRead As Integer

        Dim StartTime As Integer = System.DateTime.Now.TimeOfDay.TotalSeconds
        RichTextBox1.Font = New Font("Consolas", 10.2, FontStyle.Regular)
        RichTextBox1.SelectionStart = 0

        RichTextBox1.Text = "Loading..."

        Dim nowSec As Integer
        Dim reader As BinaryReader

        Try
            reader = New BinaryReader(File.Open(fileName, FileMode.Open, FileAccess.Read, FileShare.Read), System.Text.Encoding.Default)
        Catch ex As Exception
            ' An open failure returns the error message as the result text.
            Return ex.Message
        End Try

        totalLen = reader.BaseStream.Length
        ' One more than the number of full 10000-byte blocks: 25000 bytes gives 3 chunks with 5000
        ' in the last, and exactly 20000 gives 3 with an empty last one. The For bound is read
        ' once as the loop starts, so reusing endPos below as a token end does not change the
        ' chunk count.
        endPos = Int(totalLen / 10000) + 1
        lastLen = totalLen - 10000 * (endPos - 1)

        lastIndex = -1

        For i = 1 To endPos
            nowSec = System.DateTime.Now.TimeOfDay.TotalSeconds
            ' DoEvents runs once per chunk after the first second, letting a cancel be seen.
            If (nowSec - StartTime) > 0 Then My.Application.DoEvents()
            If (isCancelled) Then
                reader.Close()
                GetFiles = ""
                Exit Function
            End If
            info = Space(10000)
            If i = endPos Then info = Space(lastLen)
            buffer = New Byte(info.Length - 1) {}
            bytesRead = reader.Read(buffer, 0, info.Length)
            info = System.Text.Encoding.Default.GetString(buffer)


            chunk = info
            Do
                ' Tokens already taken have been overwritten with spaces, so each pass finds a new
                ' backslash and the loop ends when none remain.
                foundPos = InStr(1, LCase(chunk), "\", CompareMethod.Binary)
                If foundPos <= 0 Then Exit Do
                startPos = 0
                ' Scans left for the nearest character at or below space; startPos stays 0 when
                ' the token begins the chunk.
                For j = foundPos To 1 Step -1
                    part = Mid(chunk, j, 1)
                    If part > " " Then Continue For
                    startPos = j
                    Exit For
                Next j
                ' Scans right the same way; endPos stays one past the chunk end when the token
                ' reaches it.
                endPos = Len(chunk) + 1
                For j = foundPos To Len(chunk)
                    part = Mid(chunk, j, 1)
                    If part > " " Then Continue For
                    endPos = j
                    Exit For
                Next j
                ' The token lies strictly between the two bounds: in 'a C:\x\y.txt b' the
                ' backslash is at 5, startPos is 2 and endPos is 13, giving the 10 characters
                ' 'C:\x\y.txt'.
                part = Mid(chunk, startPos + 1, endPos - (startPos + 1))
                part = LTrim(part)
                ' Bare drive or separator tokens carry no name and are discarded.
                If part = ":\" Or part = "\" Or part = "\\" Then part = ""
                For j = 1 To Len(part)
                    ch = Mid(part, j, 1)
                    ' A character above code 127 or one not allowed in Windows paths rejects the
                    ' whole token.
                    If ch > Chr(127) Or ch = "<" Or ch = ">" Or ch = Chr(34) Or ch = "?" Or ch = "|" Then
                        part = ""
                        Exit For
                    End If
                Next j
                hasAlnum = 0
                For j = 1 To Len(part)
                    ch = Mid(part, j, 1)
                    If LCase(ch) >= "a" And LCase(ch) <= "z" Or ch >= "0" And ch <= "9" Then
                        hasAlnum = 1
                        Exit For
                    End If
                Next j
                ' One trailing period is trimmed, and a token with no letter or digit is
                ' discarded.
                If Strings.Right(part, 1) = "." Then part = Strings.Left(part, Len(part) - 1)
                If hasAlnum = 0 Then part = ""

                If part <> "" Then
                    lastIndex += 1
                    ReDim Preserve names(lastIndex)
                    names(lastIndex) = part
                End If


                ' Blanks the token in the chunk, backslash included, so the next InStr moves on
                ' and the period pass below does not report it again; in the example, 'y.txt' is
                ' not listed a second time.
                Mid(chunk, startPos + 1, endPos - (startPos + 1)) = Space(endPos - (startPos + 1))
            Loop
            'inner while loop ready
            Do
                ' Same scan for periods over what the backslash pass left, so bare names such as
                ' 'readme.txt' are caught.
                foundPos = InStr(1, LCase(chunk), ".", CompareMethod.Binary)
                If foundPos <= 0 Then Exit Do
                startPos = 0
                For j = foundPos To 1 Step -1
                    part = Mid(chunk, j, 1)
                    If part > " " Then Continue For
                    startPos = j
                    Exit For
                Next j
                endPos = Len(chunk) + 1
                For j = foundPos To Len(chunk)
                    part = Mid(chunk, j, 1)
                    If part > " " Then Continue For
                    endPos = j
                    Exit For
                Next j
                part = Mid(chunk, startPos + 1, endPos - (startPos + 1))
                part = LTrim(part)
                ' A token ending in a period is discarded, so a period that only ends a sentence
                ' yields nothing.
                If Strings.Right(part, 1) = "." Then part = ""
                For j = 1 To Len(part)
                    ch = Mid(part, j, 1)
                    If ch > Chr(127) Or ch = "<" Or ch = ">" Or ch = Chr(34) Or ch = "?" Or ch = "|" Then
                        part = ""
                        Exit For
                    End If
                Next j
                hasAlnum = 0
                For j = 1 To Len(part)
                    ch = Mid(part, j, 1)
                    If LCase(ch) >= "a" And LCase(ch) <= "z" Or ch >= "0" And ch <= "9" Then
                        hasAlnum = 1
                        Exit For
                    End If
                Next j
                If Strings.Right(part, 1) = "." Then part = Strings.Left(part, Len(part) - 1)
                If hasAlnum = 0 Then part = ""

                If part <> "" Then
                    lastIndex += 1
                    ReDim Preserve names(lastIndex)
                    names(lastIndex) = part
                End If

                Mid(chunk, startPos + 1, endPos - (startPos + 1)) = Space(endPos - (startPos + 1))
            Loop
            'inner while loop ready
        Next i
        reader.Close()

        ' Strips one leading backslash, then one leading parenthesis, then one trailing backslash,
        ' parenthesis and comma in that order, so '(readme.txt)' becomes 'readme.txt' while
        ' '(C:\tmp\)' becomes 'C:\tmp\', since the backslash check runs before the parenthesis
        ' one. Names with no letter are then blanked.
        For i = 0 To lastIndex
            If Strings.Left(names(i), 1) = "\" Then names(i) = Strings.Right(names(i), Len(names(i)) - 1)
            If Strings.Left(names(i), 1) = "(" Then names(i) = Strings.Right(names(i), Len(names(i)) - 1)
            If Strings.Right(names(i), 1) = "\" Then names(i) = Strings.Left(names(i), Len(names(i)) - 1)
            If Strings.Right(names(i), 1) = ")" Then names(i) = Strings.Left(names(i), Len(names(i)) - 1)
            If Strings.Right(names(i), 1) = "," Then names(i) = Strings.Left(names(i), Len(names(i)) - 1)

            'controle of file een letter bevat
            endPos = 0
            For startPos = 1 To Len(names(i))
                part = Mid(names(i), startPos, 1)
                If LCase(part) >= "a" And LCase(part) <= "z" Then
                    endPos = 1
                    Exit For
                End If
            Next startPos
            If endPos = 0 Then names(i) = ""
        Next i

        ' Of any case-insensitive duplicates, every copy but the last is blanked, so each name
        ' survives once.
        For i = 0 To lastIndex - 1
            For startPos = i + 1 To lastIndex
                If LCase(names(i)) = LCase(names(startPos)) Then names(i) = ""
            Next startPos
        Next i
        ' Exchange sort: after each outer pass, position i holds the smallest remaining name by
        ' lowercase comparison. Blanked entries sort to the front and are skipped when joining.
        For i = 0 To lastIndex - 1
            For startPos = i + 1 To lastIndex
                If LCase(names(i)) <= LCase(names(startPos)) Then Continue For
                tmp = names(i)
                names(i) = names(startPos)
                names(startPos) = tmp
            Next startPos
        Next i

        tmp = ""
        For i = 0 To lastIndex
            If names(i) <> "" Then tmp = tmp & names(i) & vbCrLf
        Next i
        ' The last CRLF is removed and one added back after the empty check, so the list, or the
        ' placeholder, ends with a single CRLF.
        If Strings.Right(tmp, 2) = vbCrLf Then tmp = Strings.Left(tmp, Len(tmp) - 2)
        If tmp = "" Then tmp = "[no files]"
        GetFiles = tmp & vbCrLf
    End Function

    ''' <summary>
    ''' Cancel button shown by GetWordCounts; it hides itself and raises the shared cancel flag.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        Button10.Visible = False
        isCancelled = True
    End Sub

    ''' <summary>
    ''' Returns each run longer than four characters of printable codes 32 to 126, plus CR and LF,
    ''' followed by CRLF, reading 10000-byte chunks decoded with the default code page. Bytes
    ''' reading 'ab', a zero, 'hello world', a zero give only 'hello world'. The open run is kept in
    ''' txt across chunks, so a run spanning two chunks stays whole. Returns [no text] when no run
    ''' qualifies.
    ''' </summary>
    Private Function ASCIIrip(ByVal fileName As String) As String
        Dim txt As String = ""
        Dim alttext As String = ""

        ' Every error resumes at the statement after the one that failed, so no error stops the
        ' routine or reaches the caller.
        On Error GoTo Oops

        btnStop.Enabled = True
        isBusy = True
        isCancelled = False

        Dim iStart As Integer = System.DateTime.Now.TimeOfDay.TotalSeconds

        With RichTextBox1
            .Font = New Font("Consolas", 10.2, FontStyle.Regular)
            .SelectionStart = 0
            .Text = "Loading..."
            .WordWrap = True
        End With

        Dim reader As BinaryReader = New BinaryReader(File.Open(fileName, FileMode.Open, FileAccess.Read, FileShare.Read), System.Text.Encoding.Default)
        Dim InFileLen As Integer = reader.BaseStream.Length
        Const buffersize As Integer = 10000
        Dim chunkCount As Integer
        Dim Info As String
        Dim lastChunkLength As Integer
        Dim chunkIndex As Integer
        Dim bytesRead As Integer
        ' Short suffices because a chunk never holds more than 10000 characters.
        Dim I As Short

        ' 25000 bytes gives 3 chunks with 5000 in the last; exactly 20000 gives 3 with an empty
        ' last chunk.
        chunkCount = InFileLen \ buffersize + 1
        lastChunkLength = InFileLen Mod buffersize

        For chunkIndex = 1 To chunkCount
            If (System.DateTime.Now.TimeOfDay.TotalSeconds - iStart) > 0 Then My.Application.DoEvents()
            ' On cancel the reader is closed and the function returns without setting its result.
            If isCancelled Then reader.Close() : Exit Function
            Info = Space(If(chunkIndex = chunkCount, lastChunkLength, buffersize))
            Dim buffer As Byte() = New Byte(Info.Length - 1) {}
            bytesRead = reader.Read(buffer, 0, Info.Length)
            Info = System.Text.Encoding.Default.GetString(buffer)

            For I = 1 To Len(Info)
                Dim c As String = Mid(Info, I, 1)
                If (Asc(c) >= 32 And Asc(c) <= 126) Or Asc(c) = 13 Or Asc(c) = 10 Then
                    txt = txt & c
                Else
                    If Len(txt) > 4 Then
                        alttext = alttext & txt & vbCrLf
                    End If
                    txt = ""
                End If
            Next I
        Next chunkIndex

        ' Flushes the run still open at the end of the file.
        If Len(txt) > 4 Then
            alttext = alttext & txt & vbCrLf
        End If

        reader.Close()

        ASCIIrip = If(alttext = "", "[no text]", alttext)

        Me.Cursor = Cursors.Default
        btnStop.Enabled = False

        isBusy = False

        Exit Function
Oops:
        Resume Next
    End Function

    ''' <summary>
    ''' Saves the text view as it stands, including any CANCELLED prefix, as UTF-8 through
    ''' StreamWriter's default; an empty view does nothing.
    ''' </summary>
    Private Sub ToolStripMenuItem5_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem5.Click
        If RichTextBox1.Text = "" Then Exit Sub
        SaveFileDialog1.FileName = ""
        SaveFileDialog1.Filter = "Text file|*.txt"

        If SaveFileDialog1.ShowDialog <> DialogResult.Cancel Then
            ' save the file
            Using writer As New StreamWriter(SaveFileDialog1.FileName)
                writer.Write(RichTextBox1.Text)
            End Using
            MsgBox("File saved!")
        End If
        Me.ActiveControl = StatusStrip1
    End Sub

End Class
