<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
  Inherits System.Windows.Forms.Form

  'Form overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    Try
      If disposing AndAlso components IsNot Nothing Then
        components.Dispose()
      End If
    Finally
      MyBase.Dispose(disposing)
    End Try
  End Sub

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.dxvuCtrl = New NDXVUMeterNET.DXVUMeterNET()
    Me.SuspendLayout()
    '
    'dxvuCtrl
    '
    Me.dxvuCtrl.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.dxvuCtrl.BackColor = System.Drawing.Color.Black
    Me.dxvuCtrl.BitDepth = CType(16, Short)
    Me.dxvuCtrl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.dxvuCtrl.Channels = CType(2, Short)
    Me.dxvuCtrl.EnableRendering = True
    Me.dxvuCtrl.FFTDetectDTMF = False
    Me.dxvuCtrl.FFTHoldMaxPeaks = False
    Me.dxvuCtrl.FFTHoldMinPeaks = False
    Me.dxvuCtrl.FFTPeaksDecayDelay = 10
    Me.dxvuCtrl.FFTPeaksDecaySpeed = 20
    Me.dxvuCtrl.FFTRenderScales = CType(0, NDXVUMeterNET.DXVUMeterNET.FFTRenderScalesConstants)
    Me.dxvuCtrl.FFTScaleFont = New System.Drawing.Font("Tahoma", 8.0!)
    Me.dxvuCtrl.FFTShowDecay = False
    Me.dxvuCtrl.FFTShowMinMaxRange = False
    Me.dxvuCtrl.FFTSize = CType(512, NDXVUMeterNET.DXVUMeterNET.FFTSizeConstants)
    Me.dxvuCtrl.FFTSmoothing = CType(0, Short)
    Me.dxvuCtrl.FFTStyle = CType(0, NDXVUMeterNET.DXVUMeterNET.FFTStyleConstants)
    Me.dxvuCtrl.FFTWindow = CType(0, NDXVUMeterNET.DXVUMeterNET.FFTWindowConstants)
    Me.dxvuCtrl.FFTXMax = 22050
    Me.dxvuCtrl.FFTXMin = 0
    Me.dxvuCtrl.FFTXScale = CType(0, NDXVUMeterNET.DXVUMeterNET.FFTXScaleConstants)
    Me.dxvuCtrl.FFTXZoom = False
    Me.dxvuCtrl.FFTXZoomWindowPos = 0
    Me.dxvuCtrl.FFTYScale = CType(2, NDXVUMeterNET.DXVUMeterNET.FFTYScaleConstants)
    Me.dxvuCtrl.Frequency = 44100
    Me.dxvuCtrl.GreenOff = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.dxvuCtrl.GreenOn = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.dxvuCtrl.LinesThickness = 1
    Me.dxvuCtrl.Location = New System.Drawing.Point(508, 442)
    Me.dxvuCtrl.Name = "dxvuCtrl"
    Me.dxvuCtrl.NumVUs = CType(32, Short)
    Me.dxvuCtrl.Orientation = CType(1, NDXVUMeterNET.DXVUMeterNET.OrientationConstants)
    Me.dxvuCtrl.PlaybackPosition = 0
    Me.dxvuCtrl.PlaybackTime = ""
    Me.dxvuCtrl.PlaybackVolume = CType(0, Short)
    Me.dxvuCtrl.RedOff = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.dxvuCtrl.RedOn = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.dxvuCtrl.Size = New System.Drawing.Size(268, 146)
    Me.dxvuCtrl.Style = CType(1, NDXVUMeterNET.DXVUMeterNET.StyleConstants)
    Me.dxvuCtrl.TabIndex = 0
    Me.dxvuCtrl.YellowOff = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.dxvuCtrl.YellowOn = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
    '
    'frmMain
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.Black
    Me.ClientSize = New System.Drawing.Size(788, 600)
    Me.Controls.Add(Me.dxvuCtrl)
    Me.Name = "frmMain"
    Me.Text = "Form1"
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents dxvuCtrl As NDXVUMeterNET.DXVUMeterNET

End Class
