Imports Un4seen.Bass

Public Class EncoreBassingFormvb

    ' Handle of the stream being played; Mixerfrmvb puts its effects on it.
    Public Shared mediaPlayer1 As Integer = 0
    Private ReadOnly _audioFile As String

    Public Sub New(audioFile As String)
        InitializeComponent()
        _audioFile = audioFile
    End Sub

    Private Sub EncoreBassingFormvb_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Bass.BASS_Init(-1, 44100, 0, Me.Handle)
        ' mediaPlayer1 is shared, so it is cleared first: a missing or unopenable file then leaves
        ' 0 rather than a handle from an earlier form.
        mediaPlayer1 = 0
        If _audioFile Is Nothing Then
            Label1.Text = "No audio file given"
            Return
        End If
        mediaPlayer1 = Bass.BASS_StreamCreateFile(_audioFile, 0, 0, 0)
        If mediaPlayer1 = 0 Then
            Label1.Text = "Cannot open " & _audioFile & ": " & Bass.BASS_ErrorGetCode().ToString()
        Else
            Label1.Text = _audioFile
            ' A new stream is not playing yet, so this call starts it and shows the Pause image.
            Button1_Click(Button1, EventArgs.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Pauses a playing stream and plays any other; the image shows what a click does next.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If Bass.BASS_ChannelIsActive(mediaPlayer1) = BASSActive.BASS_ACTIVE_PLAYING Then
            Bass.BASS_ChannelPause(mediaPlayer1)
        Else
            Bass.BASS_ChannelPlay(mediaPlayer1, False)
        End If
        ' The state is read again rather than assumed, so if play fails, as it does on handle 0,
        ' the play image is kept.
        If Bass.BASS_ChannelIsActive(mediaPlayer1) = BASSActive.BASS_ACTIVE_PLAYING Then
            Button1.Image = My.Resources.Pause
        Else
            Button1.Image = My.Resources.play
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' This shows the default instance, so clicking again while the mixer is open brings back
        ' the same form.
        Mixerfrmvb.Show()
    End Sub
End Class
