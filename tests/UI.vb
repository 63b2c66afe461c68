Imports System.Threading

' Starts the program as it starts itself (My.Application with Form_Main as its main form) on a UI
' thread of its own, with settings, log and trash in a folder of the tests' own, and acts on its
' window as a user does: each action runs on that UI thread.
Public Module UI
    Public ReadOnly Home As String = Path.Combine(Path.GetTempPath, "MyDuplicateFileFinder.Tests." & Process.GetCurrentProcess.Id)
    Public ReadOnly SitePort As Integer = FreePort()
    Private PRV_Form As Form_Main
    Private PRV_StartState As String

    Public ReadOnly Property Window As Form_Main
        Get
            If PRV_Form Is Nothing Then Start()
            Return PRV_Form
        End Get
    End Property

    ' The window right after the start: title|folder|status|Timer_Update started|ALL shown. The
    ' start then stops Timer_Update, so that no background check runs into the tests.
    Public ReadOnly Property StartState As String
        Get
            If PRV_Form Is Nothing Then Start()
            Return PRV_StartState
        End Get
    End Property

    Private Sub Start()
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(Home, "config"))
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.Combine(Home, "data"))
        Directory.CreateDirectory(Path.Combine(Home, "config", "MyDuplicateFileFinder"))
        File.WriteAllLines(Path.Combine(Home, "config", "MyDuplicateFileFinder", "settings.ini"), {"lastDir=" & Home, "debug=1", "webSite=http://127.0.0.1:" & SitePort & "/"})

        Dim uiThread As New Thread(Sub() My_Duplicate_File_Finder.My.MyProject.Application.Run(New String() {}))
        uiThread.IsBackground = True
        uiThread.Start()

        ' The load ends with the status line cleared.
        Do Until PRV_Form IsNot Nothing AndAlso PRV_Form.IsHandleCreated AndAlso Ask(Function() PRV_Form.Label_Status.Text) = ""
            Thread.Sleep(50)
            PRV_Form = Application.OpenForms.OfType(Of Form_Main).FirstOrDefault
        Loop
        PRV_StartState = Ask(Function() String.Join("|", PRV_Form.Text, PRV_Form.TextBox_DIR.Text, PRV_Form.Label_Status.Text, PRV_Form.Timer_Update.Enabled, PRV_Form.CheckBox_Debug_ALL.Visible))
        Act(Sub() PRV_Form.Timer_Update.Enabled = False)
        ' Before the runner ends, the window is closed on its own thread, as a user closes it.
        AddHandler AppDomain.CurrentDomain.DomainUnload, Sub()
                                                             Act(Sub() PRV_Form.Close())
                                                             Directory.Delete(Home, True)
                                                         End Sub
    End Sub

    Public Sub Act(ByVal action As Action)
        Window.Invoke(action)
    End Sub

    Public Function Ask(Of T)(ByVal question As Func(Of T)) As T
        Return CType(Window.Invoke(question), T)
    End Function

    ' Does the action and, while it waits on a dialog, the answer: run on the UI thread until it
    ' returns True.
    Public Sub AnsweringDialog(ByVal action As Action, ByVal answer As Func(Of Boolean))
        Dim done As IAsyncResult = Window.BeginInvoke(action)
        Do Until done.IsCompleted OrElse Ask(answer)
            Thread.Sleep(50)
        Loop
        Window.EndInvoke(done)
    End Sub

    ' Does the action and presses the button named on the first message box it opens; returns the
    ' box's text, or "" when the action ended with no box.
    Public Function Answering(ByVal action As Action, ByVal button As String) As String
        Dim boxText As String = ""
        AnsweringDialog(action, Function()
                                    Dim box As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType.Name = "MessageBoxForm")
                                    If box Is Nothing Then Return False
                                    boxText = Field(box, "msgbox_text").ToString
                                    box.Controls.OfType(Of Button).First(Function(c) c.Text = button).PerformClick()
                                    Return True
                                End Function)
        Return boxText
    End Function

    ' What the window keeps out of reach of a test: a private field, a protected On... method.
    Public Function Field(ByVal owner As Object, ByVal name As String) As Object
        Return owner.GetType.GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(owner)
    End Function

    Public Sub Raise(ByVal target As Control, ByVal onEvent As String, ByVal args As EventArgs)
        Act(Sub() target.GetType.GetMethod(onEvent, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, {args}))
    End Sub

    Public Sub WaitFor(ByVal condition As Func(Of Boolean))
        Dim deadline As Date = Now.AddSeconds(30)
        Do Until condition() OrElse Now > deadline
            Thread.Sleep(50)
        Loop
        Assert.True(condition())
    End Sub

    ' A folder of the tests' own, with the files given: relative path and content.
    Public Function MakeFolder(ByVal ParamArray files() As String) As String
        Dim cDir As String = Path.Combine(Home, Guid.NewGuid.ToString("N"))
        For i As Integer = 0 To files.Length - 1 Step 2
            Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(cDir, files(i))))
            File.WriteAllText(Path.Combine(cDir, files(i)), files(i + 1))
        Next
        Return cDir
    End Function

    ' Scans the folder through the window and returns its rows.
    Public Function Scan(ByVal cDir As String) As String()
        Act(Sub()
                Window.TextBox_DIR.Text = cDir
                Window.Button_SCAN.PerformClick()
            End Sub)
        Return Rows()
    End Function

    ' The rows of the duplicate list as text: size, extension and file count.
    Public Function Rows() As String()
        Return Ask(Function() Window.ListView_DUP.Items.Cast(Of ListViewItem).Select(Function(r) r.Text.Trim & " " & r.SubItems(1).Text.Trim & " " & r.SubItems(3).Text).ToArray)
    End Function

    ' The rows of the file list: folder and name.
    Public Function Files() As String()
        Return Ask(Function() Window.ListView_Files.Items.Cast(Of ListViewItem).Select(Function(r) Path.Combine(r.Text, r.SubItems(1).Text)).ToArray)
    End Function

    Public Sub SelectFiles(ByVal ParamArray paths() As String)
        Act(Sub()
                For Each r As ListViewItem In Window.ListView_Files.Items
                    r.Selected = paths.Contains(r.Tag.ToString)
                Next
            End Sub)
    End Sub

    ' Opens the row of the duplicate list whose extension is given.
    Public Sub OpenGroup(ByVal ext As String)
        Act(Sub() Window.ListView_DUP.Items.Cast(Of ListViewItem).First(Function(r) r.SubItems(1).Text.Trim = ext).Selected = True)
    End Sub

    Public ReadOnly Property LogFile As String
        Get
            Return Path.Combine(Home, "config", "MyDuplicateFileFinder", "log.txt")
        End Get
    End Property

    Private Function FreePort() As Integer
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        listener.Start()
        FreePort = CType(listener.LocalEndpoint, Net.IPEndPoint).Port
        listener.Stop()
    End Function
End Module
