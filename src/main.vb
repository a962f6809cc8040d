Public Class main

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Opens a video file, shows its length in bytes and hands it to a new clipping window.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If ofd.ShowDialog() <> DialogResult.OK Then
            Exit Sub
        End If
        TextBox4.Text = FileLen(ofd.FileName)

        Dim clip As New Form1
        clip.TextBox3.Text = ofd.FileName
        clip.TextBox6.Text = ofd.FileName
        clip.TextBox4.Text = TextBox4.Text
        clip.mp1.FileName = ofd.FileName
        clip.TextBox5.Text = clip.mp1.Duration
        clip.TextBox7.Text = Mid(IO.Path.GetExtension(ofd.FileName), 2)
        clip.Show()
    End Sub

End Class
