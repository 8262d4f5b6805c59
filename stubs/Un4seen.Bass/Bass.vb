' Stand-in for the Un4seen.Bass audio library and the sound device behind it: it plays no sound.
' It keeps the streams and effects that it is told of, answers from them, and writes each change
' to standard output. Only the members that the project calls are here.

Public Enum BASSActive
    BASS_ACTIVE_STOPPED
    BASS_ACTIVE_PLAYING
    BASS_ACTIVE_PAUSED
End Enum

Public Enum BASSError
    BASS_OK
    BASS_ERROR_FILEOPEN
    BASS_ERROR_HANDLE
    BASS_ERROR_INIT
End Enum

Public Enum BASSFXType
    BASS_FX_DX8_CHORUS
    BASS_FX_DX8_ECHO
    BASS_FX_DX8_PARAMEQ
End Enum

Public Enum BASSFXPhase
    BASS_FX_PHASE_NEG_90
End Enum

Public Class BASS_DX8_CHORUS
    Public fWetDryMix, fDepth, fFeedback, fFrequency As Single
    Public lWaveform As Integer
    Public fDelay As Single
    Public lPhase As BASSFXPhase

    Public Sub New(wetDryMix As Single, depth As Single, feedback As Single, frequency As Single,
                   waveform As Integer, delay As Single, phase As BASSFXPhase)
        fWetDryMix = wetDryMix : fDepth = depth : fFeedback = feedback : fFrequency = frequency
        lWaveform = waveform : fDelay = delay : lPhase = phase
    End Sub
End Class

Public Class BASS_DX8_ECHO
    Public fWetDryMix, fFeedback, fLeftDelay, fRightDelay As Single
    Public lPanDelay As Boolean

    Public Sub New(wetDryMix As Single, feedback As Single, leftDelay As Single, rightDelay As Single, panDelay As Boolean)
        fWetDryMix = wetDryMix : fFeedback = feedback : fLeftDelay = leftDelay : fRightDelay = rightDelay
        lPanDelay = panDelay
    End Sub
End Class

Public Class BASS_DX8_PARAMEQ
    Public fCenter, fBandwidth, fGain As Single
End Class

