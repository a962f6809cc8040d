''' <summary>
''' Opens a clipping window on a 1000000-byte, 500-second file and presses its play button. It
''' checks either the selection handed to the player or the message that refuses it.
''' </summary>
Public Class PlayTests

    Private Function Clip(ByVal start As String, ByVal [end] As String) As Form1
        Selvadex.My.MyProject.Forms.main.TextBox4.Text = "1000000"
        Dim window As New Form1
        window.TextBox4.Text = "1000000"
        window.TextBox5.Text = "500"
        window.TextBox6.Text = "clip.mpg"
        window.TextBox1.Text = start
        window.TextBox2.Text = [end]
        window.Show()
        Return window
    End Function

    <Fact>
    Public Sub PlaySelectedFrameHandsTheSelectionInSecondsToThePlayer()
        Dim window As Form1 = Clip("100000", "200000")
        Assert.Empty(Answer(AddressOf window.Button2.PerformClick))
        Assert.Equal("clip.mpg", window.mp1.FileName)
        ' Frames 100000 and 200000 must reach the player as 53.0 s and 103.4 s, compared to six
        ' decimal places.
        Assert.Equal(53.0, window.mp1.SelectionStart, 6)
        Assert.Equal(103.4, window.mp1.SelectionEnd, 6)
        Assert.Equal(MPPlayStateConstants.mpPlaying, window.mp1.PlayState)
    End Sub

    ''' <summary>
    ''' The cases are an empty start, an end below the start, equal positions, and an end one past
    ''' the 1000000-byte length; each must give exactly its one message.
    ''' </summary>
    <Theory>
    <InlineData("", "200000", "All fields must be filled")>
    <InlineData("200000", "100000", "The value in end frame must be greater than value in start frame")>
    <InlineData("100000", "100000", "value in both fields can not be same")>
    <InlineData("100000", "1000001", "Error !! The length entered exceeds maximum file length")>
    Public Sub PlayRefusesAPositionPairThatIsNotASelection(ByVal start As String, ByVal [end] As String, ByVal message As String)
        Dim window As Form1 = Clip(start, [end])
        Assert.Equal({message}, Answer(AddressOf window.Button2.PerformClick))
        ' A refused selection must leave the player stopped.
        Assert.Equal(MPPlayStateConstants.mpStopped, window.mp1.PlayState)
    End Sub

End Class
