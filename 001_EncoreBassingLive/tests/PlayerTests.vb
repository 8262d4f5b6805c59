' The forms run as the program joins them: the main window opens the stream, its Mixer button
' shows Mixerfrmvb, and the Un4seen.Bass stand-in is asked what the device was told.
Public Class PlayerTests
    Implements IDisposable

    Private ReadOnly _audioFile As String = IO.Path.GetTempFileName()

    Private Shared Function Start(audioFile As String) As EncoreBassingFormvb
        Dim main As New EncoreBassingFormvb(audioFile)
        ' Show raises Load, which opens the stream and starts playback before Start returns.
        main.Show()
        Return main
    End Function

    Private Shared Function OpenMixer(main As EncoreBassingFormvb) As Mixerfrmvb
        CType(main.Controls("Button2"), Button).PerformClick()
        ' Single fails when no mixer or more than one is open, so earlier mixers must have been
        ' closed.
        Return Application.OpenForms.OfType(Of Mixerfrmvb)().Single()
    End Function

    Private Shared Function ImageSize(main As EncoreBassingFormvb) As Size
        ' Images are compared by size, since each resource fetch can give a new object and
        ' reference equality would not hold.
        Return CType(main.Controls("Button1"), Button).Image.Size
    End Function

    Private Shared Function ResourceSize(name As String) As Size
        Return CType(New Resources.ResourceManager("EncoreBassingLive.Resources", GetType(EncoreBassingFormvb).Assembly).GetObject(name), Image).Size
    End Function

    ' Moves a slider as a user does: the value changes, then Scroll is raised.
    Private Shared Sub Slide(mixer As Mixerfrmvb, name As String, value As Integer)
        Dim bar = CType(mixer.Controls(name), TrackBar)
        bar.Value = value
        ' Setting Value does not raise Scroll, and OnScroll is protected, so it is invoked through
        ' reflection to run the mixer's Scroll handlers.
        GetType(TrackBar).GetMethod("OnScroll", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(bar, {EventArgs.Empty})
    End Sub

    Private Shared Function Handle(mixer As Mixerfrmvb, field As String) As Object
        ' This reads a private instance field of the mixer by name and returns it untyped, for the
        ' effect handles.
        Return GetType(Mixerfrmvb).GetField(field, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(mixer)
    End Function

    Private Shared Function Chorus(mixer As Mixerfrmvb) As BASS_DX8_CHORUS
        ' The fields are preset to -1, so a successful read is seen overwriting them.
        Dim values As New BASS_DX8_CHORUS(-1, -1, -1, -1, -1, -1, BASSFXPhase.BASS_FX_PHASE_NEG_90)
        Assert.True(Bass.BASS_FXGetParameters(Handle(mixer, "_fxChorusHandle"), values))
        Return values
    End Function

    Private Shared Function Echo(mixer As Mixerfrmvb) As BASS_DX8_ECHO
        Dim values As New BASS_DX8_ECHO(-1, -1, -1, -1, True)
        Assert.True(Bass.BASS_FXGetParameters(Handle(mixer, "_fxEchoHandle"), values))
        Return values
    End Function

    Private Shared Function Band(mixer As Mixerfrmvb, index As Integer) As BASS_DX8_PARAMEQ
        Dim values As New BASS_DX8_PARAMEQ()
        ' _fxEQ comes back as Object, so the index is applied by late binding.
        Assert.True(Bass.BASS_FXGetParameters(Handle(mixer, "_fxEQ")(index), values))
        Return values
    End Function

    <Fact>
    Public Sub StartPlaysTheFileAsAStream()
        Dim main = Start(_audioFile)
        Assert.NotEqual(0, EncoreBassingFormvb.mediaPlayer1)
        Assert.Equal(BASSActive.BASS_ACTIVE_PLAYING, Bass.BASS_ChannelIsActive(EncoreBassingFormvb.mediaPlayer1))
        Assert.Equal(ResourceSize("Pause"), ImageSize(main))
    End Sub

    <Fact>
    Public Sub PlayPauseTogglesTheStreamAndItsImage()
        Dim main = Start(_audioFile)
        Dim button = CType(main.Controls("Button1"), Button)
        button.PerformClick()
        Assert.Equal(BASSActive.BASS_ACTIVE_PAUSED, Bass.BASS_ChannelIsActive(EncoreBassingFormvb.mediaPlayer1))
        Assert.Equal(ResourceSize("play"), ImageSize(main))
        button.PerformClick()
        Assert.Equal(BASSActive.BASS_ACTIVE_PLAYING, Bass.BASS_ChannelIsActive(EncoreBassingFormvb.mediaPlayer1))
        Assert.Equal(ResourceSize("Pause"), ImageSize(main))
    End Sub

    <Fact>
    Public Sub MixerLoadPutsTheEffectsOnTheStream()
        Dim main = Start(_audioFile)
        Dim mixer = OpenMixer(main)
        Assert.NotNull(CType(mixer.Controls("PictureBox1"), PictureBox).Image)
        Assert.Equal(0.0F, Chorus(mixer).fWetDryMix)
        Assert.Equal(25.0F, Chorus(mixer).fDepth)
        Assert.Equal(0.0F, Echo(mixer).fWetDryMix)
        Assert.Equal({100.0F, 1000.0F, 8000.0F}, {0, 1, 2}.Select(Function(i) Band(mixer, i).fCenter))
        Assert.All({0, 1, 2}, Sub(i) Assert.Equal(18.0F, Band(mixer, i).fBandwidth))
        ' Closing takes the effects off the stream, so opening again puts on one set, not a second.
        mixer.Close()
        Dim again = OpenMixer(main)
        Assert.False(Bass.BASS_FXGetParameters(Handle(mixer, "_fxChorusHandle"), Chorus(again)))
        Assert.False(Bass.BASS_FXGetParameters(Handle(mixer, "_fxEchoHandle"), Echo(again)))
        Assert.All({0, 1, 2}, Sub(i) Assert.False(Bass.BASS_FXGetParameters(Handle(mixer, "_fxEQ")(i), Band(again, i))))
    End Sub

    <Fact>
    Public Sub TrackBar1SetsTheChorusWetDryMix()
        Dim mixer = OpenMixer(Start(_audioFile))
        Slide(mixer, "TrackBar1", 40)
        Assert.Equal(40.0F, Chorus(mixer).fWetDryMix)
        ' Only the wet/dry mix follows the slider; feedback keeps the value the mixer set at load.
        Assert.Equal(90.0F, Chorus(mixer).fFeedback)
    End Sub

    <Fact>
    Public Sub TrackBar2SetsTheEchoWetDryMix()
        Dim mixer = OpenMixer(Start(_audioFile))
        Slide(mixer, "TrackBar2", 70)
        Assert.Equal(70.0F, Echo(mixer).fWetDryMix)
        Assert.Equal(500.0F, Echo(mixer).fLeftDelay)
    End Sub

    <Fact>
    Public Sub EqualizerSlidersSetEachBandsGain()
        Dim mixer = OpenMixer(Start(_audioFile))
        Slide(mixer, "TrackBar4", 35)
        Slide(mixer, "TrackBar3", 60)
        Slide(mixer, "TrackBar5", 100)
        ' Each gain is the slider value divided by 10, so 35, 60 and 100 give 3.5, 6 and 10.
        ' TrackBar4 drives band 0, TrackBar3 band 1 and TrackBar5 band 2.
        Assert.Equal({3.5F, 6.0F, 10.0F}, {0, 1, 2}.Select(Function(i) Band(mixer, i).fGain))
        Assert.Equal({100.0F, 1000.0F, 8000.0F}, {0, 1, 2}.Select(Function(i) Band(mixer, i).fCenter))
        Assert.All({0, 1, 2}, Sub(i) Assert.Equal(18.0F, Band(mixer, i).fBandwidth))
    End Sub

    <Fact>
    Public Sub MissingFileIsReportedAndNothingThrows()
        For Each audioFile In {Nothing, _audioFile & ".missing"}
            Dim main = Start(audioFile)
            Assert.Equal(0, EncoreBassingFormvb.mediaPlayer1)
            Assert.Matches("^(No audio file given|Cannot open .*BASS_ERROR_FILEOPEN)$", main.Controls("Label1").Text)
            CType(main.Controls("Button1"), Button).PerformClick()
            Dim mixer = OpenMixer(main)
            Slide(mixer, "TrackBar1", 10)
            Slide(mixer, "TrackBar5", 10)
            ' Forms are closed between cases, so the next OpenMixer finds a single mixer.
            CloseForms()
        Next
    End Sub

    Private Shared Sub CloseForms()
        ' ToArray copies the list first, because closing a form removes it from OpenForms during
        ' the loop.
        For Each form In Application.OpenForms.Cast(Of Form)().ToArray()
            form.Close()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closing every form keeps a mixer or main window from one test out of the next.
        CloseForms()
        IO.File.Delete(_audioFile)
    End Sub
End Class
