Namespace boxedge
''' <summary>
''' Lets the user pick the video config file. OK returns DialogResult.OK with the path in
''' strVideoConfFilePath; an empty path, or Cancel, means image files only.
''' </summary>
Public Class frmSelectVideoConfFile

    Public strVideoConfFilePath As String = ""

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtVideoConfFilePath.Text = OpenFileDialog1.FileName
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        strVideoConfFilePath = txtVideoConfFilePath.Text
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
End Namespace
