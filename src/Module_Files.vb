' File helpers of the scan and the preview.
Module Module_Files
    ' The MD5 of the file's content as Base64 text, or "-" when the file can't be read.
    ' The Boolean parameter selects nothing.
    Public Function Calculate_File_MD5(ByVal my_File As String, ByVal my_Flag As Boolean) As String
        Try
            Using md5 As Security.Cryptography.MD5 = Security.Cryptography.MD5.Create, fs As IO.FileStream = IO.File.OpenRead(my_File)
                Return Convert.ToBase64String(md5.ComputeHash(fs))
            End Using
        Catch ex As Exception
            Update_LOG("ERROR [Calculate_File_MD5] [" & ex.Message & "]", False, "", False)
            Return "-"
        End Try
    End Function

    ' The picture in the file, or Nothing when it is not a picture. The picture is copied so that
    ' the file is closed at once: the user may delete it next. The Boolean parameter selects nothing.
    Public Function Read_Image(ByVal my_File As String, ByVal my_Flag As Boolean) As Image
        Try
            Using fs As IO.FileStream = IO.File.OpenRead(my_File), img As Image = Image.FromStream(fs)
                Return New Bitmap(img)
            End Using
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ' Opens a window with the picture at full size. The last three parameters select nothing.
    Public Sub ShowFull_Image(ByVal my_File As String, ByVal my_Title As String, ByVal my_Flag As Boolean, ByVal my_Flag2 As Boolean, ByVal my_Extra As Object)
        Dim img As Image = Read_Image(my_File, False)
        If img Is Nothing Then Exit Sub

        Dim frmImage As New Form With {.Text = my_Title, .AutoScroll = True, .ClientSize = img.Size, .StartPosition = FormStartPosition.CenterScreen}
        frmImage.Controls.Add(New PictureBox With {.Image = img, .SizeMode = PictureBoxSizeMode.AutoSize})
        AddHandler frmImage.FormClosed, Sub() img.Dispose()
        frmImage.Show()
    End Sub
End Module
