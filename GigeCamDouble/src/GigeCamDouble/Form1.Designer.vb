Namespace GigeCamDouble
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ' 注意:  以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ImageOne = New System.Windows.Forms.PictureBox()
        Me.ImageTwo = New System.Windows.Forms.PictureBox()
        Me.StartCaptureOne = New System.Windows.Forms.Button()
        Me.StopCaptureOne = New System.Windows.Forms.Button()
        Me.CheckStrobeOne = New System.Windows.Forms.CheckBox()
        Me.StrobeOne = New System.Windows.Forms.Button()
        Me.TextStrobeOne = New System.Windows.Forms.TextBox()
        Me.SoftWareOne = New System.Windows.Forms.Button()
        Me.TextShutterOne = New System.Windows.Forms.TextBox()
        Me.TextGainOne = New System.Windows.Forms.TextBox()
        Me.GainOne = New System.Windows.Forms.Button()
        Me.TextDigitalOne = New System.Windows.Forms.TextBox()
        Me.DigitalOne = New System.Windows.Forms.Button()
        Me.CheckSoftWareOne = New System.Windows.Forms.CheckBox()
        Me.ShutterOne = New System.Windows.Forms.Button()
        Me.StartCaptureTwo = New System.Windows.Forms.Button()
        Me.StopCaptureTwo = New System.Windows.Forms.Button()
        Me.CheckStrobeTwo = New System.Windows.Forms.CheckBox()
        Me.CheckSoftWareTwo = New System.Windows.Forms.CheckBox()
        Me.StrobeTwo = New System.Windows.Forms.Button()
        Me.TextStrobeTwo = New System.Windows.Forms.TextBox()
        Me.TextShutterTwo = New System.Windows.Forms.TextBox()
        Me.SoftWareTwo = New System.Windows.Forms.Button()
        Me.TextGainTwo = New System.Windows.Forms.TextBox()
        Me.ShutterTwo = New System.Windows.Forms.Button()
        Me.TextDigitalTwo = New System.Windows.Forms.TextBox()
        Me.GainTwo = New System.Windows.Forms.Button()
        Me.DigitalTwo = New System.Windows.Forms.Button()
        Me.TimerCamOne = New System.Windows.Forms.Timer(Me.components)
        Me.TimerCamTwo = New System.Windows.Forms.Timer(Me.components)
        Me.btnContinueSoft1 = New System.Windows.Forms.Button()
        Me.btnContinueSoft2 = New System.Windows.Forms.Button()
        Me.TimerOneContinueSoft = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.TimerTwoContinueSoft = New System.Windows.Forms.Timer(Me.components)
        Me.cbBayerOne = New System.Windows.Forms.CheckBox()
        Me.cbBayerTwo = New System.Windows.Forms.CheckBox()
        CType(Me.ImageOne, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageTwo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImageOne
        '
        Me.ImageOne.Location = New System.Drawing.Point(12, 12)
        Me.ImageOne.Name = "ImageOne"
        Me.ImageOne.Size = New System.Drawing.Size(376, 348)
        Me.ImageOne.TabIndex = 0
        Me.ImageOne.TabStop = False
        '
        'ImageTwo
        '
        Me.ImageTwo.Location = New System.Drawing.Point(409, 12)
        Me.ImageTwo.Name = "ImageTwo"
        Me.ImageTwo.Size = New System.Drawing.Size(376, 348)
        Me.ImageTwo.TabIndex = 0
        Me.ImageTwo.TabStop = False
        '
        'StartCaptureOne
        '
        Me.StartCaptureOne.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.StartCaptureOne.Location = New System.Drawing.Point(12, 378)
        Me.StartCaptureOne.Name = "StartCaptureOne"
        Me.StartCaptureOne.Size = New System.Drawing.Size(75, 23)
        Me.StartCaptureOne.TabIndex = 1
        Me.StartCaptureOne.Text = "开始采集"
        Me.StartCaptureOne.UseVisualStyleBackColor = True
        '
        'StopCaptureOne
        '
        Me.StopCaptureOne.Location = New System.Drawing.Point(12, 407)
        Me.StopCaptureOne.Name = "StopCaptureOne"
        Me.StopCaptureOne.Size = New System.Drawing.Size(75, 23)
        Me.StopCaptureOne.TabIndex = 2
        Me.StopCaptureOne.Text = "停止采集"
        Me.StopCaptureOne.UseVisualStyleBackColor = True
        '
        'CheckStrobeOne
        '
        Me.CheckStrobeOne.AutoSize = True
        Me.CheckStrobeOne.Location = New System.Drawing.Point(112, 382)
        Me.CheckStrobeOne.Name = "CheckStrobeOne"
        Me.CheckStrobeOne.Size = New System.Drawing.Size(15, 14)
        Me.CheckStrobeOne.TabIndex = 3
        Me.CheckStrobeOne.UseVisualStyleBackColor = True
        '
        'StrobeOne
        '
        Me.StrobeOne.Location = New System.Drawing.Point(133, 377)
        Me.StrobeOne.Name = "StrobeOne"
        Me.StrobeOne.Size = New System.Drawing.Size(75, 23)
        Me.StrobeOne.TabIndex = 4
        Me.StrobeOne.Text = "频闪灯"
        Me.StrobeOne.UseVisualStyleBackColor = True
        '
        'TextStrobeOne
        '
        Me.TextStrobeOne.Location = New System.Drawing.Point(214, 378)
        Me.TextStrobeOne.Name = "TextStrobeOne"
        Me.TextStrobeOne.Size = New System.Drawing.Size(75, 21)
        Me.TextStrobeOne.TabIndex = 5
        '
        'SoftWareOne
        '
        Me.SoftWareOne.Location = New System.Drawing.Point(133, 405)
        Me.SoftWareOne.Name = "SoftWareOne"
        Me.SoftWareOne.Size = New System.Drawing.Size(75, 23)
        Me.SoftWareOne.TabIndex = 6
        Me.SoftWareOne.Text = "软件触发"
        Me.SoftWareOne.UseVisualStyleBackColor = True
        '
        'TextShutterOne
        '
        Me.TextShutterOne.Location = New System.Drawing.Point(93, 440)
        Me.TextShutterOne.Name = "TextShutterOne"
        Me.TextShutterOne.Size = New System.Drawing.Size(75, 21)
        Me.TextShutterOne.TabIndex = 5
        '
        'TextGainOne
        '
        Me.TextGainOne.Location = New System.Drawing.Point(93, 469)
        Me.TextGainOne.Name = "TextGainOne"
        Me.TextGainOne.Size = New System.Drawing.Size(75, 21)
        Me.TextGainOne.TabIndex = 5
        '
        'GainOne
        '
        Me.GainOne.Location = New System.Drawing.Point(12, 469)
        Me.GainOne.Name = "GainOne"
        Me.GainOne.Size = New System.Drawing.Size(75, 23)
        Me.GainOne.TabIndex = 6
        Me.GainOne.Text = "增益"
        Me.GainOne.UseVisualStyleBackColor = True
        '
        'TextDigitalOne
        '
        Me.TextDigitalOne.Location = New System.Drawing.Point(93, 498)
        Me.TextDigitalOne.Name = "TextDigitalOne"
        Me.TextDigitalOne.Size = New System.Drawing.Size(75, 21)
        Me.TextDigitalOne.TabIndex = 5
        '
        'DigitalOne
        '
        Me.DigitalOne.Location = New System.Drawing.Point(12, 498)
        Me.DigitalOne.Name = "DigitalOne"
        Me.DigitalOne.Size = New System.Drawing.Size(75, 23)
        Me.DigitalOne.TabIndex = 6
        Me.DigitalOne.Text = "数字位移"
        Me.DigitalOne.UseVisualStyleBackColor = True
        '
        'CheckSoftWareOne
        '
        Me.CheckSoftWareOne.AutoSize = True
        Me.CheckSoftWareOne.Location = New System.Drawing.Point(112, 410)
        Me.CheckSoftWareOne.Name = "CheckSoftWareOne"
        Me.CheckSoftWareOne.Size = New System.Drawing.Size(15, 14)
        Me.CheckSoftWareOne.TabIndex = 3
        Me.CheckSoftWareOne.UseVisualStyleBackColor = True
        '
        'ShutterOne
        '
        Me.ShutterOne.Location = New System.Drawing.Point(12, 440)
        Me.ShutterOne.Name = "ShutterOne"
        Me.ShutterOne.Size = New System.Drawing.Size(75, 23)
        Me.ShutterOne.TabIndex = 6
        Me.ShutterOne.Text = "曝光时间"
        Me.ShutterOne.UseVisualStyleBackColor = True
        '
        'StartCaptureTwo
        '
        Me.StartCaptureTwo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.StartCaptureTwo.Location = New System.Drawing.Point(409, 376)
        Me.StartCaptureTwo.Name = "StartCaptureTwo"
        Me.StartCaptureTwo.Size = New System.Drawing.Size(75, 23)
        Me.StartCaptureTwo.TabIndex = 1
        Me.StartCaptureTwo.Text = "开始采集"
        Me.StartCaptureTwo.UseVisualStyleBackColor = True
        '
        'StopCaptureTwo
        '
        Me.StopCaptureTwo.Location = New System.Drawing.Point(409, 405)
        Me.StopCaptureTwo.Name = "StopCaptureTwo"
        Me.StopCaptureTwo.Size = New System.Drawing.Size(75, 23)
        Me.StopCaptureTwo.TabIndex = 2
        Me.StopCaptureTwo.Text = "停止采集"
        Me.StopCaptureTwo.UseVisualStyleBackColor = True
        '
        'CheckStrobeTwo
        '
        Me.CheckStrobeTwo.AutoSize = True
        Me.CheckStrobeTwo.Location = New System.Drawing.Point(509, 380)
        Me.CheckStrobeTwo.Name = "CheckStrobeTwo"
        Me.CheckStrobeTwo.Size = New System.Drawing.Size(15, 14)
        Me.CheckStrobeTwo.TabIndex = 3
        Me.CheckStrobeTwo.UseVisualStyleBackColor = True
        '
        'CheckSoftWareTwo
        '
        Me.CheckSoftWareTwo.AutoSize = True
        Me.CheckSoftWareTwo.Location = New System.Drawing.Point(509, 408)
        Me.CheckSoftWareTwo.Name = "CheckSoftWareTwo"
        Me.CheckSoftWareTwo.Size = New System.Drawing.Size(15, 14)
        Me.CheckSoftWareTwo.TabIndex = 3
        Me.CheckSoftWareTwo.UseVisualStyleBackColor = True
        '
        'StrobeTwo
        '
        Me.StrobeTwo.Location = New System.Drawing.Point(530, 375)
        Me.StrobeTwo.Name = "StrobeTwo"
        Me.StrobeTwo.Size = New System.Drawing.Size(75, 23)
        Me.StrobeTwo.TabIndex = 4
        Me.StrobeTwo.Text = "频闪灯"
        Me.StrobeTwo.UseVisualStyleBackColor = True
        '
        'TextStrobeTwo
        '
        Me.TextStrobeTwo.Location = New System.Drawing.Point(611, 376)
        Me.TextStrobeTwo.Name = "TextStrobeTwo"
        Me.TextStrobeTwo.Size = New System.Drawing.Size(75, 21)
        Me.TextStrobeTwo.TabIndex = 5
        '
        'TextShutterTwo
        '
        Me.TextShutterTwo.Location = New System.Drawing.Point(490, 438)
        Me.TextShutterTwo.Name = "TextShutterTwo"
        Me.TextShutterTwo.Size = New System.Drawing.Size(75, 21)
        Me.TextShutterTwo.TabIndex = 5
        '
        'SoftWareTwo
        '
        Me.SoftWareTwo.Location = New System.Drawing.Point(530, 403)
        Me.SoftWareTwo.Name = "SoftWareTwo"
        Me.SoftWareTwo.Size = New System.Drawing.Size(75, 23)
        Me.SoftWareTwo.TabIndex = 6
        Me.SoftWareTwo.Text = "软件触发"
        Me.SoftWareTwo.UseVisualStyleBackColor = True
        '
        'TextGainTwo
        '
        Me.TextGainTwo.Location = New System.Drawing.Point(490, 467)
        Me.TextGainTwo.Name = "TextGainTwo"
        Me.TextGainTwo.Size = New System.Drawing.Size(75, 21)
        Me.TextGainTwo.TabIndex = 5
        '
        'ShutterTwo
        '
        Me.ShutterTwo.Location = New System.Drawing.Point(409, 438)
        Me.ShutterTwo.Name = "ShutterTwo"
        Me.ShutterTwo.Size = New System.Drawing.Size(75, 23)
        Me.ShutterTwo.TabIndex = 6
        Me.ShutterTwo.Text = "曝光时间"
        Me.ShutterTwo.UseVisualStyleBackColor = True
        '
        'TextDigitalTwo
        '
        Me.TextDigitalTwo.Location = New System.Drawing.Point(490, 496)
        Me.TextDigitalTwo.Name = "TextDigitalTwo"
        Me.TextDigitalTwo.Size = New System.Drawing.Size(75, 21)
        Me.TextDigitalTwo.TabIndex = 5
        '
        'GainTwo
        '
        Me.GainTwo.Location = New System.Drawing.Point(409, 467)
        Me.GainTwo.Name = "GainTwo"
        Me.GainTwo.Size = New System.Drawing.Size(75, 23)
        Me.GainTwo.TabIndex = 6
        Me.GainTwo.Text = "增益"
        Me.GainTwo.UseVisualStyleBackColor = True
        '
        'DigitalTwo
        '
        Me.DigitalTwo.Location = New System.Drawing.Point(409, 496)
        Me.DigitalTwo.Name = "DigitalTwo"
        Me.DigitalTwo.Size = New System.Drawing.Size(75, 23)
        Me.DigitalTwo.TabIndex = 6
        Me.DigitalTwo.Text = "数字位移"
        Me.DigitalTwo.UseVisualStyleBackColor = True
        '
        'TimerCamOne
        '
        '
        'TimerCamTwo
        '
        '
        'btnContinueSoft1
        '
        Me.btnContinueSoft1.Location = New System.Drawing.Point(214, 405)
        Me.btnContinueSoft1.Name = "btnContinueSoft1"
        Me.btnContinueSoft1.Size = New System.Drawing.Size(96, 23)
        Me.btnContinueSoft1.TabIndex = 7
        Me.btnContinueSoft1.Text = "连续软件触发"
        Me.btnContinueSoft1.UseVisualStyleBackColor = True
        '
        'btnContinueSoft2
        '
        Me.btnContinueSoft2.Location = New System.Drawing.Point(611, 403)
        Me.btnContinueSoft2.Name = "btnContinueSoft2"
        Me.btnContinueSoft2.Size = New System.Drawing.Size(85, 23)
        Me.btnContinueSoft2.TabIndex = 8
        Me.btnContinueSoft2.Text = "连续软件触发"
        Me.btnContinueSoft2.UseVisualStyleBackColor = True
        '
        'TimerOneContinueSoft
        '
        '
        'Timer2
        '
        '
        'TimerTwoContinueSoft
        '
        '
        'cbBayerOne
        '
        Me.cbBayerOne.AutoSize = True
        Me.cbBayerOne.Location = New System.Drawing.Point(214, 444)
        Me.cbBayerOne.Name = "cbBayerOne"
        Me.cbBayerOne.Size = New System.Drawing.Size(48, 16)
        Me.cbBayerOne.TabIndex = 9
        Me.cbBayerOne.Text = "插值"
        Me.cbBayerOne.UseVisualStyleBackColor = True
        '
        'cbBayerTwo
        '
        Me.cbBayerTwo.AutoSize = True
        Me.cbBayerTwo.Location = New System.Drawing.Point(611, 441)
        Me.cbBayerTwo.Name = "cbBayerTwo"
        Me.cbBayerTwo.Size = New System.Drawing.Size(48, 16)
        Me.cbBayerTwo.TabIndex = 10
        Me.cbBayerTwo.Text = "插值"
        Me.cbBayerTwo.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(797, 538)
        Me.Controls.Add(Me.cbBayerTwo)
        Me.Controls.Add(Me.cbBayerOne)
        Me.Controls.Add(Me.btnContinueSoft2)
        Me.Controls.Add(Me.btnContinueSoft1)
        Me.Controls.Add(Me.DigitalTwo)
        Me.Controls.Add(Me.DigitalOne)
        Me.Controls.Add(Me.GainTwo)
        Me.Controls.Add(Me.GainOne)
        Me.Controls.Add(Me.TextDigitalTwo)
        Me.Controls.Add(Me.TextDigitalOne)
        Me.Controls.Add(Me.ShutterTwo)
        Me.Controls.Add(Me.ShutterOne)
        Me.Controls.Add(Me.TextGainTwo)
        Me.Controls.Add(Me.TextGainOne)
        Me.Controls.Add(Me.SoftWareTwo)
        Me.Controls.Add(Me.SoftWareOne)
        Me.Controls.Add(Me.TextShutterTwo)
        Me.Controls.Add(Me.TextShutterOne)
        Me.Controls.Add(Me.TextStrobeTwo)
        Me.Controls.Add(Me.TextStrobeOne)
        Me.Controls.Add(Me.StrobeTwo)
        Me.Controls.Add(Me.StrobeOne)
        Me.Controls.Add(Me.CheckSoftWareTwo)
        Me.Controls.Add(Me.CheckSoftWareOne)
        Me.Controls.Add(Me.CheckStrobeTwo)
        Me.Controls.Add(Me.CheckStrobeOne)
        Me.Controls.Add(Me.StopCaptureTwo)
        Me.Controls.Add(Me.StartCaptureTwo)
        Me.Controls.Add(Me.StopCaptureOne)
        Me.Controls.Add(Me.StartCaptureOne)
        Me.Controls.Add(Me.ImageTwo)
        Me.Controls.Add(Me.ImageOne)
        Me.Name = "Form1"
        Me.Text = "FairCam"
        CType(Me.ImageOne, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageTwo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ImageOne As System.Windows.Forms.PictureBox
    Friend WithEvents ImageTwo As System.Windows.Forms.PictureBox
    Friend WithEvents StartCaptureOne As System.Windows.Forms.Button
    Friend WithEvents StopCaptureOne As System.Windows.Forms.Button
    Friend WithEvents CheckStrobeOne As System.Windows.Forms.CheckBox
    Friend WithEvents StrobeOne As System.Windows.Forms.Button
    Friend WithEvents TextStrobeOne As System.Windows.Forms.TextBox
    Friend WithEvents SoftWareOne As System.Windows.Forms.Button
    Friend WithEvents TextShutterOne As System.Windows.Forms.TextBox
    Friend WithEvents TextGainOne As System.Windows.Forms.TextBox
    Friend WithEvents GainOne As System.Windows.Forms.Button
    Friend WithEvents TextDigitalOne As System.Windows.Forms.TextBox
    Friend WithEvents DigitalOne As System.Windows.Forms.Button
    Friend WithEvents CheckSoftWareOne As System.Windows.Forms.CheckBox
    Friend WithEvents ShutterOne As System.Windows.Forms.Button
    Friend WithEvents StartCaptureTwo As System.Windows.Forms.Button
    Friend WithEvents StopCaptureTwo As System.Windows.Forms.Button
    Friend WithEvents CheckStrobeTwo As System.Windows.Forms.CheckBox
    Friend WithEvents CheckSoftWareTwo As System.Windows.Forms.CheckBox
    Friend WithEvents StrobeTwo As System.Windows.Forms.Button
    Friend WithEvents TextStrobeTwo As System.Windows.Forms.TextBox
    Friend WithEvents TextShutterTwo As System.Windows.Forms.TextBox
    Friend WithEvents SoftWareTwo As System.Windows.Forms.Button
    Friend WithEvents TextGainTwo As System.Windows.Forms.TextBox
    Friend WithEvents ShutterTwo As System.Windows.Forms.Button
    Friend WithEvents TextDigitalTwo As System.Windows.Forms.TextBox
    Friend WithEvents GainTwo As System.Windows.Forms.Button
    Friend WithEvents DigitalTwo As System.Windows.Forms.Button
    Friend WithEvents TimerCamOne As System.Windows.Forms.Timer
    Friend WithEvents TimerCamTwo As System.Windows.Forms.Timer
    Friend WithEvents btnContinueSoft1 As System.Windows.Forms.Button
    Friend WithEvents btnContinueSoft2 As System.Windows.Forms.Button
    Friend WithEvents TimerOneContinueSoft As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents TimerTwoContinueSoft As System.Windows.Forms.Timer
    Friend WithEvents cbBayerOne As System.Windows.Forms.CheckBox
    Friend WithEvents cbBayerTwo As System.Windows.Forms.CheckBox

End Class
End Namespace
