Imports System.IO
Public Class settings

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        Me.Close()
    End Sub

    Private Sub btn_browse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_browse.Click
        Me.fbd.ShowDialog()
        Me.txt_folderpath.Text = fbd.SelectedPath
    End Sub

    Private Sub settings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The path is relative to the working directory, so a missing file makes this constructor
        ' throw.
        Dim reader As StreamReader = New StreamReader("settings/settings.txt")
        txt_folderpath.Text = reader.ReadToEnd()
        reader.Close()
    End Sub

    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click
        Dim path As String = ("settings/settings.txt")
        If System.IO.File.Exists(path) Then
            System.IO.File.Delete(path)
        End If
        ' The old file is deleted first, so appending leaves one line. WriteLine adds a line
        ' break, which loading reads back with the path.
        Using file As StreamWriter = New StreamWriter("settings/settings.txt", True)
            file.WriteLine(Me.txt_folderpath.Text)
            Me.Close()
        End Using
    End Sub

End Class
