' The window, driven as a user drives it. The tests share the one window of the program.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test gets the window through Window, which starts the program on first use, so tests do not
''' depend on their order; the assembly attribute above keeps them from running at once on the one
''' window.
''' </summary>
Public Class Form_Main_Tests
    <Fact>
    Public Sub Start_OpensTheWindowOnTheLastFolder()
        ' Start wrote lastDir=Home and debug=1 into the settings, so the folder box shows Home and
        ' the ALL box is visible; the status is empty because Start waits for the load to clear
        ' it.
        Assert.Equal("My Duplicate File Finder - FREEWARE VERSION|" & Home & "||True|True", StartState)
        Assert.NotNull(Ask(Function() Window.Icon))
        ' The site can't be reached at the start: the exe check is logged and the program goes on.
        Assert.Contains("ERROR [WEB_Verify_MD5_EXE]", File.ReadAllText(LogFile))
        ' Admin_Rights_Check writes this line with True or False, and writes an ERROR line only if
        ' the check throws.
        Assert.Contains("Administrator rights: ", File.ReadAllText(LogFile))
    End Sub

    <Fact>
    Public Sub SelectDirectory_PutsTheChosenFolderInTheTextBox()
        ' The subfolder is created so the dialog's tree has a real folder to reach.
        Dim cDir As String = Path.Combine(MakeFolder("sub/a.txt", "a"), "sub")

        ' The user opens My Computer in the dialog's tree, goes down to the folder and presses OK.
        AnsweringDialog(Sub() Window.Button_SelDir.PerformClick(),
                        Function()
                            ' The dialog's parts are private fields read by name; returning False
                            ' makes AnsweringDialog poll again 50 ms later.
                            Dim dialog As Form = Field(Window.FolderBrowserDialog_SCAN, "form")
                            If dialog Is Nothing OrElse Not dialog.Visible Then Return False
                            Dim tree As TreeView = Field(Window.FolderBrowserDialog_SCAN, "folderBrowserTreeView")
                            Dim node As TreeNode = tree.Nodes(0).Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "My Computer")
                            ' Each pass expands the node and goes to the child on cDir's path. For
                            ' /tmp/H/x/sub it goes /, /tmp, /tmp/H, and so on. The trailing "/"
                            ' keeps a sibling like /tmp/H/x2 from matching /tmp/H/x.
                            Do Until RealPath(node) = cDir
                                node.Expand()
                                node = node.Nodes.Cast(Of TreeNode).First(Function(n) cDir.StartsWith(RealPath(n).TrimEnd("/"c) & "/") OrElse cDir = RealPath(n))
                            Loop
                            tree.SelectedNode = node
                            CType(Field(Window.FolderBrowserDialog_SCAN, "okButton"), Button).PerformClick()
                            Return True
                        End Function)

        Assert.Equal(cDir, Ask(Function() Window.TextBox_DIR.Text))
    End Sub

    ''' <summary>
    ''' RealPath belongs to the node's runtime type, not to TreeNode, so it is read by reflection.
    ''' </summary>
    Private Function RealPath(ByVal node As TreeNode) As String
        Return node.GetType.GetProperty("RealPath").GetValue(node).ToString
    End Function

    <Fact>
    Public Sub Scan_ListsEachGroupOfSameSizeAndContent()
        ' b.txt, deep in a subfolder, is a.txt again; c.txt has their size only; d.txt a size of its own.
        Dim cDir As String = MakeFolder("a.txt", "hello", "sub/deep/b.txt", "hello", "c.txt", "world", "d.txt", "other size")

        ' c.txt has the size of a.txt but another hash, so its size|MD5 key holds it alone; d.txt
        ' is alone by size. Only the two copies of hello, 5 bytes, form a row.
        Assert.Equal({"5 txt 2"}, Scan(cDir))
        Assert.Equal("Scan completed, 2 duplicated files found", Ask(Function() Window.Label_Status.Text))
        Assert.Contains("lastDir=" & cDir, File.ReadAllLines(Path.Combine(Home, "config", "MyDuplicateFileFinder", "settings.ini")))
    End Sub

    <Fact>
    Public Sub Scan_SkipsAFileThatCannotBeRead()
        Dim cDir As String = MakeFolder("a.txt", "hello", "b.txt", "hello", "c.txt", "hello")

        ' With FileShare.None, OpenRead in Calculate_File_MD5 fails, so c.txt gets "-" in place of
        ' a hash and joins no group.
        Using File.Open(Path.Combine(cDir, "c.txt"), FileMode.Open, FileAccess.Read, FileShare.None)
            Assert.Equal({"5 txt 2"}, Scan(cDir))
        End Using
        Assert.Contains("ERROR [Calculate_File_MD5]", File.ReadAllText(LogFile))
    End Sub

    <Fact>
    Public Sub Scan_OfAMissingFolderSaysSo()
        Act(Sub() Window.TextBox_DIR.Text = Path.Combine(Home, "missing"))

        Assert.Equal("The selected directory does not exists", Answering(Sub() Window.Button_SCAN.PerformClick(), "OK"))
    End Sub

    <Fact>
    Public Sub ColumnClick_SortsByNumberAndFlipsOnTheSameColumn()
        ' Ten 1-byte files and two 2-byte files give two rows, with file counts of 10 and 2.
        Dim arrFiles As New List(Of String)
        For i As Integer = 1 To 10
            arrFiles.AddRange({"x" & i & ".txt", "x"})
        Next
        Scan(MakeFolder(arrFiles.Concat({"a.txt", "ab", "b.txt", "ab"}).ToArray))

        ' By the Files column: 10 is more than 2, though "10" comes before "2" as text.
        Raise(Window.ListView_DUP, "OnColumnClick", New ColumnClickEventArgs(3))
        Assert.Equal({"1 txt 10", "2 txt 2"}, Rows())
        ' A second click on the same column reverses the order the first click gave.
        Raise(Window.ListView_DUP, "OnColumnClick", New ColumnClickEventArgs(3))
        Assert.Equal({"2 txt 2", "1 txt 10"}, Rows())
    End Sub

    <Fact>
    Public Sub OpenGroup_ListsItsFilesAndPreviewsTheFirstAsText()
        Dim cDir As String = MakeFolder("a.txt", "hello", "sub/b.txt", "hello")
        Scan(cDir)

        OpenGroup("txt")

        ' The files are sorted here because the test does not check the list's order.
        Assert.Equal({Path.Combine(cDir, "a.txt"), Path.Combine(cDir, "sub", "b.txt")}, Files().OrderBy(Function(f) f))
        Assert.Equal("hello", Ask(Function() Window.Panel_DUP.Controls(0).Text))
    End Sub

    <Fact>
    Public Sub ClickOnThePreviewedPicture_ShowsItFullSize()
        Dim cDir As String = MakeFolder("a.txt", "hello", "b.txt", "hello")
        Using bmp As New Bitmap(900, 700)
            bmp.Save(Path.Combine(cDir, "p1.png"), Imaging.ImageFormat.Png)
        End Using
        File.Copy(Path.Combine(cDir, "p1.png"), Path.Combine(cDir, "p2.png"))
        Scan(cDir)
        OpenGroup("png")

        Dim preview As PictureBox = Ask(Function() Window.Panel_DUP.Controls(0))
        Assert.True(Ask(Function() preview.Width <= Window.Panel_DUP.Width AndAlso preview.Height <= Window.Panel_DUP.Height))
        Raise(preview, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))

        ' ShowFull_Image gives the window the title it was passed, and the test finds that window
        ' by the previewed file's name.
        Dim zoom As Form = Ask(Function() Application.OpenForms.Cast(Of Form).First(Function(f) f.Text = Path.GetFileName(preview.Tag.ToString)))
        ' Read_Image copies the bitmap at its full 900 x 700 size.
        Assert.Equal(New Size(900, 700), Ask(Function() CType(zoom.Controls(0), PictureBox).Image.Size))
        Act(Sub() zoom.Close())

        ' Opening another group disposes the preview and its picture.
        Dim img As Image = Ask(Function() preview.Image)
        OpenGroup("txt")
        Assert.True(Ask(Function() preview.IsDisposed))
        ' Reading Width from a disposed Image throws, which proves the preview's picture was
        ' disposed.
        Assert.ThrowsAny(Of Exception)(Function() img.Width)
    End Sub

    <Fact>
    Public Sub Delete_SendsToTheTrashOrDeletesAndRefreshesTheGroup()
        Dim cDir As String = MakeFolder("a.txt", "hello", "b.txt", "hello", "c.txt", "hello")
        Scan(cDir)
        OpenGroup("txt")

        SelectFiles(Path.Combine(cDir, "a.txt"))
        Assert.Equal("Delete selected files?", Answering(Sub() Window.TSM_Delete_File.PerformClick(), "Yes"))
        Assert.False(File.Exists(Path.Combine(cDir, "a.txt")))
        ' Start set XDG_DATA_HOME, so the trash lies under Home/data.
        Assert.Equal("hello", File.ReadAllText(Path.Combine(Home, "data", "Trash", "files", "a.txt")))
        ' Uri.AbsolutePath returns the path unchanged here because a temp folder with a Guid name
        ' has no characters that need escaping.
        Assert.Contains("Path=" & Path.Combine(cDir, "a.txt"), File.ReadAllText(Path.Combine(Home, "data", "Trash", "info", "a.txt.trashinfo")))
        Assert.Equal({"5 txt 2"}, Rows())
        Assert.Equal(2, Files().Length)

        SelectFiles(Path.Combine(cDir, "b.txt"), Path.Combine(cDir, "c.txt"))
        Answering(Sub() Window.TSM_Delete_File_Direct.PerformClick(), "Yes")
        Assert.Empty(Directory.GetFiles(cDir))
        Assert.False(File.Exists(Path.Combine(Home, "data", "Trash", "files", "b.txt")))
        ' A group with no file left leaves the list.
        Assert.Empty(Rows())

        ' The list is empty, so no file is selected.
        Assert.Equal("Select a file", Answering(Sub() Window.TSM_Delete_File.PerformClick(), "OK"))
    End Sub

    <Fact>
    Public Sub CopyPaths_PutsThemOnTheClipboardOneALine()
        Dim cDir As String = MakeFolder("a.txt", "hello", "b.txt", "hello")
        Scan(cDir)
        OpenGroup("txt")

        Assert.Equal("Select a file", Answering(Sub() Window.TSM_Copy_FilePath.PerformClick(), "OK"))

        SelectFiles(Path.Combine(cDir, "b.txt"))
        Act(Sub() Window.TSM_Copy_FilePath.PerformClick())
        Assert.Equal(Path.Combine(cDir, "b.txt") & vbCrLf, Ask(Function() Clipboard.GetText))

        Act(Sub() Window.TSM_Copy_All_Path.PerformClick())
        ' Every path ends with CRLF, so the split leaves an empty last item; "a\r\nb\r\n" gives a,
        ' b and "". The sort puts "" first.
        Assert.Equal({"", Path.Combine(cDir, "a.txt"), Path.Combine(cDir, "b.txt")}, Ask(Function() Clipboard.GetText).Split({vbCrLf}, StringSplitOptions.None).OrderBy(Function(l) l))
    End Sub

    <Fact>
    Public Sub DebugAll_ListsEveryFile()
        Act(Sub() Window.CheckBox_Debug_ALL.Checked = True)
        ' Finally clears the box even when the assert fails, so other tests sharing the window see
        ' only duplicates again.
        Try
            ' With ALL, d.txt's one-file group is listed as "10 txt 1". It sorts before "5 txt 2"
            ' as text because "1" comes before "5".
            Assert.Equal({"10 txt 1", "5 txt 2"}, Scan(MakeFolder("a.txt", "hello", "b.txt", "hello", "d.txt", "other size")).OrderBy(Function(r) r))
        Finally
            Act(Sub() Window.CheckBox_Debug_ALL.Checked = False)
        End Try
    End Sub
End Class
