' The maker's web site: update check, exe check, statistics and donation state.
Module Module_WEB
    Public PRG_Freeware As Boolean = True
    Public PRG_Donate As Boolean = False
    Public PRG_Donate_Days As Integer = 0
    Public PRG_Donate_Last_State As String = ""

    ' Counters of Timer_Update_Tick.
    Public GLB_Timer_CK_count As Integer = 0
    Public GLB_Timer_CK_onlyStats As Boolean = False

    ' The site is a setting, so that a run can point the program at another address.
    Public ReadOnly Property WEB_Site_URL As String
        Get
            Return Config_Read("webSite", "http://www.exampletools.example/", False)
        End Get
    End Property

    ' The address of a page of the site about this program.
    Private Function WEB_Page_URL(ByVal my_Page As String, Optional ByVal my_Query As String = "") As String
        Return WEB_Site_URL & my_Page & "?software=" & PRG_KEY_WebName & "&version=" & PRG_Version & my_Query
    End Function

    ' Asks a page of the site and returns its text; throws when the site does not answer.
    Private Function WEB_Get(ByVal my_Page As String, Optional ByVal my_Query As String = "") As String
        Dim req As Net.WebRequest = Net.WebRequest.Create(WEB_Page_URL(my_Page, my_Query))
        req.Timeout = 10000
        Using resp As Net.WebResponse = req.GetResponse, reader As New IO.StreamReader(resp.GetResponseStream)
            Return reader.ReadToEnd.Trim
        End Using
    End Function

    ' Starts the background checks of Timer_Update_Tick: the first tick comes soon, the tick
    ' itself sets 30 s from then on. The Boolean parameter selects nothing.
    Public Sub PRG_CheckUpdates(ByVal my_Flag As Boolean)
        GLB_Timer_CK_count = 0
        GLB_Timer_CK_onlyStats = False
        Form_Main.Timer_Update.Interval = 3000
        Form_Main.Timer_Update.Enabled = True
    End Sub

    ' True when the site answered. A newer version is offered even when silent; the download
    ' closes the program through Timer_Close so that it can be replaced. The second parameter
    ' selects nothing.
    Public Function WEB_CheckUpdate(ByVal my_Silent As Boolean, ByVal my_Extra As Object) As Boolean
        Dim webVersion As Version
        Try
            webVersion = New Version(WEB_Get("version.aspx"))
        Catch ex As Exception
            Update_LOG("ERROR [WEB_CheckUpdate] [" & ex.Message & "]", False, "", False)
            If Not my_Silent Then my_MsgBox("Cannot check for new versions: the site can't be reached", MessageBoxIcon.Error, False)
            Return False
        End Try

        If webVersion > New Version(PRG_Version) Then
            If my_MsgBox("A new version (" & webVersion.ToString & ") is available, download it now?", MessageBoxIcon.Question, True) = DialogResult.Yes Then
                Try
                    Process.Start(WEB_Page_URL("download.aspx"))
                Catch ex As Exception
                    Update_LOG("ERROR [WEB_CheckUpdate.Download] [" & ex.Message & "]", False, "", False)
                End Try
                Form_Main.Timer_Close.Enabled = True
            End If
        ElseIf Not my_Silent Then
            my_MsgBox("Your version is up to date", MessageBoxIcon.Information, False)
        End If

        Return True
    End Function

    ' Compares the running exe with the MD5 the site publishes for this version.
    Public Sub WEB_Verify_MD5_EXE()
        Dim webMD5 As String
        Try
            webMD5 = WEB_Get("md5.aspx")
        Catch ex As Exception
            Update_LOG("ERROR [WEB_Verify_MD5_EXE] [" & ex.Message & "]", False, "", False)
            Exit Sub
        End Try

        If webMD5 <> Calculate_File_MD5(PRG_EXE_Path, False) Then
            my_MsgBox("The program file is damaged or has been altered: please download it again from " & WEB_Site_URL, MessageBoxIcon.Error, False)
            Form_Main.Timer_Close.Enabled = True
        End If
    End Sub

    Public Sub GA_Track_APP()
        GA_Hit("app")
    End Sub

    Public Sub GA_Report_ERR(ByVal my_Error As String)
        GA_Hit("err&text=" & Uri.EscapeDataString(my_Error))
    End Sub

    ' Sends one hit to the site's statistics; never throws nor shows anything.
    Private Sub GA_Hit(ByVal my_Hit As String)
        Try
            WEB_Get("stats.aspx", "&hit=" & my_Hit)
        Catch ex As Exception
            Update_LOG("ERROR [GA_Hit] [" & ex.Message & "]", False, "", False)
        End Try
    End Sub

    ' Asks the site for this copy's donation state; the answer is "state|days".
    Public Sub Donate_Check(ByVal my_Days As Integer)
        Try
            Dim arrAnswer() As String = WEB_Get("donate.aspx", "&days=" & my_Days).Split("|"c)
            PRG_Donate_Last_State = arrAnswer(0)
            PRG_Donate = (arrAnswer(0) = "D")
            PRG_Donate_Days = CInt(arrAnswer(1))
        Catch ex As Exception
            Update_LOG("ERROR [Donate_Check] [" & ex.Message & "]", False, "", False)
        End Try
    End Sub
End Module
