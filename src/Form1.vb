''' <summary>
''' Cuts a span out of a video file and previews it. The clip button treats the start and end fields
''' as byte offsets into the file named in TextBox3. It asks for a target name, writes the first 50
''' source bytes first for DAT output, and copies the span while a progress form shows the count.
''' The preview button runs the same checks, turns both fields into a media player selection and
''' plays it. The two digit fields share the ret flag and the textval snapshots: the KeyPress
''' handlers set them and the TextChanged handlers read them to undo a rejected key.
''' </summary>
Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Set by each KeyPress in either field and read by both TextChanged handlers. It stays False
    ''' until the next keystroke, so while it is False every text change in either field is
    ''' reverted.
    ''' </summary>
    Dim ret As Boolean = True
    ''' <summary>
    ''' Snapshots of both fields, taken by NumbersOnly just before a rejected key is applied.
    ''' </summary>
    Dim textval1, textval2 As Object
    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The checks run in order: empty fields, then a negative span, then equal text, then an
        ' end beyond the length in main.TextBox4. The subtraction converts both strings to numbers
        ' late bound, but the equality test compares text, so "05" and "5" pass it.
        If TextBox1.Text = "" Or TextBox2.Text = "" Then
            MsgBox("All fields must be filled", MsgBoxStyle.Critical)
        ElseIf TextBox2.Text - TextBox1.Text < 0 Then
            MsgBox("The value in end frame must be greater than value in start frame", MsgBoxStyle.Critical)
            Exit Sub
        ElseIf TextBox1.Text = TextBox2.Text Then
            MsgBox("value in both fields can not be same", MsgBoxStyle.Critical)
        Else
            If Val(TextBox2.Text) > Val(main.TextBox4.Text) Then
                MsgBox("Error !! The length entered exceeds maximum file length", MsgBoxStyle.Critical)
            Else
                Dim clipLength As Double
                ' For example, start 1000 and end 11000 give clipLength 10000.
                clipLength = TextBox2.Text - TextBox1.Text

                Dim copied As Object

                Dim sourceFile As New IO.FileStream(TextBox3.Text, IO.FileMode.Open, IO.FileAccess.Read)

                ' The upper bound is inclusive, so clipLength = 50 gives a 51-byte array.
                Dim header(0 To clipLength) As Byte

                ' The stream was just opened at position 0, so seeking from Current lands exactly
                ' on the start value, used as a byte offset.
                sourceFile.Seek(TextBox1.Text, IO.SeekOrigin.Current)

                Try

                    sfd.Filter = "video Files (*." + TextBox7.Text + ")|*." + TextBox7.Text
                    ' Clearing the name first makes a cancelled dialog show up as an empty
                    ' FileName.
                    sfd.FileName = ""
                    sfd.ShowDialog()


                    If sfd.FileName = "" Then
                        sourceFile.Close()
                        Exit Sub
                    End If

                    Dim changebuffer(0 To 2048) As Byte
                    Dim singlebyte(0 To 1) As Byte
                    Dim ctr As Double = 0

                    Dim prog As New progress
                    prog.ProgressBar1.Minimum = 0
                    prog.ProgressBar1.Maximum = clipLength
                    prog.Label2.Text = clipLength
                    prog.Show()
                    ' Below limit the copy moves 2048-byte blocks, and from there on one byte at a
                    ' time. For example, clipLength = 10000 gives limit 7000, so block copying
                    ' stops before clipLength is reached.
                    Dim limit As Object = clipLength - 3000
                    Dim clipFile As New IO.FileStream(sfd.FileName, IO.FileMode.Create, IO.FileAccess.Write)
                    ' For DAT output, the first 50 bytes of the source file are written ahead of
                    ' the clipped bytes.
                    If TextBox7.Text = "dat" Or TextBox7.Text = "DAT" Then
                        Dim headerFile As New IO.FileStream(TextBox3.Text, IO.FileMode.Open, IO.FileAccess.Read)
                        headerFile.Seek(0, IO.SeekOrigin.Begin)
                        headerFile.Read(header, 0, 50)
                        headerFile.Close()
                        clipFile.Write(header, 0, 50)
                    End If
                    ' copied starts as Nothing, which the late-bound comparison treats as zero.
                    ' It counts the bytes written, and the loop runs through offset clipLength
                    ' inclusive.
                    While copied <= clipLength
                        ' Lets the progress form repaint while the copy runs on the UI thread.
                        System.Windows.Forms.Application.DoEvents()
                        If copied < limit Then
                            sourceFile.Read(changebuffer, ctr, ctr + 2048)
                            clipFile.Write(changebuffer, ctr, 2048)
                            prog.Label1.Text = copied
                            ' The Value stays within Maximum because copied is at most clipLength
                            ' here and only grows after this line.
                            prog.ProgressBar1.Value = copied
                            copied = copied + 2048
                        Else
                            sourceFile.Read(singlebyte, ctr, ctr + 1)
                            clipFile.Write(singlebyte, ctr, 1)
                            prog.Label1.Text = copied
                            prog.ProgressBar1.Value = copied
                            copied = copied + 1
                        End If
                    End While
                    clipFile.Close()
                    sourceFile.Close()
                    MsgBox("Clipped video file saved successfully.", MsgBoxStyle.Information)
                    prog.Hide()

                Catch ex As Exception
                    MsgBox("Error !! Could not clip the video file", MsgBoxStyle.Critical)
                End Try
            End If
        End If
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ret = True
        ret = NumbersOnly(e.KeyChar)
        If ret = False Then
            ' Leaving Handled False lets the rejected key reach the box. TextChanged then restores
            ' the snapshot because ret is False.
            e.Handled = False
        End If
    End Sub
    ''' <summary>
    ''' This returns True for "0" to "9" and backspace. Otherwise it warns and snapshots both fields
    ''' before the key reaches them.
    ''' </summary>
    Private Function NumbersOnly(ByVal pstrChar As Object) As Boolean
        ' Compares the key against the strings "0" and "9", so only single digits and backspace
        ' pass.
        If ((pstrChar >= "0") And (pstrChar <= "9")) Or pstrChar = vbBack Then
            Return True
        Else
            MsgBox("Only number is allowed", MsgBoxStyle.Critical)
            textval1 = TextBox1.Text
            textval2 = TextBox2.Text
            Return False
        End If
    End Function

    Private Sub TextBox1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyUp

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        If ret = False Then
            ' Refocusing keeps the user in the field whose key was rejected.
            TextBox1.Text = textval1
            TextBox1.Focus()
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        ret = True
        ret = NumbersOnly(e.KeyChar)
        If ret = False Then
            e.Handled = False
        End If
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        If ret = False Then
            TextBox2.Text = textval2
            TextBox2.Focus()
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If TextBox1.Text = "" Or TextBox2.Text = "" Then
            MsgBox("All fields must be filled", MsgBoxStyle.Critical)
        ElseIf TextBox2.Text - TextBox1.Text < 0 Then
            MsgBox("The value in end frame must be greater than value in start frame", MsgBoxStyle.Critical)
            Exit Sub
        ElseIf TextBox1.Text = TextBox2.Text Then
            MsgBox("value in both fields can not be same", MsgBoxStyle.Critical)
        Else

            ' Uses the same validation chain as the clip button before touching the player.
            If Val(TextBox2.Text) > Val(main.TextBox4.Text) Then
                MsgBox("Error !! The length entered exceeds maximum file length", MsgBoxStyle.Critical)
            Else
                mp1.FileName = TextBox6.Text
                If mp1.PlayState = MediaPlayer.MPPlayStateConstants.mpPlaying Then mp1.Stop()
                ' Both entered values are divided by the ratio TextBox4 / TextBox5 to get player
                ' positions. For example, start 1000 with TextBox4 5000 and TextBox5 50 gives 1000
                ' / 100 = 10, so SelectionStart is 13.
                mp1.SelectionStart = 3 + Val(TextBox1.Text / (TextBox4.Text / TextBox5.Text))
                mp1.SelectionEnd = 3.4 + Val(TextBox2.Text / (TextBox4.Text / TextBox5.Text))
                mp1.Play()
            End If
        End If

    End Sub


End Class
