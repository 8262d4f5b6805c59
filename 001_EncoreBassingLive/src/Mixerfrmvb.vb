Imports Un4seen.Bass

Public Class Mixerfrmvb


    'chorus 
    Private _fxChorusHandle As Integer = 0
    Private _chorus As New BASS_DX8_CHORUS(0, 25, 90, 5, 1, 0, BASSFXPhase.BASS_FX_PHASE_NEG_90)
    
    ' echo
    Private _fxEchoHandle As Integer = 0
    Private _echo As New BASS_DX8_ECHO(90, 50, 500, 500, False)

    ' parameq  
    Dim _fxEQ(2) As Integer

    Private Sub Mixerfrmvb_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'On using TrackBar1 -- Configure Chorus Effects        
        _fxChorusHandle = Bass.BASS_ChannelSetFX(EncoreBassingFormvb.mediaPlayer1, BASSFXType.BASS_FX_DX8_CHORUS, 1)
        ' A wet/dry mix of 0 passes only the dry signal, so chorus is silent until TrackBar1
        ' moves; the slider is zeroed to match.
        _chorus.fWetDryMix = 0   ' 100 %wet = max effect 
        TrackBar1.Value = 0
        Bass.BASS_FXSetParameters(_fxChorusHandle, _chorus)


        'On using TrackBar2 -- Configure ECHO Effects
        _fxEchoHandle = Bass.BASS_ChannelSetFX(EncoreBassingFormvb.mediaPlayer1, BASSFXType.BASS_FX_DX8_ECHO, 2)
        _echo.fWetDryMix = 0
        TrackBar2.Value = 0
        Bass.BASS_FXSetParameters(_fxEchoHandle, _echo)


        'On using TrackBar4 -- Configure PARAMEQ Effects
        Dim peq As New BASS_DX8_PARAMEQ()

        _fxEQ(0) = Bass.BASS_ChannelSetFX(EncoreBassingFormvb.mediaPlayer1, BASSFXType.BASS_FX_DX8_PARAMEQ, Nothing)
        _fxEQ(1) = Bass.BASS_ChannelSetFX(EncoreBassingFormvb.mediaPlayer1, BASSFXType.BASS_FX_DX8_PARAMEQ, Nothing)
        _fxEQ(2) = Bass.BASS_ChannelSetFX(EncoreBassingFormvb.mediaPlayer1, BASSFXType.BASS_FX_DX8_PARAMEQ, Nothing)

        ' One structure is reused for all three bands: each shares the 18 bandwidth and gets its
        ' own center (100, 1000, 8000 Hz). Gain is the slider value divided by 10, so a value of
        ' 75 gives 7.5.
        peq.fBandwidth = 18
        peq.fCenter = 100
        peq.fGain = TrackBar4.Value / 10.0F
        Bass.BASS_FXSetParameters(_fxEQ(0), peq)
        peq.fCenter = 1000
        peq.fGain = TrackBar3.Value / 10.0F
        Bass.BASS_FXSetParameters(_fxEQ(1), peq)
        peq.fCenter = 8000
        peq.fGain = TrackBar5.Value / 10.0F
        Bass.BASS_FXSetParameters(_fxEQ(2), peq)
    End Sub

    ' Takes the effects off the stream again, so the next opening puts on one set, not a second.
    Private Sub Mixerfrmvb_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Bass.BASS_ChannelRemoveFX(EncoreBassingFormvb.mediaPlayer1, _fxChorusHandle)
        Bass.BASS_ChannelRemoveFX(EncoreBassingFormvb.mediaPlayer1, _fxEchoHandle)
        Bass.BASS_ChannelRemoveFX(EncoreBassingFormvb.mediaPlayer1, _fxEQ(0))
        Bass.BASS_ChannelRemoveFX(EncoreBassingFormvb.mediaPlayer1, _fxEQ(1))
        Bass.BASS_ChannelRemoveFX(EncoreBassingFormvb.mediaPlayer1, _fxEQ(2))
    End Sub

    Private Sub TrackBar1_Scroll(sender As Object, e As EventArgs) Handles TrackBar1.Scroll
        ' get the position and put the value, from 0 to 100 into Wet/Dry                
        _chorus.fWetDryMix = TrackBar1.Value
        Bass.BASS_FXSetParameters(_fxChorusHandle, _chorus)
    End Sub

    Private Sub TrackBar2_Scroll(sender As Object, e As EventArgs) Handles TrackBar2.Scroll
        _echo.fWetDryMix = TrackBar2.Value
        Bass.BASS_FXSetParameters(_fxEchoHandle, _echo)
    End Sub

    Private Sub UpdateEQ(band As Integer, gain As Single)
        ' get access to the parameq instance
        Dim eq As New BASS_DX8_PARAMEQ()

        ' Reading the band back keeps its center and bandwidth; if the read fails, nothing is set.
        If Bass.BASS_FXGetParameters(_fxEQ(band), eq) Then
            eq.fGain = gain
            Bass.BASS_FXSetParameters(_fxEQ(band), eq)
        End If
    End Sub

    Private Sub TrackBar4_Scroll(sender As Object, e As EventArgs) Handles TrackBar4.Scroll

    End Sub

    Private Sub TrackBar4_ValueChanged(sender As Object, e As EventArgs) Handles TrackBar4.ValueChanged
        ' ValueChanged also fires for keyboard and code changes, not only for dragging.
        Me.UpdateEQ(0, TrackBar4.Value / 10.0F)
    End Sub

    Private Sub TrackBar3_Scroll(sender As Object, e As EventArgs) Handles TrackBar3.Scroll

    End Sub

    Private Sub TrackBar3_ValueChanged(sender As Object, e As EventArgs) Handles TrackBar3.ValueChanged
        Me.UpdateEQ(1, TrackBar3.Value / 10.0F)
    End Sub

    Private Sub TrackBar5_Scroll(sender As Object, e As EventArgs) Handles TrackBar5.Scroll
        ' Band 2 is the 8000 Hz band; this one follows the Scroll event.
        Me.UpdateEQ(2, TrackBar5.Value / 10.0F)
    End Sub
End Class
