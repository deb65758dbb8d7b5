Imports System.IO
Public Class settings

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        Me.Close()
    End Sub

    Private Sub btn_browse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_browse.Click
        If Me.fbd.ShowDialog() = DialogResult.OK Then
            Me.txt_folderpath.Text = fbd.SelectedPath
        End If
    End Sub

    Private Sub settings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The path is relative to the working directory; without the file the box stays empty.
        If File.Exists("settings/settings.txt") Then
            Dim reader As StreamReader = New StreamReader("settings/settings.txt")
            txt_folderpath.Text = reader.ReadLine()
            reader.Close()
        End If
    End Sub

    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click
        Dim path As String = ("settings/settings.txt")
        If System.IO.File.Exists(path) Then
            System.IO.File.Delete(path)
        End If
        ' The old file is deleted first, so appending leaves one line. WriteLine adds a line
        ' break, which loading leaves out.
        Using file As StreamWriter = New StreamWriter("settings/settings.txt", True)
            file.WriteLine(Me.txt_folderpath.Text)
            Me.Close()
        End Using
    End Sub

End Class
