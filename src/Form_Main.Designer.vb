<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Main
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"99.999.999.999", ".aspx"}, -1)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Main))
        Me.TextBox_DIR = New System.Windows.Forms.TextBox()
        Me.Button_SelDir = New System.Windows.Forms.Button()
        Me.ListView_DUP = New System.Windows.Forms.ListView()
        Me.ColumnHeader_Size = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeaderEXT = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader_MD5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader_TOT = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Panel_DUP = New System.Windows.Forms.Panel()
        Me.Button_SCAN = New System.Windows.Forms.Button()
        Me.Label_Status = New System.Windows.Forms.Label()
        Me.Timer_Update = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_Close = New System.Windows.Forms.Timer(Me.components)
        Me.CMS_FullImage = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Label_Preview = New System.Windows.Forms.Label()
        Me.ListView_Files = New System.Windows.Forms.ListView()
        Me.ColumnHeader_Path = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader_File = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader_Date = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CMS_File = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSM_Browse_Dir = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_Delete_File = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSM_Copy_FilePath = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_Copy_All_Path = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label_MPS2 = New System.Windows.Forms.Label()
        Me.Button_Check_Ver = New System.Windows.Forms.Button()
        Me.Label_MPS1 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.WebBrowser_Sponsor = New System.Windows.Forms.WebBrowser()
        Me.FolderBrowserDialog_SCAN = New System.Windows.Forms.FolderBrowserDialog()
        Me.CheckBox_Debug_ALL = New System.Windows.Forms.CheckBox()
        Me.TSM_Delete_File_Direct = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.CMS_File.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBox_DIR
        '
        Me.TextBox_DIR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_DIR.Location = New System.Drawing.Point(4, 13)
        Me.TextBox_DIR.Name = "TextBox_DIR"
        Me.TextBox_DIR.Size = New System.Drawing.Size(331, 20)
        Me.TextBox_DIR.TabIndex = 0
        Me.TextBox_DIR.Text = "C:\"
        '
        'Button_SelDir
        '
        Me.Button_SelDir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_SelDir.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_SelDir.Location = New System.Drawing.Point(341, 12)
        Me.Button_SelDir.Name = "Button_SelDir"
        Me.Button_SelDir.Size = New System.Drawing.Size(108, 23)
        Me.Button_SelDir.TabIndex = 1
        Me.Button_SelDir.Text = "Select directory"
        Me.Button_SelDir.UseVisualStyleBackColor = True
        '
        'ListView_DUP
        '
        Me.ListView_DUP.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListView_DUP.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader_Size, Me.ColumnHeaderEXT, Me.ColumnHeader_MD5, Me.ColumnHeader_TOT})
        Me.ListView_DUP.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListView_DUP.FullRowSelect = True
        Me.ListView_DUP.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1})
        Me.ListView_DUP.Location = New System.Drawing.Point(4, 99)
        Me.ListView_DUP.MultiSelect = False
        Me.ListView_DUP.Name = "ListView_DUP"
        Me.ListView_DUP.Size = New System.Drawing.Size(445, 180)
        Me.ListView_DUP.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ListView_DUP.TabIndex = 2
        Me.ListView_DUP.UseCompatibleStateImageBehavior = False
        Me.ListView_DUP.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader_Size
        '
        Me.ColumnHeader_Size.Text = "Size"
        Me.ColumnHeader_Size.Width = 126
        '
        'ColumnHeaderEXT
        '
        Me.ColumnHeaderEXT.Text = "EXT"
        Me.ColumnHeaderEXT.Width = 54
        '
        'ColumnHeader_MD5
        '
        Me.ColumnHeader_MD5.Text = "MD5"
        Me.ColumnHeader_MD5.Width = 169
        '
        'ColumnHeader_TOT
        '
        Me.ColumnHeader_TOT.Text = "Files"
        Me.ColumnHeader_TOT.Width = 64
        '
        'Panel_DUP
        '
        Me.Panel_DUP.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel_DUP.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel_DUP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel_DUP.Location = New System.Drawing.Point(453, 99)
        Me.Panel_DUP.Name = "Panel_DUP"
        Me.Panel_DUP.Size = New System.Drawing.Size(320, 180)
        Me.Panel_DUP.TabIndex = 3
        '
        'Button_SCAN
        '
        Me.Button_SCAN.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_SCAN.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_SCAN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_SCAN.Location = New System.Drawing.Point(453, 12)
        Me.Button_SCAN.Name = "Button_SCAN"
        Me.Button_SCAN.Size = New System.Drawing.Size(78, 23)
        Me.Button_SCAN.TabIndex = 4
        Me.Button_SCAN.Text = "SCAN"
        Me.Button_SCAN.UseVisualStyleBackColor = True
        '
        'Label_Status
        '
        Me.Label_Status.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_Status.BackColor = System.Drawing.Color.OliveDrab
        Me.Label_Status.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Status.ForeColor = System.Drawing.Color.White
        Me.Label_Status.Location = New System.Drawing.Point(4, 44)
        Me.Label_Status.Name = "Label_Status"
        Me.Label_Status.Size = New System.Drawing.Size(527, 24)
        Me.Label_Status.TabIndex = 5
        Me.Label_Status.Text = ". . . l o a d i n g . . .       p l e a s e   w a i t"
        Me.Label_Status.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Timer_Update
        '
        Me.Timer_Update.Interval = 30000
        '
        'Timer_Close
        '
        Me.Timer_Close.Interval = 10000
        '
        'CMS_FullImage
        '
        Me.CMS_FullImage.Name = "CMS_FullImage"
        Me.CMS_FullImage.Size = New System.Drawing.Size(61, 4)
        '
        'Label_Preview
        '
        Me.Label_Preview.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_Preview.BackColor = System.Drawing.Color.YellowGreen
        Me.Label_Preview.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Preview.ForeColor = System.Drawing.Color.Blue
        Me.Label_Preview.Location = New System.Drawing.Point(453, 73)
        Me.Label_Preview.Name = "Label_Preview"
        Me.Label_Preview.Size = New System.Drawing.Size(320, 26)
        Me.Label_Preview.TabIndex = 6
        Me.Label_Preview.Text = "P r e v i e w"
        Me.Label_Preview.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ListView_Files
        '
        Me.ListView_Files.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListView_Files.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader_Path, Me.ColumnHeader_File, Me.ColumnHeader_Date})
        Me.ListView_Files.ContextMenuStrip = Me.CMS_File
        Me.ListView_Files.FullRowSelect = True
        Me.ListView_Files.Location = New System.Drawing.Point(4, 282)
        Me.ListView_Files.Name = "ListView_Files"
        Me.ListView_Files.Size = New System.Drawing.Size(769, 140)
        Me.ListView_Files.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ListView_Files.TabIndex = 7
        Me.ListView_Files.UseCompatibleStateImageBehavior = False
        Me.ListView_Files.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader_Path
        '
        Me.ColumnHeader_Path.Text = "Path"
        Me.ColumnHeader_Path.Width = 321
        '
        'ColumnHeader_File
        '
        Me.ColumnHeader_File.Text = "File"
        Me.ColumnHeader_File.Width = 276
        '
        'ColumnHeader_Date
        '
        Me.ColumnHeader_Date.Text = "Creation Date"
        Me.ColumnHeader_Date.Width = 136
        '
        'CMS_File
        '
        Me.CMS_File.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSM_Browse_Dir, Me.ToolStripSeparator2, Me.TSM_Delete_File, Me.TSM_Delete_File_Direct, Me.ToolStripSeparator1, Me.TSM_Copy_FilePath, Me.TSM_Copy_All_Path})
        Me.CMS_File.Name = "CMS_File"
        Me.CMS_File.Size = New System.Drawing.Size(284, 126)
        '
        'TSM_Browse_Dir
        '
        Me.TSM_Browse_Dir.Name = "TSM_Browse_Dir"
        Me.TSM_Browse_Dir.Size = New System.Drawing.Size(283, 22)
        Me.TSM_Browse_Dir.Text = "Browse selected path"
        '
        'TSM_Delete_File
        '
        Me.TSM_Delete_File.Name = "TSM_Delete_File"
        Me.TSM_Delete_File.Size = New System.Drawing.Size(283, 22)
        Me.TSM_Delete_File.Text = "Delete selected file(s) (send to trashcan)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(280, 6)
        '
        'TSM_Copy_FilePath
        '
        Me.TSM_Copy_FilePath.Name = "TSM_Copy_FilePath"
        Me.TSM_Copy_FilePath.Size = New System.Drawing.Size(283, 22)
        Me.TSM_Copy_FilePath.Text = "Copy selected path to clipboard"
        '
        'TSM_Copy_All_Path
        '
        Me.TSM_Copy_All_Path.Name = "TSM_Copy_All_Path"
        Me.TSM_Copy_All_Path.Size = New System.Drawing.Size(283, 22)
        Me.TSM_Copy_All_Path.Text = "Copy all path to clipboard"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.YellowGreen
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(4, 73)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(445, 26)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Duplicate files found"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label_MPS2
        '
        Me.Label_MPS2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_MPS2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label_MPS2.ForeColor = System.Drawing.Color.MediumBlue
        Me.Label_MPS2.Location = New System.Drawing.Point(551, 23)
        Me.Label_MPS2.Name = "Label_MPS2"
        Me.Label_MPS2.Size = New System.Drawing.Size(222, 13)
        Me.Label_MPS2.TabIndex = 9
        Me.Label_MPS2.Text = "Visit our site: www.exampletools.example"
        Me.Label_MPS2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Button_Check_Ver
        '
        Me.Button_Check_Ver.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Check_Ver.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_Check_Ver.Location = New System.Drawing.Point(583, 45)
        Me.Button_Check_Ver.Name = "Button_Check_Ver"
        Me.Button_Check_Ver.Size = New System.Drawing.Size(159, 23)
        Me.Button_Check_Ver.TabIndex = 10
        Me.Button_Check_Ver.Text = "Check for new versions"
        Me.Button_Check_Ver.UseVisualStyleBackColor = True
        '
        'Label_MPS1
        '
        Me.Label_MPS1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_MPS1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label_MPS1.ForeColor = System.Drawing.Color.MediumBlue
        Me.Label_MPS1.Location = New System.Drawing.Point(548, 6)
        Me.Label_MPS1.Name = "Label_MPS1"
        Me.Label_MPS1.Size = New System.Drawing.Size(225, 13)
        Me.Label_MPS1.TabIndex = 11
        Me.Label_MPS1.Text = "(C) 2014 Example Tools"
        Me.Label_MPS1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.GroupBox4.Controls.Add(Me.WebBrowser_Sponsor)
        Me.GroupBox4.Location = New System.Drawing.Point(14, 428)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(749, 112)
        Me.GroupBox4.TabIndex = 114
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "This software is offered for free by this sponsor"
        '
        'WebBrowser_Sponsor
        '
        Me.WebBrowser_Sponsor.IsWebBrowserContextMenuEnabled = False
        Me.WebBrowser_Sponsor.Location = New System.Drawing.Point(10, 15)
        Me.WebBrowser_Sponsor.Margin = New System.Windows.Forms.Padding(0)
        Me.WebBrowser_Sponsor.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser_Sponsor.Name = "WebBrowser_Sponsor"
        Me.WebBrowser_Sponsor.ScriptErrorsSuppressed = True
        Me.WebBrowser_Sponsor.ScrollBarsEnabled = False
        Me.WebBrowser_Sponsor.Size = New System.Drawing.Size(728, 90)
        Me.WebBrowser_Sponsor.TabIndex = 95
        '
        'FolderBrowserDialog_SCAN
        '
        Me.FolderBrowserDialog_SCAN.ShowNewFolderButton = False
        '
        'CheckBox_Debug_ALL
        '
        Me.CheckBox_Debug_ALL.AutoSize = True
        Me.CheckBox_Debug_ALL.Location = New System.Drawing.Point(537, 49)
        Me.CheckBox_Debug_ALL.Name = "CheckBox_Debug_ALL"
        Me.CheckBox_Debug_ALL.Size = New System.Drawing.Size(45, 17)
        Me.CheckBox_Debug_ALL.TabIndex = 115
        Me.CheckBox_Debug_ALL.Text = "ALL"
        Me.CheckBox_Debug_ALL.UseVisualStyleBackColor = True
        Me.CheckBox_Debug_ALL.Visible = False
        '
        'TSM_Delete_File_Direct
        '
        Me.TSM_Delete_File_Direct.Name = "TSM_Delete_File_Direct"
        Me.TSM_Delete_File_Direct.Size = New System.Drawing.Size(283, 22)
        Me.TSM_Delete_File_Direct.Text = "Delete selected file(s)"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(280, 6)
        '
        'Form_Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(779, 548)
        Me.Controls.Add(Me.CheckBox_Debug_ALL)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.Label_MPS1)
        Me.Controls.Add(Me.Button_Check_Ver)
        Me.Controls.Add(Me.Label_MPS2)
        Me.Controls.Add(Me.Label_Status)
        Me.Controls.Add(Me.Label_Preview)
        Me.Controls.Add(Me.ListView_Files)
        Me.Controls.Add(Me.Panel_DUP)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBox_DIR)
        Me.Controls.Add(Me.ListView_DUP)
        Me.Controls.Add(Me.Button_SelDir)
        Me.Controls.Add(Me.Button_SCAN)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(795, 586)
        Me.Name = "Form_Main"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "My Duplicate File Finder"
        Me.CMS_File.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox_DIR As System.Windows.Forms.TextBox
    Friend WithEvents Button_SelDir As System.Windows.Forms.Button
    Friend WithEvents ListView_DUP As System.Windows.Forms.ListView
    Friend WithEvents Panel_DUP As System.Windows.Forms.Panel
    Friend WithEvents Button_SCAN As System.Windows.Forms.Button
    Friend WithEvents Label_Status As System.Windows.Forms.Label
    Friend WithEvents Timer_Update As System.Windows.Forms.Timer
    Friend WithEvents Timer_Close As Timer
    Friend WithEvents CMS_FullImage As ContextMenuStrip
    Friend WithEvents ColumnHeader_Size As ColumnHeader
    Friend WithEvents ColumnHeaderEXT As ColumnHeader
    Friend WithEvents ColumnHeader_MD5 As ColumnHeader
    Friend WithEvents ColumnHeader_TOT As ColumnHeader
    Friend WithEvents Label_Preview As Label
    Friend WithEvents ListView_Files As ListView
    Friend WithEvents ColumnHeader_Path As ColumnHeader
    Friend WithEvents ColumnHeader_File As ColumnHeader
    Friend WithEvents ColumnHeader_Date As ColumnHeader
    Friend WithEvents CMS_File As ContextMenuStrip
    Friend WithEvents TSM_Browse_Dir As ToolStripMenuItem
    Friend WithEvents TSM_Delete_File As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents TSM_Copy_FilePath As ToolStripMenuItem
    Friend WithEvents TSM_Copy_All_Path As ToolStripMenuItem
    Friend WithEvents Label2 As Label
    Friend WithEvents Label_MPS2 As Label
    Friend WithEvents Button_Check_Ver As Button
    Friend WithEvents Label_MPS1 As Label
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents WebBrowser_Sponsor As WebBrowser
    Friend WithEvents FolderBrowserDialog_SCAN As FolderBrowserDialog
    Friend WithEvents CheckBox_Debug_ALL As CheckBox
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents TSM_Delete_File_Direct As ToolStripMenuItem
End Class
