' Stand-in for the Windows Media Player ActiveX control (AxMediaPlayer), which needs COM and is not
' rebuilt here. It keeps the members that Selvadex calls, reads a file's duration with TagLib#, and
' on Play only shows in its area which file and selection it would play.
Namespace MediaPlayer

    Public Enum MPPlayStateConstants
        mpStopped = 0
        mpPlaying = 2
    End Enum

End Namespace

Namespace AxMediaPlayer

    Public Class AxMediaPlayer
        Inherits Control
        Implements ComponentModel.ISupportInitialize

        Public Property OcxState As AxHost.State
        Public Property FileName As String = ""
        Public Property SelectionStart As Double
        Public Property SelectionEnd As Double

        Private state As MediaPlayer.MPPlayStateConstants = MediaPlayer.MPPlayStateConstants.mpStopped

        Public ReadOnly Property PlayState As MediaPlayer.MPPlayStateConstants
            Get
                Return state
            End Get
        End Property

        ''' <summary>The length of FileName in seconds, read from its MPEG program stream.</summary>
        Public ReadOnly Property Duration As Double
            Get
                Using media = TagLib.File.Create(FileName, "taglib/mpg", TagLib.ReadStyle.Average)
                    Return media.Properties.Duration.TotalSeconds
                End Using
            End Get
        End Property

        Public Sub Play()
            state = MediaPlayer.MPPlayStateConstants.mpPlaying
            Invalidate()
        End Sub

        Public Sub [Stop]()
            state = MediaPlayer.MPPlayStateConstants.mpStopped
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            e.Graphics.Clear(Color.Black)
            If state = MediaPlayer.MPPlayStateConstants.mpPlaying Then
                e.Graphics.DrawString("Playing " & FileName & vbCrLf & "from " & SelectionStart & " s to " & SelectionEnd & " s", Font, Brushes.White, ClientRectangle)
            End If
        End Sub

        Public Sub BeginInit() Implements ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ComponentModel.ISupportInitialize.EndInit
        End Sub

    End Class

End Namespace
