''' <summary>
''' Runs xUnit tests on frmMain and its dxvuCtrl meter, which is fed from a temporary raw PCM file
''' whose path is placed in the DXVUMETER_INPUT environment variable. A test writes its input with
''' UseInput before the form starts monitoring, because StartMonitoring reads the variable and opens
''' the file only at the moment it is called. Pump lets Windows Forms messages, and with them the
''' meter's 50 ms timer ticks, run for a set time. IsGreen then tests one pixel of a rendered copy
''' of the form. Dispose clears the variable and deletes the file after each test.
''' </summary>
Public Class FrmMainTests
  Implements IDisposable

  ''' <summary>
  ''' GetTempFileName creates an empty file, and each test instance gets its own path.
  ''' </summary>
  Private ReadOnly inputPath As String = IO.Path.GetTempFileName()

#Region "helpers"
  ''' <summary>Writes frames of one left/right sample pair as raw PCM, after those written before when
  ''' appending, and points the control's input at them.</summary>
  Private Sub UseInput(ByVal left As Short, ByVal right As Short, ByVal frames As Integer, Optional ByVal append As Boolean = False)
    ' Create replaces earlier input, while Append queues frames after it: 10 frames and then 2001
    ' frames give 8044 bytes, read in that order.
    Using writer As New IO.BinaryWriter(New IO.FileStream(Me.inputPath, If(append, IO.FileMode.Append, IO.FileMode.Create)))
      For i As Integer = 1 To frames
        writer.Write(left)
        writer.Write(right)
      Next
    End Using
    ' The variable is set only after the file is complete, so a later StartMonitoring sees every
    ' frame.
    Environment.SetEnvironmentVariable("DXVUMETER_INPUT", Me.inputPath)
  End Sub

  Private Shared Sub Pump(ByVal milliseconds As Integer)
    Dim watch As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
    ' Timer ticks run on this thread only inside DoEvents, and Sleep keeps the loop from spinning.
    Do While watch.ElapsedMilliseconds < milliseconds
      Application.DoEvents()
      Threading.Thread.Sleep(10)
    Loop
  End Sub

  ''' <summary>Shows a frmMain as the program would and lets its messages run until the input has come.</summary>
  Private Shared Function ShowForm() As frmMain
    Dim form As New frmMain()
    form.Show()
    ' At 44100 Hz, each 50 ms tick reads 44100 * 50 \ 1000 = 2205 frames, so the 2011 frames used
    ' by the rules tests are consumed in the first tick of these 500 ms.
    Pump(500)
    Return form
  End Function

  Private Shared Function IsGreen(ByVal form As frmMain, ByVal x As Integer, ByVal y As Integer) As Boolean
    Using picture As New Bitmap(form.Width, form.Height)
      form.DrawToBitmap(picture, New Rectangle(0, 0, form.Width, form.Height))
      Dim pixel As Color = picture.GetPixel(x, y)
      Return pixel.G > 40 AndAlso pixel.G > pixel.R AndAlso pixel.G > pixel.B
    End Using
  End Function

  Public Sub Dispose() Implements IDisposable.Dispose
    Environment.SetEnvironmentVariable("DXVUMETER_INPUT", Nothing)
    IO.File.Delete(Me.inputPath)
  End Sub
#End Region

#Region "jobs"
  <Fact>
  Public Sub StartOpensTheWindowAndStaysUp()
    ' The test passes only if the program is still running after 4 s. It is killed so that it does
    ' not outlive the test, and its standard error becomes the failure message.
    Using program As Process = Process.Start(New ProcessStartInfo("mono", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "OscDEMO.exe") & """") With {.UseShellExecute = False, .RedirectStandardError = True})
      Dim exited As Boolean = program.WaitForExit(4000)
      If Not exited Then program.Kill()
      Assert.False(exited, program.StandardError.ReadToEnd())
    End Using
  End Sub

  <Fact>
  Public Sub ShownFormStartsMonitoringInTheCapturedFormat()
    Using form As New frmMain()
      form.dxvuCtrl.Frequency = 8000
      form.dxvuCtrl.Channels = 1
      form.dxvuCtrl.BitDepth = 8
      form.Show()
      Pump(100)
      ' The formats preset above are expected to be replaced once the form is shown.
      Assert.Equal(44100, form.dxvuCtrl.Frequency)
      Assert.Equal(2S, form.dxvuCtrl.Channels)
      Assert.Equal(16S, form.dxvuCtrl.BitDepth)
      Assert.False(form.dxvuCtrl.EnableRendering)
      Assert.Equal(form.Right + 100, form.dxvuCtrl.Left)
    End Using
  End Sub

  <Fact>
  Public Sub ClosingStopsMonitoringAndDisposesTheControl()
    ' 441000 frames last ten seconds at 44100 Hz, so the input is not used up when Close runs, and
    ' any stop in events must come from closing.
    Me.UseInput(0, 0, 441000)
    Dim form As frmMain = ShowForm()
    Dim events As Integer = 0
    AddHandler form.dxvuCtrl.PeakValues, Sub(ByVal leftSamples() As Short, ByVal rightSamples() As Short) events += 1
    Pump(200)
    Assert.True(events > 0)
    form.Close()
    ' The counter is reset after Close so that only later ticks are counted.
    events = 0
    Pump(200)
    Assert.Equal(0, events)
    Assert.True(form.dxvuCtrl.IsDisposed)
  End Sub

  <Fact>
  Public Sub SamplesAreDrawnAsGreenDots()
    ' The test expects a positive left sample to land right of centre and a positive right sample
    ' above it, with the centre itself left undrawn.
    Me.UseInput(16384, 16384, 10)
    Using form As frmMain = ShowForm()
      Assert.True(IsGreen(form, form.Width * 3 \ 4, form.Height \ 4))
      Assert.False(IsGreen(form, form.Width \ 2, form.Height \ 2))
    End Using
  End Sub
#End Region

#Region "rules"
  <Fact>
  Public Sub OnlyTheNewest2001DotsStay()
    Me.UseInput(16384, 16384, 10)
    ' The 2001 newer frames should push the first 10 dots out, leaving only the dot in the
    ' upper-left quarter.
    Me.UseInput(-16384, 16384, 2001, True)
    Using form As frmMain = ShowForm()
      Assert.False(IsGreen(form, form.Width * 3 \ 4, form.Height \ 4))
      Assert.True(IsGreen(form, form.Width \ 4, form.Height \ 4))
    End Using
  End Sub

  <Fact>
  Public Sub DotsFollowTheResizedWindow()
    ' With the variable cleared, the form's own start finds no input, so the test starts
    ' monitoring itself after the resize.
    Environment.SetEnvironmentVariable("DXVUMETER_INPUT", Nothing)
    Using form As frmMain = ShowForm()
      form.Size = New Size(800, 300)
      Me.UseInput(-16384, -16384, 10)
      form.dxvuCtrl.StartMonitoring()
      Pump(300)
      ' (200, 225) is a quarter across and three quarters down an 800 by 300 window, where -16384
      ' on both channels is expected.
      Assert.True(IsGreen(form, 200, 225))
    End Using
  End Sub
#End Region

End Class
