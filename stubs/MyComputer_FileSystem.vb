' STAND-IN for one member of Microsoft.VisualBasic: My.Computer.FileSystem.DeleteFile(file, UIOption,
' RecycleOption). Mono's Microsoft.VisualBasic on this machine throws DirectoryNotFoundException from it
' for every file, so Form_Main could delete nothing. The program's build compiles this file in: the
' partial MyComputer shadows FileSystem with the class below, whose DeleteFile is its only member.
Namespace My
    Partial Friend Class MyComputer
        Private ReadOnly PRV_FileSystem As New MyFileSystem

        Public Shadows ReadOnly Property FileSystem As MyFileSystem
            Get
                Return PRV_FileSystem
            End Get
        End Property
    End Class

    Friend Class MyFileSystem
        ' DeletePermanently deletes the file; SendToRecycleBin moves it into the user's trash as
        ' freedesktop.org lays it out: the file under Trash/files, its origin under Trash/info.
        Public Sub DeleteFile(ByVal file As String, ByVal showUI As FileIO.UIOption, ByVal recycle As FileIO.RecycleOption)
            If recycle = FileIO.RecycleOption.DeletePermanently Then
                IO.File.Delete(file)
                Exit Sub
            End If

            Dim trashDir As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Trash")
            IO.Directory.CreateDirectory(IO.Path.Combine(trashDir, "files"))
            IO.Directory.CreateDirectory(IO.Path.Combine(trashDir, "info"))

            ' A name already in the trash gets a number: name.2.ext, name.3.ext, ...
            Dim trashName As String = IO.Path.GetFileName(file)
            Dim cnt As Integer = 1
            Do While IO.File.Exists(IO.Path.Combine(trashDir, "info", trashName & ".trashinfo"))
                cnt += 1
                trashName = IO.Path.GetFileNameWithoutExtension(file) & "." & cnt & IO.Path.GetExtension(file)
            Loop

            IO.File.WriteAllText(IO.Path.Combine(trashDir, "info", trashName & ".trashinfo"), "[Trash Info]" & vbLf & "Path=" & New Uri(IO.Path.GetFullPath(file)).AbsolutePath & vbLf & "DeletionDate=" & Now.ToString("yyyy-MM-ddTHH:mm:ss") & vbLf)
            IO.File.Move(file, IO.Path.Combine(trashDir, "files", trashName))
        End Sub
    End Class
End Namespace
