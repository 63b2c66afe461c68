''' <summary>
''' Drives a duplicate-file finder. A scan first groups every file under the chosen folder by byte
''' size, then hashes only the files whose size is shared, and keys each group by "size|hash" in the
''' shared HT_MD5 table. ListView_DUP shows one row per group and stores that key in the row's Tag.
''' Selecting a row reads HT_MD5 back to list the group's files in ListView_Files and to build a
''' preview in Panel_DUP. Deleting files blanks their entries in the same HT_MD5 list and then
''' rebuilds the view, while a timer handles update checks and statistics in the background.
''' </summary>
Public Class Form_Main
    ''' <summary>
    ''' Column of the last sort, compared by reference with the clicked column to decide whether the
    ''' sort order toggles.
    ''' </summary>
    Private PRV_SortingColumn As ColumnHeader
    ''' <summary>
    ''' Order used by the last sort. Because it starts Ascending, the first click on a column that
    ''' is already remembered sorts it descending.
    ''' </summary>
    Private PRV_SortingOrder As SortOrder = SortOrder.Ascending

    Private Sub Form_Main_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' PRG_Loading stays True for the whole startup sequence and is cleared only at the end.
        PRG_Loading = True
        Init_PRG_Data(Application.ExecutablePath)

        Admin_Rights_Check()

        PRG_CheckUpdates(False)

        WEB_Verify_MD5_EXE()

        Text = PRG_Title & " - FREEWARE VERSION"

        TextBox_DIR.Text = Config_Read("lastDir", "", False)

        ListView_Files.Items.Clear()
        ListView_DUP.Items.Clear()

        WebBrowser_Sponsor.Navigate("http://www.exampletools.example/adv.aspx?software=" & PRG_KEY_WebName)

        ' The form is shown here, before the debug checkbox and status label are set up, so it is
        ' visible while those last steps run.
        Me.Show()

        If DEBUG_MODE Then
            CheckBox_Debug_ALL.Visible = True
        End If

        Label_Status.Text = ""

        PRG_Loading = False
    End Sub

    Public Sub Donate_Set()

    End Sub

    Private Sub Timer_Update_Tick(sender As Object, e As EventArgs) Handles Timer_Update.Tick
        Try
            ' The timer is stopped for the length of the tick so that a slow web call cannot start
            ' another tick. Because it is re-enabled only at the end of the Try, an exception
            ' leaves it stopped.
            Timer_Update.Enabled = False
            Timer_Update.Interval = 30000

            Dim Timer_UND As Boolean = True

            ' The one counter serves both phases. For example, after 11 failed update checks the
            ' count is already over 5, so the next statistics tick runs even without a network.
            GLB_Timer_CK_count += 1

            If GLB_Timer_CK_onlyStats Then
                'SOLO statistiche
                If My.Computer.Network.IsAvailable Or GLB_Timer_CK_count > 5 Then
                    ' Once the statistics branch runs, the timer is not re-enabled, so this branch
                    ' runs at most once.
                    Timer_UND = False

                    GA_Track_APP()

                    If Not PRG_Freeware Then
                        'se la chiave è EXPIRED è inutile rifare i check
                        'se invece è tratta di una versione not donated o not sponsored, può essere diventata donated o sponsored
                        If PRG_Donate_Last_State = "E" Or PRG_Donate_Last_State = "" Then
                            ' The old value is kept so that Donate_Set runs only when Donate_Check
                            ' changes PRG_Donate.
                            Dim fPRG_Donate = PRG_Donate
                            Donate_Check(PRG_Donate_Days)

                            If fPRG_Donate <> PRG_Donate Then Donate_Set()
                        End If
                    End If
                End If
            Else
                'verifica se esiste una nuova versione
                Dim UPDATE_SILENT = True
                ' The update check repeats every 30 seconds until it returns True or more than 10
                ' ticks have passed. After that, every later tick takes the statistics branch.
                If WEB_CheckUpdate(UPDATE_SILENT, Nothing) Then
                    'non eseguo più la verifica 
                    GLB_Timer_CK_onlyStats = True
                Else
                    If GLB_Timer_CK_count > 10 Then
                        'non eseguo più la verifica
                        GLB_Timer_CK_onlyStats = True
                    End If
                End If
            End If

            Timer_Update.Enabled = Timer_UND
        Catch ex As Exception
            GA_Report_ERR("Timer_Update_Tick_" & ex.Message)
            Update_LOG("ERROR [Timer_Update_Tick] [" & ex.Message & "]", False, "", False)
        End Try
    End Sub

    Private Sub Timer_Close_Tick(sender As Object, e As EventArgs) Handles Timer_Close.Tick
        Try
            ' PRG_Exit is set before exiting so that the scan loops, which test it between files,
            ' stop at their next check.
            PRG_Exit = True
            Application.Exit()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Update_Status(Optional ByVal my_Status As String = "")
        Label_Status.Text = my_Status
        ' DoEvents lets the label repaint during the long synchronous scan. It also lets other
        ' events run, such as the close timer setting PRG_Exit.
        Application.DoEvents()
    End Sub

    Private Sub Button_SCAN_Click(sender As Object, e As EventArgs) Handles Button_SCAN.Click
        If Not IO.Directory.Exists(TextBox_DIR.Text) Then
            my_MsgBox("The selected directory does not exists", MessageBoxIcon.Error, False)
            Exit Sub
        End If

        Update_Status("Reading directory content... PLEASE WAIT")

        Config_Save("lastDir", TextBox_DIR.Text, "", False, False)

        Button_SCAN.Enabled = False
        Button_SelDir.Enabled = False
        Button_SCAN.Text = "WAIT"
        ListView_DUP.Items.Clear()
        ListView_Files.Items.Clear()
        ' The controls are copied to an array first, because disposing a control removes it from
        ' Panel_DUP.Controls while the loop is running.
        For Each ctl As Control In Panel_DUP.Controls.Cast(Of Control).ToArray
            ctl.Dispose()
        Next
        Panel_DUP.Controls.Clear()

        Label_Status.TextAlign = ContentAlignment.MiddleLeft

        Application.DoEvents()

        Try
            Dim arrFILE As New ArrayList

            Dim arrDIR() As String
            arrDIR = IO.Directory.GetDirectories(TextBox_DIR.Text, "*.*", IO.SearchOption.TopDirectoryOnly)

            Dim cDir As String = ""

            ' ReDim grows the array by one slot, since the VB bound is the last index. With 3
            ' subfolders the length becomes 4, and index 3 holds the root.
            ReDim Preserve arrDIR(arrDIR.Length)
            arrDIR(arrDIR.Length - 1) = TextBox_DIR.Text

            For Each cDir In arrDIR

                Update_Status("Reading directory: " & Microsoft.VisualBasic.Left(IO.Path.GetFileName(cDir), 45))

                Try
                    Dim searchoptionSCA As IO.SearchOption = IO.SearchOption.AllDirectories
                    ' Only the root is read at top level. Each subfolder is already searched
                    ' recursively, so reading the root recursively would list every file twice.
                    If cDir = TextBox_DIR.Text Then searchoptionSCA = IO.SearchOption.TopDirectoryOnly

                    ' An error in one subfolder, such as denied access, loses that whole subtree.
                    ' The other folders are still read.
                    Dim arrFL() As String = IO.Directory.GetFiles(cDir, "*.*", searchoptionSCA)
                    Dim sFL As String = ""

                    For Each sFL In arrFL
                        arrFILE.Add(sFL)
                    Next
                Catch ex As Exception
                    Update_LOG("ERROR [Button_SCAN_Click.GetFiles] [" & ex.Message & "]", False, "", False)
                End Try
            Next

            Dim cFile As String = ""

            'raggruppo in un hashtable, usando la chiave della size
            'le chiavi che avranno più di un elemento saranno quelle che avranno più file di medesima size
            'successivamente verificherò l'hash di ogni file

            Dim ht As Hashtable = New Hashtable
            Dim arrF2 As ArrayList
            Dim fSize As Long

            Dim cntr As Integer = 0

            HT_MD5 = New Hashtable

            For Each cFile In arrFILE
                If PRG_Exit Then Exit Sub

                cntr += 1
                ' This is the percentage done with one decimal. For example, the 3rd of 8 files
                ' gives 37.5.
                Dim xProg = FormatNumber(((cntr * 100) / arrFILE.Count), 1).PadLeft(4, " ")

                Dim fNome As String = IO.Path.GetFileName(cFile)
                If fNome.Length > 40 Then fNome = Microsoft.VisualBasic.Left(fNome, 40) & "..."

                Update_Status("[ " & (arrFILE.Count - cntr).ToString.PadLeft(Len(arrFILE.Count), " ") & " - " & xProg & "% ] Processing " & fNome)

                Try
                    Dim fInfo As New IO.FileInfo(cFile)
                    fSize = fInfo.Length

                    arrF2 = New ArrayList
                    ' Files are grouped by length in ht. The ArrayList is stored by reference, so
                    ' adding to arrF2 also adds to the stored list.
                    If ht.ContainsKey(fSize) = True Then
                        arrF2 = ht.Item(fSize)
                    Else
                        ht.Add(fSize, arrF2)
                    End If

                    arrF2.Add(cFile)
                    ht.Item(fSize) = arrF2
                Catch ex As Exception
                    Update_LOG("ERROR [Button_SCAN_Click.fileSize] [" & ex.Message & "]", False, "", False)
                End Try
            Next

            Dim count_Tot As Long = 0
            cntr = 0

            Dim itm
            For Each itm In ht
                If PRG_Exit Then Exit Sub
                cntr += 1

                Dim xProg = FormatNumber(((cntr * 100) / ht.Count), 1).PadLeft(4, " ")

                Update_Status("[ " & xProg & "% ]")

                arrF2 = itm.value

                ' Only sizes shared by two or more files are hashed, since a file with a unique
                ' size cannot have a duplicate. The debug checkbox forces hashing of every file.
                If arrF2.Count > 1 Or (DEBUG_MODE And CheckBox_Debug_ALL.Visible And CheckBox_Debug_ALL.Checked) Then
                    'devo fare il check dell'hash md5 per questi file
                    Dim aFile As String

                    For Each aFile In arrF2
                        If PRG_Exit Then Exit Sub

                        Dim fNome As String = IO.Path.GetFileName(aFile)
                        If fNome.Length > 50 Then fNome = Microsoft.VisualBasic.Left(fNome, 50) & "..."
                        Update_Status("[ " & xProg & "% ] MD5 " & fNome)

                        Dim cMD5 As String = Calculate_File_MD5(aFile, False)

                        ' A hash result of "-" leaves the file out of every group.
                        If cMD5 <> "-" Then
                            ' The size is part of the key, so two files with the same hash but
                            ' different sizes never share a group. A 1024-byte file gives a key of
                            ' the form "1024|<hash>".
                            cMD5 = itm.key.ToString & "|" & cMD5

                            Dim arrDUP As New ArrayList

                            If HT_MD5.ContainsKey(cMD5) = True Then
                                arrDUP = HT_MD5.Item(cMD5)
                            Else
                                HT_MD5.Add(cMD5, arrDUP)
                            End If

                            arrDUP.Add(aFile)
                            HT_MD5.Item(cMD5) = arrDUP
                        End If
                    Next
                End If
            Next

            cntr = 0
            For Each itm In HT_MD5

                If PRG_Exit Then Exit Sub
                cntr += 1

                Dim xProg = FormatNumber(((cntr * 100) / HT_MD5.Count), 1).PadLeft(4, " ")

                ' arrKey(0) is the size and arrKey(1) is the hash text, split from the key built
                ' above.
                Dim arrKey() As String = itm.key.ToString.Split("|")
                Update_Status("[ " & (HT_MD5.Count - cntr).ToString.PadLeft(Len(HT_MD5.Count), " ") & " - " & xProg & "% ] Finding DUP: " & arrKey(1))

                arrF2 = itm.value
                ' Only the files of a group of two or more are duplicated files.
                If arrF2.Count > 1 Then count_Tot += arrF2.Count

                If arrF2.Count > 1 Or (DEBUG_MODE And CheckBox_Debug_ALL.Visible And CheckBox_Debug_ALL.Checked) Then

                    Dim itemx As New ListViewItem
                    ' The full key is kept in the Tag so that later selection and deletion can
                    ' look up the group in HT_MD5.
                    itemx.Tag = itm.key.ToString

                    Try
                        ' The size gets thousands separators and is left-padded to 15 characters.
                        ' If formatting fails, the raw text is shown instead.
                        itemx.Text = FormatNumber(arrKey(0), 0).PadLeft(15, " ")
                    Catch ex As Exception
                        itemx.Text = arrKey(0)
                    End Try

                    ' The extension comes from the group's first file only, with its dot replaced
                    ' by a space.
                    itemx.SubItems.Add(IO.Path.GetExtension(arrF2(0)).Replace(".", " "))
                    itemx.SubItems.Add(arrKey(1).Replace("==", ""))

                    itemx.SubItems.Add(arrF2.Count)
                    ListView_DUP.Items.Add(itemx)
                End If
            Next

            If count_Tot = 0 Then
                Update_Status("Scan completed, no duplicated files found")
            Else
                Update_Status("Scan completed, " & count_Tot & " duplicated files found")
            End If

        Catch ex As Exception
            Update_LOG("ERROR [Button_SCAN_Click] [" & ex.Message & "]", False, "", False)
            GA_Report_ERR("Button_SCAN_Click [" & ex.Message & "]")
            Update_Status("ERROR READING DIRECTORY, VERIFY THE LOG")
        End Try

        Label_Status.TextAlign = ContentAlignment.MiddleCenter

        Button_SCAN.Text = "SCAN"
        Button_SCAN.Enabled = True
        Button_SelDir.Enabled = True
    End Sub

    Private Sub ListView_DUP_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles ListView_DUP.ColumnClick
        ' sender is used late-bound, so this handler relies on it being the ListView that raised
        ' the event.
        Dim new_SortingColumn As ColumnHeader = sender.Columns(e.Column)
        Dim new_SortingOrder As SortOrder

        ' Figure out the new sorting order.
        new_SortingOrder = SortOrder.Ascending

        Try
            ' The first click sets the remembered column to the clicked one, so that click falls
            ' into the same-column branch below.
            If PRV_SortingColumn Is Nothing Then
                PRV_SortingColumn = new_SortingColumn
            End If

            If (PRV_SortingColumn Is new_SortingColumn) Then
                ' Same column. Switch the sort order.
                If (PRV_SortingOrder = SortOrder.Ascending) Then
                    new_SortingOrder = SortOrder.Descending
                Else
                    new_SortingOrder = SortOrder.Ascending
                End If
            Else
                ' New column. Sort ascending.
                new_SortingOrder = SortOrder.Ascending
            End If

        Catch ex As Exception
            Update_LOG("ERROR [ListView_DUP_ColumnClick] [" & ex.Message & "]", False, "", False)
        End Try

        ' Save the new sorting column.
        PRV_SortingColumn = new_SortingColumn
        PRV_SortingOrder = new_SortingOrder

        ' Resort.
        sender.ListViewItemSorter = New Class_ListViewSorter(e.Column, new_SortingOrder)
        sender.Sort()
    End Sub

    Private Sub ListView_DUP_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView_DUP.SelectedIndexChanged
        ' The event also fires when the selection is cleared, and then there is no row to show.
        If ListView_DUP.SelectedItems.Count = 0 Then Exit Sub

        Me.Cursor = Cursors.WaitCursor

        ' The old preview is disposed, and with it its picture.
        For Each ctl As Control In Panel_DUP.Controls.Cast(Of Control).ToArray
            ctl.Dispose()
        Next
        Panel_DUP.Controls.Clear()
        ListView_Files.Items.Clear()

        ' This is the same ArrayList object held in HT_MD5, so entries blanked by the delete
        ' handler show up here as empty strings.
        Dim arrF As ArrayList = CType(HT_MD5.Item(ListView_DUP.SelectedItems(0).Tag.ToString), ArrayList)

        Dim cFile As String = ""
        Dim cnt As Integer = 0

        ' The group key is kept on the file list too.
        ListView_Files.Tag = ListView_DUP.SelectedItems(0).Tag.ToString

        For Each cFile In arrF
            ' Empty entries are files already deleted, so they are left out of the list and the
            ' count.
            If cFile <> "" Then
                Dim itemx As New ListViewItem
                itemx.Tag = cFile
                itemx.Text = IO.Path.GetDirectoryName(cFile)
                itemx.SubItems.Add(IO.Path.GetFileName(cFile))
                Try
                    itemx.SubItems.Add(New IO.FileInfo(cFile).CreationTime)
                Catch ex As Exception
                    itemx.SubItems.Add("ERROR")
                End Try

                ListView_Files.Items.Add(itemx)
                cnt += 1
            End If
        Next

        If cnt > 0 Then
            Try
                ' The group row's count column is set to the number of files still present.
                ListView_DUP.SelectedItems(0).SubItems(3).Text = cnt.ToString
            Catch ex As Exception

            End Try

            Try
                Update_Status("Reading file for preview, please file")

                'carico la preview
                Dim file_Preview As String = ""
                For Each cFile In arrF
                    ' The preview uses the first file that has not been deleted. All files in a
                    ' group share size and hash, so any of them shows the same content.
                    If cFile <> "" Then file_Preview = cFile : Exit For
                Next

                If file_Preview <> "" Then
                    ' When Read_Image returns Nothing, the file is treated as a non-image and
                    ' previewed as text.
                    Dim img As Image = Read_Image(file_Preview, True)

                    If img Is Nothing Then
                        'creo un text larger page
                        Dim lblPreview As New Label
                        Try
                            Dim reader As New IO.BinaryReader(IO.File.OpenRead(file_Preview))
                            ' At most the first 2000 bytes are decoded with the system's default
                            ' code page. Binary files can therefore show unreadable characters.
                            lblPreview.Text = System.Text.Encoding.Default.GetString(reader.ReadBytes(2000))
                            reader.Close()
                        Catch ex As Exception
                            lblPreview.Text = "ERROR: cannot open file"
                            lblPreview.ForeColor = Color.Red
                        End Try
                        lblPreview.Location = New Point(1, 1)
                        lblPreview.AutoSize = False
                        lblPreview.Size = Panel_DUP.Size
                        lblPreview.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right

                        Panel_DUP.Controls.Add(lblPreview)

                        Label_Preview.Text = "P r e v i e w"
                    Else
                        'carico qui la preview

                        Dim newH As Integer
                        Dim newW As Integer

                        ' Scale to the panel width first, and to its height if the result is too
                        ' tall. For a 1600x1200 image in a 320x180 panel: newH = 240, which is
                        ' over 180, so newH = 180 and newW = 240.
                        newW = Panel_DUP.Width
                        ' Assigning the Double results to Integer rounds them. Both dimensions
                        ' keep the image's aspect ratio.
                        newH = (Panel_DUP.Width * img.Height) / img.Width

                        Dim pictPreview As New PictureBox

                        If newH > Panel_DUP.Height Then
                            newH = Panel_DUP.Height
                            newW = (img.Width * newH) / img.Height
                        End If

                        pictPreview.Image = img
                        pictPreview.Tag = file_Preview
                        ' The box is 4 pixels smaller than the scaled size in each direction.
                        pictPreview.Size = New Size(newW - 4, newH - 4)
                        pictPreview.SizeMode = PictureBoxSizeMode.StretchImage

                        ' This centers the box horizontally. With a 320-pixel panel and newW =
                        ' 240, the result is (320-240-4)/2 = 38. Any result of 0 or less is
                        ' clamped to 1.
                        Dim x_Start_Pos As Integer = (Panel_DUP.Width - newW - 4) / 2
                        If x_Start_Pos <= 0 Then x_Start_Pos = 1
                        pictPreview.Location = New Point(x_Start_Pos, 1)
                        pictPreview.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
                        pictPreview.Cursor = Cursors.Hand
                        Panel_DUP.Controls.Add(pictPreview)
                        ' A handler is attached to each new picture. The picture is disposed with
                        ' its box when the selection changes.
                        AddHandler pictPreview.MouseClick, AddressOf preview_PictureBox_Click
                        ' The lambda holds img, so the image is freed whenever its box is disposed
                        ' by the loop at the top of this handler.
                        AddHandler pictPreview.Disposed, Sub() img.Dispose()

                        Label_Preview.Text = "P r e v i e w   (click to zoom)"
                    End If
                End If
                Update_Status("")
            Catch ex As Exception
                Update_LOG("ERROR [ListView_DUP_SelectedIndexChanged] [" & ex.Message & "]", False, "", False)
                GA_Report_ERR("ListView_DUP_SelectedIndexChanged [" & ex.Message & "]")
                Update_Status("ERROR: cannot open file for preview, verify the log")
            End Try
        Else
            Try
                ' When every file of the group has been deleted, its row is removed from
                ' ListView_DUP.
                ListView_DUP.SelectedItems(0).Remove()
            Catch ex As Exception

            End Try
        End If

        Me.Cursor = Cursors.Arrow
    End Sub

    Private Sub preview_PictureBox_Click(sender As Object, e As MouseEventArgs)
        Try
            ' The Tag holds the full path of the previewed file, set when the PictureBox was
            ' built.
            Dim sFile = sender.tag.ToString
            ShowFull_Image(sFile, IO.Path.GetFileName(sFile), False, False, Nothing)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TSM_Browse_Dir_Click(sender As Object, e As EventArgs) Handles TSM_Browse_Dir.Click
        If ListView_Files.SelectedItems.Count = 0 Then Exit Sub

        Dim index As Integer = 0
        Dim h_Dir As New Hashtable

        For index = 0 To ListView_Files.SelectedItems.Count - 1
            ' h_Dir makes each folder open once. Three selected files in two folders open two
            ' Explorer windows.
            Dim cPath = IO.Path.GetDirectoryName(ListView_Files.SelectedItems(index).Tag.ToString)
            If h_Dir.ContainsKey(cPath) = False Then
                h_Dir.Add(cPath, cPath)

                Try
                    ' Starting a directory path opens it in the shell. Failures are ignored.
                    Process.Start(IO.Path.GetDirectoryName(ListView_Files.SelectedItems(index).Tag.ToString))
                Catch ex As Exception

                End Try
            End If
        Next
    End Sub

    Private Sub TSM_Delete_File_Direct_Click(sender As Object, e As EventArgs) Handles TSM_Delete_File_Direct.Click

    End Sub

    Private Sub TSM_Delete_File_Click(sender As Object, e As EventArgs) Handles TSM_Delete_File.Click, TSM_Delete_File_Direct.Click

        If ListView_DUP.SelectedItems.Count = 0 Then
            my_MsgBox("Select a file", MessageBoxIcon.Exclamation, False)
            Exit Sub
        End If

        ' The confirmation is asked before anything else is checked. If no file is selected in
        ' ListView_Files, nothing is deleted.
        If my_MsgBox("Delete selected files?", MessageBoxIcon.Exclamation, True) = Windows.Forms.DialogResult.No Then Exit Sub

        Dim index As Integer = 0
        Dim cRes As Integer = 0
        Dim htDEL As New Hashtable

        Dim arrNEW As ArrayList
        ' The group list is changed in place, so the blanked entries stay visible through HT_MD5.
        arrNEW = CType(HT_MD5.Item(ListView_DUP.SelectedItems(0).Tag.ToString), ArrayList)
        Dim chg_arrNEW As Boolean = False

        For index = 0 To ListView_Files.SelectedItems.Count - 1
            Dim cFile As String = ListView_Files.SelectedItems(index).Tag.ToString
            Try
                ' The menu item that raised the click decides between the Recycle Bin and
                ' permanent deletion.
                If sender Is TSM_Delete_File Then
                    My.Computer.FileSystem.DeleteFile(cFile, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
                Else
                    My.Computer.FileSystem.DeleteFile(cFile, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.DeletePermanently)
                End If
            Catch ex As Exception

            End Try

            ' Errors from the delete are swallowed. Success is judged only by whether the file is
            ' gone afterwards.
            If Not IO.File.Exists(cFile) Then
                'rimuovo dall'array
                For cRes = 0 To arrNEW.Count - 1
                    ' Entries are set to "" instead of being removed, so the list keeps its length
                    ' and the other views skip the blanks.
                    If arrNEW(cRes) = cFile Then arrNEW(cRes) = "" : chg_arrNEW = True
                Next
            End If
        Next

        ' Rebuilding goes through the selection handler, which ignores its arguments. It refreshes
        ' the file list, the count and the preview, and removes the group row when no file is
        ' left.
        If chg_arrNEW Then ListView_DUP_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    Private Sub TSM_Copy_Path_Click(sender As Object, e As EventArgs) Handles TSM_Copy_FilePath.Click, TSM_Copy_All_Path.Click
        ' Copy All works with no selection. Copy File Path needs at least one selected file.
        If ListView_Files.SelectedItems.Count = 0 And sender Is TSM_Copy_FilePath Then
            my_MsgBox("Select a file", MessageBoxIcon.Exclamation, False)
            Exit Sub
        End If

        Dim s As Integer = 0
        Dim clipTXT As String = ""

        ' Each path ends with CRLF, including the last one.
        If sender Is TSM_Copy_FilePath Then
            For s = 0 To ListView_Files.SelectedItems.Count - 1
                clipTXT &= ListView_Files.SelectedItems(s).Tag.ToString & vbCrLf
            Next
        Else
            For s = 0 To ListView_Files.Items.Count - 1
                clipTXT &= ListView_Files.Items(s).Tag.ToString & vbCrLf
            Next
        End If

        Dim dT As DateTime = Now

        ' Clipboard.SetText throws while another process holds the clipboard. It is retried every
        ' 100 ms for about 10 seconds before the error is shown.
        Do While True
            If dT.AddSeconds(10) < Now Then Label_Status.Text = "ERROR: cannot copy data to clipboard, please retry" : Exit Do
            Try
                Clipboard.SetText(clipTXT, TextDataFormat.Text)
            Catch ex As Exception
                Threading.Thread.Sleep(100)
                Application.DoEvents()
                Continue Do
            End Try
            Exit Do
        Loop
    End Sub

    Private Sub Button_Check_Ver_Click(sender As Object, e As EventArgs) Handles Button_Check_Ver.Click
        WEB_CheckUpdate(False, Nothing)
    End Sub

    Private Sub Button_SelDir_Click(sender As Object, e As EventArgs) Handles Button_SelDir.Click
        ' The dialog opens at the current folder only when that folder exists. Otherwise it keeps
        ' its previous path.
        If TextBox_DIR.Text <> "" And IO.Directory.Exists(TextBox_DIR.Text) Then FolderBrowserDialog_SCAN.SelectedPath = TextBox_DIR.Text
        If FolderBrowserDialog_SCAN.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            TextBox_DIR.Text = FolderBrowserDialog_SCAN.SelectedPath
        End If
    End Sub

    Private Sub Label_MPS1_Click(sender As Object, e As EventArgs) Handles Label_MPS1.Click, Label_MPS2.Click
        Process.Start(WEB_Site_URL)
    End Sub
End Class
