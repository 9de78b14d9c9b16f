' Plots stereo audio as an X-Y scope on the form. The meter control captures 44.1 kHz, 16-bit
' stereo without drawing itself. Each left/right sample pair becomes a translucent square in a
' 2001-slot ring buffer, and Paint fills every slot. Resize sets the scale factors and dot size
' that the sample handler reads, so until it runs, all dots sit at the top-left with zero size.
Imports NDXVUMeterNET.DXVUMeterNET

Public Class frmMain

  ''' <summary>
  ''' Ring buffer (indices 0 to 2000); pointCounter is the next slot to overwrite.
  ''' </summary>
  Dim rectangles(2000) As Rectangle
  Dim pointCounter As Integer
  Dim screenWidth As Integer
  Dim screenWidthHalf As Double
  Dim widthFactor As Double
  Dim screenHeight As Integer
  Dim screenHeightHalf As Double
  Dim heightFactor As Double
  Dim dotSize As Integer
  Dim dotSizeHalf As Double
  Dim diagonalLength As Integer

  Public Sub New()
    InitializeComponent()
    AddHandler dxvuCtrl.PeakValues, AddressOf dxvuCtrl_PeakValues
  End Sub

#Region "dxvuctrl events"
  Private Sub dxvuCtrl_ControlIsReady() Handles dxvuCtrl.ControlIsReady

    'initialize control to prepare it for monitoring
    dxvuCtrl.Frequency = 44100
    dxvuCtrl.Channels = 2
    dxvuCtrl.BitDepth = 16
    dxvuCtrl.EnableRendering = False
    'move control away
    dxvuCtrl.Left = Me.Right + 100
    'start monitoring
    dxvuCtrl.StartMonitoring()
  End Sub

  Private Sub dxvuCtrl_PeakValues(ByVal leftSamples() As Short, ByVal rightSamples() As Short)
    ' Left gives X, right gives Y (a positive sample is up); the newest dot replaces the oldest.
    For i As Integer = 0 To leftSamples.Length - 1
      ' With an 800-pixel width, sample 16384 gives X = 400 + 16384 × 0.0122 ≈ 600, minus half the
      ' dot; Double values are implicitly rounded to Integer.
      Me.rectangles(Me.pointCounter) = New Rectangle(Me.screenWidthHalf + leftSamples(i) * Me.widthFactor - Me.dotSizeHalf,
                                                     Me.screenHeightHalf - rightSamples(i) * Me.heightFactor - Me.dotSizeHalf,
                                                     Me.dotSize, Me.dotSize)
      ' Wraps from 2000 back to 0.
      Me.pointCounter = (Me.pointCounter + 1) Mod Me.rectangles.Length
    Next
    Me.Invalidate()
  End Sub
#End Region

#Region "form events"
  Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
    dxvuCtrl.StopMonitoring()
    ' Lets queued messages run after monitoring stops and before the control is disposed.
    Application.DoEvents()
    dxvuCtrl.Dispose()
  End Sub
  Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' Double buffering keeps frequent repaints from flickering.
    Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
    Me.SetStyle(ControlStyles.UserPaint, True)
    Me.DoubleBuffered = True


    For i As Integer = 0 To rectangles.Length - 1
      rectangles(i) = New Rectangle()
    Next


  End Sub


  Private Sub frmMain_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

    e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
    e.Graphics.CompositingMode = Drawing2D.CompositingMode.SourceOver

    Using brush As New SolidBrush(Color.FromArgb(80, Color.LightGreen))
      e.Graphics.FillRectangles(brush, rectangles)
    End Using



  End Sub

  Private Function Distance(ByVal p1 As Point, ByVal p2 As Point) As Integer

    Return Math.Sqrt((p1.X - p2.X) ^ 2 + (p1.Y - p2.Y) ^ 2)

  End Function
#End Region

#Region "resize form event, calculating size and distance changes"


  Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    screenWidth = Me.Width
    screenWidthHalf = Me.Width / 2
    ' 65536 is the span of a 16-bit sample, so the full sample range covers the form width.
    widthFactor = screenWidth / 65536

    screenHeight = Me.Height
    screenHeightHalf = Me.Height / 2
    heightFactor = screenHeight / 65536

    diagonalLength = Math.Sqrt(Me.Width ^ 2 + Me.Height ^ 2)
    ' An 800×600 form gives a diagonal of 1000, dotSize 5 and dotSizeHalf 2.5.
    dotSize = diagonalLength \ 180
    dotSizeHalf = dotSize / 2
  End Sub
#End Region


End Class
