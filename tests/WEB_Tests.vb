' What the program asks of its maker's site, against the stand-in site of stubs/WebSite.
Public Class WEB_Tests
    <Fact>
    Public Sub CheckForNewVersions_OffersANewerOneOrSaysUpToDate()
        Assert.Equal("Cannot check for new versions: the site can't be reached", Answering(Sub() Window.Button_Check_Ver.PerformClick(), "OK"))

        Using New Site(Site.ProgramExe)
            Assert.Equal("Your version is up to date", Answering(Sub() Window.Button_Check_Ver.PerformClick(), "OK"))
        End Using

        Using New Site(Site.NewerBuild)
            Assert.Equal("A new version (99.0.0.0) is available, download it now?", Answering(Sub() Window.Button_Check_Ver.PerformClick(), "Yes"))
        End Using
        ' The program closes so that the download can replace it.
        Assert.True(Ask(Function() Window.Timer_Close.Enabled))
        Act(Sub() Window.Timer_Close.Enabled = False)
    End Sub

    <Fact>
    Public Sub ExeCheck_WarnsAndClosesWhenTheExeIsNotThePublishedOne()
        ' Run by itself, the program checks its own exe.
        Act(Sub() Init_PRG_Data(Site.ProgramExe))
        Dim changedExe As String = Path.Combine(Home, "changed.exe")
        File.Copy(Site.ProgramExe, changedExe)
        File.AppendAllText(changedExe, "x")

        Using New Site(Site.ProgramExe)
            Assert.Equal("", Answering(Sub() WEB_Verify_MD5_EXE(), "OK"))
        End Using
        Assert.False(Ask(Function() Window.Timer_Close.Enabled))

        Using New Site(changedExe)
            Assert.StartsWith("The program file is damaged or has been altered", Answering(Sub() WEB_Verify_MD5_EXE(), "OK"))
        End Using
        Assert.True(Ask(Function() Window.Timer_Close.Enabled))
        Act(Sub() Window.Timer_Close.Enabled = False)
    End Sub

    <Fact>
    Public Sub BackgroundChecks_CheckForUpdatesThenSendStatistics()
        Using site As New Site(Site.ProgramExe)
            Act(Sub() PRG_CheckUpdates(False))
            ' The first tick: a silent update check that the site answers.
            WaitFor(Function() GLB_Timer_CK_onlyStats)
            ' The next tick, sooner than in 30 s: statistics, and the timer stops for good.
            Act(Sub() Window.Timer_Update.Interval = 100)
            WaitFor(Function() site.Lines.Any(Function(l) l.EndsWith("&hit=app")))
            Assert.False(Ask(Function() Window.Timer_Update.Enabled))

            GA_Report_ERR("Button_SCAN_Click [failed]")
            Assert.Contains(site.Lines, Function(l) l.EndsWith("&hit=err&text=Button_SCAN_Click%20%5Bfailed%5D"))
        End Using
    End Sub
End Class
