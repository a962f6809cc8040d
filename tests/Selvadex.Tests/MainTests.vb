''' <summary>
''' Builds a two-second MPEG file on disk and clicks the main window's open button through Answer
''' twice: first it cancels the file dialog, then it picks the file and checks what the new clipping
''' window received.
''' </summary>
Public Class MainTests

    ''' <summary>
    ''' Writes an MPEG-1 program stream of the given length in seconds: a pack whose clock starts at 0
    ''' with one MPEG audio frame, and a last pack whose clock stands at the end.
    ''' </summary>
    Private Shared Function WriteVideo(ByVal seconds As Integer) As String
        ' The .mpg suffix is what makes the clipping window's extension field show "mpg".
        Dim path As String = IO.Path.GetTempFileName() & ".mpg"
        Dim audio As New List(Of Byte)({0, 0, 1, &HC0, 0, 150, &HF})
        audio.AddRange({&HFF, &HFD, &H80, &HC4})
        audio.AddRange(New Byte(145) {})
        Dim video As New List(Of Byte)
        video.AddRange(Pack(0))
        video.AddRange(audio)
        ' The clock runs at 90000 ticks per second, so two seconds put the last pack at 180000 and
        ' give a duration of 2.
        video.AddRange(Pack(seconds * 90000L))
        video.AddRange({0, 0, 1, &HB9})
        IO.File.WriteAllBytes(path, video.ToArray())
        Return path
    End Function

    Private Shared Function Pack(ByVal clock As Long) As Byte()
        ' The clock is cut into bit groups spread over five bytes, with the lowest bit of several
        ' bytes set to 1 between the groups.
        Return {0, 0, 1, &HBA, CByte(&H21 Or ((clock >> 29) And &HE)), CByte((clock >> 22) And &HFF),
                CByte(((clock >> 14) And &HFE) Or 1), CByte((clock >> 7) And &HFF), CByte(((clock << 1) And &HFE) Or 1),
                &H80, 0, 1}
    End Function

    <Fact>
    Public Sub OpeningAVideoShowsItsLengthAndHandsItToANewClippingWindow()
        Dim path As String = WriteVideo(2)
        Dim start As main = Selvadex.My.MyProject.Forms.main
        start.Show()
        Dim before As Integer = Application.OpenForms.OfType(Of Form1).Count()
        ' A cancelled dialog must leave the number of clipping windows unchanged.
        Answer(AddressOf start.Button1.PerformClick, New String() {Nothing})
        Assert.Equal(before, Application.OpenForms.OfType(Of Form1).Count())

        Answer(AddressOf start.Button1.PerformClick, path)
        ' The newest open Form1 is the one this click created.
        Dim clip As Form1 = Application.OpenForms.OfType(Of Form1).Last()
        Dim length As String = New IO.FileInfo(path).Length.ToString()
        Assert.Equal(path, clip.TextBox3.Text)
        Assert.Equal(path, clip.TextBox6.Text)
        Assert.Equal(length, start.TextBox4.Text)
        Assert.Equal(length, clip.TextBox4.Text)
        Assert.Equal("2", clip.TextBox5.Text)
        Assert.Equal("mpg", clip.TextBox7.Text)
    End Sub

End Class
