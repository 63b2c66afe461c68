' The stand-in site of stubs/WebSite, started on the tests' port with the published exe given; it
' keeps what the site prints, one line a hit.
Public Class Site
    Implements IDisposable

    Public ReadOnly Lines As New Concurrent.ConcurrentQueue(Of String)
    Private ReadOnly PRV_Process As Process

    Public Sub New(ByVal publishedExe As String)
        ' The program is started first: at its start the tests find no site.
        Dim started As Form_Main = Window
        Dim siteExe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "WebSite.exe")
        PRV_Process = Process.Start(New ProcessStartInfo("mono", """" & siteExe & """ " & SitePort & " """ & publishedExe & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        AddHandler PRV_Process.OutputDataReceived, Sub(sender, e) If e.Data IsNot Nothing Then Lines.Enqueue(e.Data)
        PRV_Process.BeginOutputReadLine()
        WaitFor(Function() Lines.Any(Function(l) l.StartsWith("READY")))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        PRV_Process.Kill()
        PRV_Process.WaitForExit()
    End Sub

    ' A published build of the program with a higher version than this one.
    Public Shared Function NewerBuild() As String
        Dim name As New Reflection.AssemblyName("MyDuplicateFileFinder") With {.Version = New Version(99, 0, 0, 0)}
        Dim builder As Reflection.Emit.AssemblyBuilder = AppDomain.CurrentDomain.DefineDynamicAssembly(name, Reflection.Emit.AssemblyBuilderAccess.Save, Home)
        builder.DefineDynamicModule("MyDuplicateFileFinder", "MyDuplicateFileFinder.exe")
        builder.Save("MyDuplicateFileFinder.exe")
        Return Path.Combine(Home, "MyDuplicateFileFinder.exe")
    End Function

    ' The program's own exe.
    Public Shared ReadOnly Property ProgramExe As String
        Get
            Return GetType(Form_Main).Assembly.Location
        End Get
    End Property
End Class
