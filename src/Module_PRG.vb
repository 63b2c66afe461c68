' Program data, settings, log and messages shared by the forms.
Module Module_PRG
    Public PRG_Loading As Boolean = False
    Public PRG_Exit As Boolean = False
    Public PRG_Title As String = ""
    Public PRG_Version As String = ""
    ' The program's key on its maker's site.
    Public PRG_KEY_WebName As String = ""
    ' The running exe, whose MD5 WEB_Verify_MD5_EXE checks with the site.
    Public PRG_EXE_Path As String = ""
    Public DEBUG_MODE As Boolean = False
    ' Groups of the last scan: the key is size|MD5, the value the ArrayList of its files.
    Public HT_MD5 As New Hashtable

    Private PRV_Config_File As String = ""
    Private PRV_Log_File As String = ""

    Public Sub Init_PRG_Data(ByVal my_EXE_Path As String)
        ' Title, version and web key come from this program's own assembly, not the entry one:
        ' under a test runner the entry assembly is the runner.
        Dim prgAssembly As Reflection.Assembly = GetType(Module_PRG).Assembly
        PRG_KEY_WebName = prgAssembly.GetName.Name
        PRG_Version = prgAssembly.GetName.Version.ToString
        PRG_Title = CType(Attribute.GetCustomAttribute(prgAssembly, GetType(Reflection.AssemblyTitleAttribute)), Reflection.AssemblyTitleAttribute).Title
        PRG_EXE_Path = my_EXE_Path

        ' Settings and log live in a folder of the program's own under the user's application data.
        Dim cDir As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), PRG_KEY_WebName)
        IO.Directory.CreateDirectory(cDir)
        PRV_Config_File = IO.Path.Combine(cDir, "settings.ini")
        PRV_Log_File = IO.Path.Combine(cDir, "log.txt")

        DEBUG_MODE = (Config_Read("debug", "0", False) = "1")
    End Sub

    Public Sub Admin_Rights_Check()
        Try
            Dim principal As New Security.Principal.WindowsPrincipal(Security.Principal.WindowsIdentity.GetCurrent)
            Update_LOG("Administrator rights: " & principal.IsInRole(Security.Principal.WindowsBuiltInRole.Administrator), False, "", False)
        Catch ex As Exception
            Update_LOG("ERROR [Admin_Rights_Check] [" & ex.Message & "]", False, "", False)
        End Try
    End Sub

    ' The settings file holds one key=value a line. The Boolean and String parameters select
    ' nothing: every caller passes False and "".
    Public Function Config_Read(ByVal cfg_Key As String, ByVal cfg_Default As String, ByVal cfg_Flag As Boolean) As String
        If IO.File.Exists(PRV_Config_File) Then
            For Each cLine As String In IO.File.ReadAllLines(PRV_Config_File)
                If cLine.StartsWith(cfg_Key & "=") Then Return cLine.Substring(cfg_Key.Length + 1)
            Next
        End If

        Return cfg_Default
    End Function

    Public Sub Config_Save(ByVal cfg_Key As String, ByVal cfg_Value As String, ByVal cfg_Text As String, ByVal cfg_Flag As Boolean, ByVal cfg_Flag2 As Boolean)
        Try
            Dim arrLines As New List(Of String)
            If IO.File.Exists(PRV_Config_File) Then arrLines.AddRange(IO.File.ReadAllLines(PRV_Config_File))

            arrLines.RemoveAll(Function(cLine) cLine.StartsWith(cfg_Key & "="))
            arrLines.Add(cfg_Key & "=" & cfg_Value)

            IO.File.WriteAllLines(PRV_Config_File, arrLines)
        Catch ex As Exception
            Update_LOG("ERROR [Config_Save] [" & ex.Message & "]", False, "", False)
        End Try
    End Sub

    ' Appends a dated line to the log file and never throws. The last three parameters select
    ' nothing: every caller passes False, "" and False.
    Public Sub Update_LOG(ByVal log_Text As String, ByVal log_Flag As Boolean, ByVal log_Text2 As String, ByVal log_Flag2 As Boolean)
        Try
            IO.File.AppendAllText(PRV_Log_File, Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & log_Text & Environment.NewLine)
        Catch ex As Exception

        End Try
    End Sub

    Public Function my_MsgBox(ByVal msg_Text As String, ByVal msg_Icon As MessageBoxIcon, ByVal msg_YesNo As Boolean) As DialogResult
        Return MessageBox.Show(msg_Text, PRG_Title, If(msg_YesNo, MessageBoxButtons.YesNo, MessageBoxButtons.OK), msg_Icon)
    End Function
End Module
