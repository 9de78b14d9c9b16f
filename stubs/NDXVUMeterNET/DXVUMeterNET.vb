' Stand-in for the NDXVUMeterNET audio meter control, which cannot be had. Nothing is rendered;
' a file of raw PCM, named by the environment variable DXVUMETER_INPUT, stands in for the sound
' card: interleaved 16-bit little-endian stereo samples, read at Frequency frames a second.
Public Class DXVUMeterNET
  Inherits UserControl

#Region "enums"
  Public Enum FFTRenderScalesConstants
    [Default] = 0
  End Enum
  Public Enum FFTSizeConstants
    [Default] = 512
  End Enum
  Public Enum FFTStyleConstants
    [Default] = 0
  End Enum
  Public Enum FFTWindowConstants
    [Default] = 0
  End Enum
  Public Enum FFTXScaleConstants
    [Default] = 0
  End Enum
  Public Enum FFTYScaleConstants
    [Default] = 2
  End Enum
  Public Enum OrientationConstants
    [Default] = 1
  End Enum
  Public Enum StyleConstants
    [Default] = 1
  End Enum
#End Region

#Region "properties"
  Public Property BitDepth As Short
  Public Property Channels As Short
  Public Property EnableRendering As Boolean
  Public Property FFTDetectDTMF As Boolean
  Public Property FFTHoldMaxPeaks As Boolean
  Public Property FFTHoldMinPeaks As Boolean
  Public Property FFTPeaksDecayDelay As Integer
  Public Property FFTPeaksDecaySpeed As Integer
  Public Property FFTRenderScales As FFTRenderScalesConstants
  Public Property FFTScaleFont As Font
  Public Property FFTShowDecay As Boolean
  Public Property FFTShowMinMaxRange As Boolean
  Public Property FFTSize As FFTSizeConstants
  Public Property FFTSmoothing As Short
  Public Property FFTStyle As FFTStyleConstants
  Public Property FFTWindow As FFTWindowConstants
  Public Property FFTXMax As Integer
  Public Property FFTXMin As Integer
  Public Property FFTXScale As FFTXScaleConstants
  Public Property FFTXZoom As Boolean
  Public Property FFTXZoomWindowPos As Integer
  Public Property FFTYScale As FFTYScaleConstants
  Public Property Frequency As Integer
  Public Property GreenOff As Color
  Public Property GreenOn As Color
  Public Property LinesThickness As Integer
  Public Property NumVUs As Short
  Public Property Orientation As OrientationConstants
  Public Property PlaybackPosition As Integer
  Public Property PlaybackTime As String
  Public Property PlaybackVolume As Short
  Public Property RedOff As Color
  Public Property RedOn As Color
  Public Property Style As StyleConstants
  Public Property YellowOff As Color
  Public Property YellowOn As Color
#End Region

#Region "events"
  Public Event ControlIsReady()
  ''' <summary>The left and the right samples captured since the last event, in order.</summary>
  Public Event PeakValues(ByVal leftSamples() As Short, ByVal rightSamples() As Short)

  Protected Overrides Sub OnLoad(ByVal e As EventArgs)
    MyBase.OnLoad(e)
    RaiseEvent ControlIsReady()
  End Sub
#End Region

#Region "monitoring"
  Private input As IO.BinaryReader
  Private WithEvents captureTimer As Timer

  Public Sub StartMonitoring()
    Dim path As String = Environment.GetEnvironmentVariable("DXVUMETER_INPUT")
    If String.IsNullOrEmpty(path) Then Return
    Me.input = New IO.BinaryReader(IO.File.OpenRead(path))
    Me.captureTimer = New Timer With {.Interval = 50}
    Me.captureTimer.Start()
  End Sub

  Public Sub StopMonitoring()
    If Me.captureTimer IsNot Nothing Then Me.captureTimer.Dispose()
    Me.captureTimer = Nothing
    If Me.input IsNot Nothing Then Me.input.Dispose()
    Me.input = Nothing
  End Sub

  Private Sub captureTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles captureTimer.Tick
    ' One frame is a left and a right 16-bit sample: four bytes.
    Dim frames As Integer = Me.Frequency * Me.captureTimer.Interval \ 1000
    Dim data() As Byte = Me.input.ReadBytes(frames * 4)
    Dim endOfFile As Boolean = data.Length < frames * 4
    frames = data.Length \ 4
    Dim leftSamples(frames - 1) As Short
    Dim rightSamples(frames - 1) As Short
    For i As Integer = 0 To frames - 1
      leftSamples(i) = BitConverter.ToInt16(data, i * 4)
      rightSamples(i) = BitConverter.ToInt16(data, i * 4 + 2)
    Next
    If endOfFile Then Me.StopMonitoring()
    If frames > 0 Then RaiseEvent PeakValues(leftSamples, rightSamples)
  End Sub
#End Region

End Class
