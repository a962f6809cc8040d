''' <summary>
''' Writes a fixed random source file, opens a clipping window on it from 1000 to 4001 and saves
''' through the dialog. It checks the saved bytes, the header kept for dat files, and that a
''' cancelled dialog writes nothing.
''' </summary>
Public Class SaveTests

    Private ReadOnly source(9999) As Byte

    Public Sub New()
        ' Seed 7 gives the same 10000 bytes on every run.
        Call New Random(7).NextBytes(source)
    End Sub

    ''' <summary>A clipping window for the source, written with the extension given, from 1000 to 4001.</summary>
    Private Function Clip(ByVal extension As String) As Form1
        Dim path As String = IO.Path.GetTempFileName() & "." & extension
        IO.File.WriteAllBytes(path, source)
        ' The main window's length field holds the source length, 10000.
        Selvadex.My.MyProject.Forms.main.TextBox4.Text = source.Length
        Dim window As New Form1
        window.TextBox3.Text = path
        window.TextBox7.Text = extension
        window.TextBox1.Text = "1000"
        window.TextBox2.Text = "4001"
        window.Show()
        Return window
    End Function

    <Fact>
    Public Sub SaveSelectedFrameWritesTheBytesFromStartToEnd()
        Dim window As Form1 = Clip("mpg")
        Dim target As String = IO.Path.GetTempFileName() & ".mpg"
        Assert.Equal({"Clipped video file saved successfully."}, Answer(AddressOf window.Button1.PerformClick, target))
        ' Both ends count, so 1000 to 4001 gives 4001 - 1000 + 1 = 3002 bytes.
        Assert.Equal(source.Skip(1000).Take(3002), IO.File.ReadAllBytes(target))
    End Sub

    <Fact>
    Public Sub SavingADatFileKeepsItsHeader()
        Dim window As Form1 = Clip("dat")
        Dim target As String = IO.Path.GetTempFileName() & ".dat"
        Answer(AddressOf window.Button1.PerformClick, target)
        ' For dat, the first 50 bytes of the source come before the clipped range.
        Assert.Equal(source.Take(50).Concat(source.Skip(1000).Take(3002)), IO.File.ReadAllBytes(target))
    End Sub

    <Fact>
    Public Sub CancellingTheSaveDialogWritesNothing()
        Dim window As Form1 = Clip("mpg")
        Assert.Empty(Answer(AddressOf window.Button1.PerformClick, New String() {Nothing}))
        Dim target As String = IO.Path.GetTempFileName() & ".mpg"
        ' A save is made and its file deleted, so only the last cancel below could bring the
        ' target back.
        Answer(AddressOf window.Button1.PerformClick, target)
        IO.File.Delete(target)
        Assert.Empty(Answer(AddressOf window.Button1.PerformClick, New String() {Nothing}))
        Assert.False(IO.File.Exists(target))
    End Sub

End Class
