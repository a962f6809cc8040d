''' <summary>
''' Checks that the position field takes typed digits and backspace but refuses any other character
''' with a message, leaving its text unchanged.
''' </summary>
Public Class KeyPressTests

    ''' <summary>Hands the field the character message that a typed key brings.</summary>
    Private Sub Type(ByVal field As TextBox, ByVal key As Char)
        ' &H102 is the Win32 character message, carrying the key's code as its word parameter.
        Dim typed As Message = Message.Create(field.Handle, &H102, New IntPtr(AscW(key)), IntPtr.Zero)
        ' WndProc is protected, so reflection calls it to send the message down the same KeyPress
        ' path a real keystroke takes.
        GetType(Control).GetMethod("WndProc", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(field, {typed})
    End Sub

    <Fact>
    Public Sub APositionFieldTakesDigitsOnly()
        Dim window As New Form1
        window.Show()
        Assert.Empty(Answer(Sub() Type(window.TextBox1, "7"c)))
        Assert.Equal({"Only number is allowed"}, Answer(Sub() Type(window.TextBox1, "x"c)))
        Assert.Equal("7", window.TextBox1.Text)
        Assert.Empty(Answer(Sub() Type(window.TextBox1, ControlChars.Back)))
        Assert.Equal("", window.TextBox1.Text)
    End Sub

End Class
