<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Morse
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Morse))
        Me.lblText = New System.Windows.Forms.Label()
        Me.txtText = New System.Windows.Forms.TextBox()
        Me.txtMorse = New System.Windows.Forms.TextBox()
        Me.lblMorse = New System.Windows.Forms.Label()
        Me.numDotTime = New System.Windows.Forms.NumericUpDown()
        Me.numFreq = New System.Windows.Forms.NumericUpDown()
        Me.lblTime = New System.Windows.Forms.Label()
        Me.lblFreq = New System.Windows.Forms.Label()
        Me.btnConvert = New System.Windows.Forms.Button()
        Me.cbLoop = New System.Windows.Forms.CheckBox()
        Me.numVolume = New System.Windows.Forms.NumericUpDown()
        Me.lblVolume = New System.Windows.Forms.Label()
        Me.PlaySound = New System.ComponentModel.BackgroundWorker()
        Me.btnStop = New System.Windows.Forms.Button()
        Me.btnPause = New System.Windows.Forms.Button()
        Me.btnPlay = New System.Windows.Forms.Button()
        CType(Me.numDotTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numFreq, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numVolume, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblText
        '
        Me.lblText.AutoSize = True
        Me.lblText.Location = New System.Drawing.Point(4, 12)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(59, 13)
        Me.lblText.TabIndex = 1
        Me.lblText.Text = "Enter Text:"
        '
        'txtText
        '
        Me.txtText.Location = New System.Drawing.Point(77, 12)
        Me.txtText.Multiline = True
        Me.txtText.Name = "txtText"
        Me.txtText.Size = New System.Drawing.Size(553, 72)
        Me.txtText.TabIndex = 0
        '
        'txtMorse
        '
        Me.txtMorse.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMorse.Location = New System.Drawing.Point(77, 90)
        Me.txtMorse.Multiline = True
        Me.txtMorse.Name = "txtMorse"
        Me.txtMorse.Size = New System.Drawing.Size(553, 72)
        Me.txtMorse.TabIndex = 1
        '
        'lblMorse
        '
        Me.lblMorse.AutoSize = True
        Me.lblMorse.Location = New System.Drawing.Point(4, 90)
        Me.lblMorse.Name = "lblMorse"
        Me.lblMorse.Size = New System.Drawing.Size(67, 13)
        Me.lblMorse.TabIndex = 4
        Me.lblMorse.Text = "Morse Code:"
        '
        'numDotTime
        '
        Me.numDotTime.Location = New System.Drawing.Point(190, 168)
        Me.numDotTime.Maximum = New Decimal(New Integer() {24000, 0, 0, 0})
        Me.numDotTime.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.numDotTime.Name = "numDotTime"
        Me.numDotTime.Size = New System.Drawing.Size(59, 20)
        Me.numDotTime.TabIndex = 3
        Me.numDotTime.Value = New Decimal(New Integer() {60, 0, 0, 0})
        '
        'numFreq
        '
        Me.numFreq.Location = New System.Drawing.Point(343, 168)
        Me.numFreq.Maximum = New Decimal(New Integer() {32767, 0, 0, 0})
        Me.numFreq.Minimum = New Decimal(New Integer() {37, 0, 0, 0})
        Me.numFreq.Name = "numFreq"
        Me.numFreq.Size = New System.Drawing.Size(66, 20)
        Me.numFreq.TabIndex = 4
        Me.numFreq.Value = New Decimal(New Integer() {600, 0, 0, 0})
        '
        'lblTime
        '
        Me.lblTime.AutoSize = True
        Me.lblTime.Location = New System.Drawing.Point(99, 170)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(85, 13)
        Me.lblTime.TabIndex = 7
        Me.lblTime.Text = "Dot Length (ms):"
        '
        'lblFreq
        '
        Me.lblFreq.AutoSize = True
        Me.lblFreq.Location = New System.Drawing.Point(255, 170)
        Me.lblFreq.Name = "lblFreq"
        Me.lblFreq.Size = New System.Drawing.Size(82, 13)
        Me.lblFreq.TabIndex = 8
        Me.lblFreq.Text = "Frequency (Hz):"
        '
        'btnConvert
        '
        Me.btnConvert.Location = New System.Drawing.Point(465, 165)
        Me.btnConvert.Name = "btnConvert"
        Me.btnConvert.Size = New System.Drawing.Size(75, 23)
        Me.btnConvert.TabIndex = 6
        Me.btnConvert.Text = "Convert"
        Me.btnConvert.UseVisualStyleBackColor = True
        '
        'cbLoop
        '
        Me.cbLoop.AutoSize = True
        Me.cbLoop.Location = New System.Drawing.Point(415, 169)
        Me.cbLoop.Name = "cbLoop"
        Me.cbLoop.Size = New System.Drawing.Size(50, 17)
        Me.cbLoop.TabIndex = 5
        Me.cbLoop.Text = "Loop"
        Me.cbLoop.UseVisualStyleBackColor = True
        '
        'numVolume
        '
        Me.numVolume.Location = New System.Drawing.Point(55, 168)
        Me.numVolume.Name = "numVolume"
        Me.numVolume.Size = New System.Drawing.Size(38, 20)
        Me.numVolume.TabIndex = 2
        Me.numVolume.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'lblVolume
        '
        Me.lblVolume.AutoSize = True
        Me.lblVolume.Location = New System.Drawing.Point(4, 170)
        Me.lblVolume.Name = "lblVolume"
        Me.lblVolume.Size = New System.Drawing.Size(45, 13)
        Me.lblVolume.TabIndex = 11
        Me.lblVolume.Text = "Volume:"
        '
        'PlaySound
        '
        Me.PlaySound.WorkerReportsProgress = True
        Me.PlaySound.WorkerSupportsCancellation = True
        '
        'btnStop
        '
        Me.btnStop.BackgroundImage = CType(resources.GetObject("btnStop.BackgroundImage"), System.Drawing.Image)
        Me.btnStop.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnStop.Enabled = False
        Me.btnStop.Location = New System.Drawing.Point(606, 165)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(24, 23)
        Me.btnStop.TabIndex = 9
        Me.btnStop.UseVisualStyleBackColor = True
        '
        'btnPause
        '
        Me.btnPause.BackgroundImage = CType(resources.GetObject("btnPause.BackgroundImage"), System.Drawing.Image)
        Me.btnPause.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPause.Enabled = False
        Me.btnPause.Location = New System.Drawing.Point(576, 165)
        Me.btnPause.Name = "btnPause"
        Me.btnPause.Size = New System.Drawing.Size(24, 23)
        Me.btnPause.TabIndex = 8
        Me.btnPause.UseVisualStyleBackColor = True
        '
        'btnPlay
        '
        Me.btnPlay.BackgroundImage = CType(resources.GetObject("btnPlay.BackgroundImage"), System.Drawing.Image)
        Me.btnPlay.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPlay.Location = New System.Drawing.Point(546, 165)
        Me.btnPlay.Name = "btnPlay"
        Me.btnPlay.Size = New System.Drawing.Size(24, 23)
        Me.btnPlay.TabIndex = 7
        Me.btnPlay.UseVisualStyleBackColor = True
        '
        'Morse
        '
        Me.AcceptButton = Me.btnConvert
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(635, 196)
        Me.Controls.Add(Me.btnStop)
        Me.Controls.Add(Me.btnPause)
        Me.Controls.Add(Me.lblVolume)
        Me.Controls.Add(Me.numVolume)
        Me.Controls.Add(Me.cbLoop)
        Me.Controls.Add(Me.btnConvert)
        Me.Controls.Add(Me.lblFreq)
        Me.Controls.Add(Me.lblTime)
        Me.Controls.Add(Me.numFreq)
        Me.Controls.Add(Me.numDotTime)
        Me.Controls.Add(Me.lblMorse)
        Me.Controls.Add(Me.txtMorse)
        Me.Controls.Add(Me.txtText)
        Me.Controls.Add(Me.lblText)
        Me.Controls.Add(Me.btnPlay)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Morse"
        Me.Text = "Morse Code"
        CType(Me.numDotTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numFreq, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numVolume, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnPlay As System.Windows.Forms.Button
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents txtText As System.Windows.Forms.TextBox
    Friend WithEvents txtMorse As System.Windows.Forms.TextBox
    Friend WithEvents lblMorse As System.Windows.Forms.Label
    Friend WithEvents numDotTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents numFreq As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblTime As System.Windows.Forms.Label
    Friend WithEvents lblFreq As System.Windows.Forms.Label
    Friend WithEvents btnConvert As System.Windows.Forms.Button
    Friend WithEvents cbLoop As System.Windows.Forms.CheckBox
    Friend WithEvents numVolume As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblVolume As System.Windows.Forms.Label
    Friend WithEvents btnPause As System.Windows.Forms.Button
    Friend WithEvents btnStop As System.Windows.Forms.Button
    Friend WithEvents PlaySound As System.ComponentModel.BackgroundWorker

End Class