Public NotInheritable Class Bass
    Private Class Effect
        Public Kind As Type
        Public Stream As Integer
        Public Values As Object
    End Class

    Private Shared ReadOnly ParameterKinds As New Dictionary(Of BASSFXType, Type) From {
        {BASSFXType.BASS_FX_DX8_CHORUS, GetType(BASS_DX8_CHORUS)},
        {BASSFXType.BASS_FX_DX8_ECHO, GetType(BASS_DX8_ECHO)},
        {BASSFXType.BASS_FX_DX8_PARAMEQ, GetType(BASS_DX8_PARAMEQ)}}
    Private Shared ReadOnly Streams As New Dictionary(Of Integer, BASSActive)
    Private Shared ReadOnly Effects As New Dictionary(Of Integer, Effect)
    Private Shared lastHandle As Integer
    Private Shared initialized As Boolean
    Private Shared lastError As BASSError

    Private Shared Function Fail(code As BASSError) As Boolean
        lastError = code
        Return False
    End Function

    Private Shared Function Report(line As String) As Boolean
        Console.WriteLine(line)
        lastError = BASSError.BASS_OK
        Return True
    End Function

    Private Shared Function Describe(values As Object) As String
        Return values.GetType().Name & String.Concat(values.GetType().GetFields().Select(Function(f) " " & f.Name & "=" & Convert.ToString(f.GetValue(values))))
    End Function

    ''' <summary>
    ''' This always returns True and ignores flags and the window; the library fails with
    ''' BASS_ERROR_ALREADY when the device is already initialized.
    ''' </summary>
    Public Shared Function BASS_Init(device As Integer, freq As Integer, flags As Integer, win As IntPtr) As Boolean
        initialized = True
        Return Report("BASS_Init device=" & device & " freq=" & freq)
    End Function

    Public Shared Function BASS_ErrorGetCode() As BASSError
        Return lastError
    End Function

    Public Shared Function BASS_StreamCreateFile(file As String, offset As Long, length As Long, flags As Integer) As Integer
        If Not initialized Then Fail(BASSError.BASS_ERROR_INIT) : Return 0
        ' Only the file's existence is checked, and offset, length and flags are ignored. The
        ' library also decodes the file and fails with BASS_ERROR_FILEFORM on data it cannot read,
        ' such as an empty file.
        If Not IO.File.Exists(file) Then Fail(BASSError.BASS_ERROR_FILEOPEN) : Return 0
        lastHandle += 1
        Streams(lastHandle) = BASSActive.BASS_ACTIVE_STOPPED
        Report("BASS_StreamCreateFile " & file & " -> stream " & lastHandle)
        Return lastHandle
    End Function

    Public Shared Function BASS_ChannelIsActive(handle As Integer) As BASSActive
        Dim state As BASSActive = BASSActive.BASS_ACTIVE_STOPPED
        If Not Streams.TryGetValue(handle, state) Then Fail(BASSError.BASS_ERROR_HANDLE)
        Return state
    End Function

    Private Shared Function SetState(handle As Integer, state As BASSActive) As Boolean
        If Not Streams.ContainsKey(handle) Then Return Fail(BASSError.BASS_ERROR_HANDLE)
        Streams(handle) = state
        Return Report("stream " & handle & " " & state.ToString())
    End Function

    Public Shared Function BASS_ChannelPlay(handle As Integer, restart As Boolean) As Boolean
        Return SetState(handle, BASSActive.BASS_ACTIVE_PLAYING)
    End Function

    Public Shared Function BASS_ChannelPause(handle As Integer) As Boolean
        ' This marks even a stopped stream as paused; the library fails with BASS_ERROR_NOPLAY
        ' when the channel is not playing.
        Return SetState(handle, BASSActive.BASS_ACTIVE_PAUSED)
    End Function

    Public Shared Function BASS_ChannelSetFX(handle As Integer, type As BASSFXType, priority As Integer) As Integer
        If Not Streams.ContainsKey(handle) Then Fail(BASSError.BASS_ERROR_HANDLE) : Return 0
        lastHandle += 1
        Effects(lastHandle) = New Effect With {.Kind = ParameterKinds(type), .Stream = handle}
        ' Priority is only printed here, while the library uses it to order the effects on the
        ' channel.
        Report("BASS_ChannelSetFX stream " & handle & " " & type.ToString() & " priority=" & priority & " -> fx " & lastHandle)
        Return lastHandle
    End Function

    Public Shared Function BASS_ChannelRemoveFX(handle As Integer, fx As Integer) As Boolean
        Dim effect As Effect = Nothing
        If Not Effects.TryGetValue(fx, effect) OrElse effect.Stream <> handle Then Return Fail(BASSError.BASS_ERROR_HANDLE)
        Effects.Remove(fx)
        Return Report("BASS_ChannelRemoveFX stream " & handle & " fx " & fx)
    End Function

    ' The effect behind the handle when par is of its kind, else Nothing.
    Private Shared Function EffectFor(handle As Integer, par As Object) As Effect
        Dim fx As Effect = Nothing
        If Effects.TryGetValue(handle, fx) AndAlso par IsNot Nothing AndAlso par.GetType() Is fx.Kind Then Return fx
        Return Nothing
    End Function

    ' The stored values are a copy, so later changes to the caller's object are not seen until it is sent again.
    Public Shared Function BASS_FXSetParameters(handle As Integer, par As Object) As Boolean
        Dim fx = EffectFor(handle, par)
        If fx Is Nothing Then Return Fail(BASSError.BASS_ERROR_HANDLE)
        fx.Values = GetType(Object).GetMethod("MemberwiseClone", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(par, Nothing)
        Return Report("BASS_FXSetParameters fx " & handle & " " & Describe(fx.Values))
    End Function

    ' Copies the stored values into the caller's own object.
    Public Shared Function BASS_FXGetParameters(handle As Integer, par As Object) As Boolean
        Dim fx = EffectFor(handle, par)
        ' This fails until parameters have been set, whereas the library returns the effect's
        ' current, initially default, values.
        If fx Is Nothing OrElse fx.Values Is Nothing Then Return Fail(BASSError.BASS_ERROR_HANDLE)
        For Each field In fx.Kind.GetFields()
            field.SetValue(par, field.GetValue(fx.Values))
        Next
        lastError = BASSError.BASS_OK
        Return True
    End Function
End Class
