Namespace GigeCamSingle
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

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ImageOne = New System.Windows.Forms.PictureBox()
        Me.CBStrobe = New System.Windows.Forms.CheckBox()
        Me.BTStrobe = New System.Windows.Forms.Button()
        Me.TBStrobe = New System.Windows.Forms.TextBox()
        Me.BTOpenCamera = New System.Windows.Forms.Button()
        Me.BT = New System.Windows.Forms.Button()
        Me.BTCloseCamera = New System.Windows.Forms.Button()
        Me.BTShutter = New System.Windows.Forms.Button()
        Me.TBShutter = New System.Windows.Forms.TextBox()
        Me.BTGain = New System.Windows.Forms.Button()
        Me.TBGain = New System.Windows.Forms.TextBox()
        Me.BTDigital = New System.Windows.Forms.Button()
        Me.TBDigital = New System.Windows.Forms.TextBox()
        Me.CBSoftTrigger = New System.Windows.Forms.CheckBox()
        Me.BTSoftTrigger = New System.Windows.Forms.Button()
        Me.BTBayer = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TBImageMin = New System.Windows.Forms.TextBox()
        Me.TBImageMax = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TBStepvalue = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TBImageWidth = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TBImageHeight = New System.Windows.Forms.TextBox()
        Me.TimerCam = New System.Windows.Forms.Timer(Me.components)
        Me.TimerRate = New System.Windows.Forms.Timer(Me.components)
        Me.TextRate = New System.Windows.Forms.TextBox()
        Me.btnContinueSoft = New System.Windows.Forms.Button()
        Me.TimerContinueSoft = New System.Windows.Forms.Timer(Me.components)
        Me.btnAutoBalance = New System.Windows.Forms.Button()
        CType(Me.ImageOne, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageOne
        '
        Me.ImageOne.Location = New System.Drawing.Point(8, 12)
        Me.ImageOne.Name = "ImageOne"
        Me.ImageOne.Size = New System.Drawing.Size(679, 435)
        Me.ImageOne.TabIndex = 0
        Me.ImageOne.TabStop = False
        '
        'CBStrobe
        '
        Me.CBStrobe.AutoSize = True
        Me.CBStrobe.Location = New System.Drawing.Point(229, 473)
        Me.CBStrobe.Name = "CBStrobe"
        Me.CBStrobe.Size = New System.Drawing.Size(15, 14)
        Me.CBStrobe.TabIndex = 1
        Me.CBStrobe.UseVisualStyleBackColor = True
        '
        'BTStrobe
        '
        Me.BTStrobe.Enabled = False
        Me.BTStrobe.Location = New System.Drawing.Point(250, 465)
        Me.BTStrobe.Name = "BTStrobe"
        Me.BTStrobe.Size = New System.Drawing.Size(65, 28)
        Me.BTStrobe.TabIndex = 2
        Me.BTStrobe.Text = "频闪灯"
        Me.BTStrobe.UseVisualStyleBackColor = True
        '
        'TBStrobe
        '
        Me.TBStrobe.Enabled = False
        Me.TBStrobe.Location = New System.Drawing.Point(321, 469)
        Me.TBStrobe.Name = "TBStrobe"
        Me.TBStrobe.Size = New System.Drawing.Size(67, 21)
        Me.TBStrobe.TabIndex = 3
        '
        'BTOpenCamera
        '
        Me.BTOpenCamera.Location = New System.Drawing.Point(12, 465)
        Me.BTOpenCamera.Name = "BTOpenCamera"
        Me.BTOpenCamera.Size = New System.Drawing.Size(87, 21)
        Me.BTOpenCamera.TabIndex = 5
        Me.BTOpenCamera.Text = "打开相机"
        Me.BTOpenCamera.UseVisualStyleBackColor = True
        '
        'BT
        '
        Me.BT.Location = New System.Drawing.Point(12, 541)
        Me.BT.Name = "BT"
        Me.BT.Size = New System.Drawing.Size(87, 21)
        Me.BT.TabIndex = 5
        Me.BT.Text = "曝光时间参数"
        Me.BT.UseVisualStyleBackColor = True
        '
        'BTCloseCamera
        '
        Me.BTCloseCamera.Location = New System.Drawing.Point(110, 466)
        Me.BTCloseCamera.Name = "BTCloseCamera"
        Me.BTCloseCamera.Size = New System.Drawing.Size(87, 21)
        Me.BTCloseCamera.TabIndex = 5
        Me.BTCloseCamera.Text = "关闭相机"
        Me.BTCloseCamera.UseVisualStyleBackColor = True
        '
        'BTShutter
        '
        Me.BTShutter.Location = New System.Drawing.Point(118, 499)
        Me.BTShutter.Name = "BTShutter"
        Me.BTShutter.Size = New System.Drawing.Size(87, 21)
        Me.BTShutter.TabIndex = 5
        Me.BTShutter.Text = "设置曝光时间"
        Me.BTShutter.UseVisualStyleBackColor = True
        '
        'TBShutter
        '
        Me.TBShutter.Location = New System.Drawing.Point(211, 499)
        Me.TBShutter.Name = "TBShutter"
        Me.TBShutter.Size = New System.Drawing.Size(67, 21)
        Me.TBShutter.TabIndex = 3
        '
        'BTGain
        '
        Me.BTGain.Location = New System.Drawing.Point(284, 499)
        Me.BTGain.Name = "BTGain"
        Me.BTGain.Size = New System.Drawing.Size(87, 21)
        Me.BTGain.TabIndex = 5
        Me.BTGain.Text = "设置增益"
        Me.BTGain.UseVisualStyleBackColor = True
        '
        'TBGain
        '
        Me.TBGain.Location = New System.Drawing.Point(377, 500)
        Me.TBGain.Name = "TBGain"
        Me.TBGain.Size = New System.Drawing.Size(67, 21)
        Me.TBGain.TabIndex = 3
        '
        'BTDigital
        '
        Me.BTDigital.Location = New System.Drawing.Point(450, 498)
        Me.BTDigital.Name = "BTDigital"
        Me.BTDigital.Size = New System.Drawing.Size(87, 21)
        Me.BTDigital.TabIndex = 5
        Me.BTDigital.Text = "设置数字位移"
        Me.BTDigital.UseVisualStyleBackColor = True
        '
        'TBDigital
        '
        Me.TBDigital.Location = New System.Drawing.Point(543, 498)
        Me.TBDigital.Name = "TBDigital"
        Me.TBDigital.Size = New System.Drawing.Size(67, 21)
        Me.TBDigital.TabIndex = 3
        '
        'CBSoftTrigger
        '
        Me.CBSoftTrigger.AutoSize = True
        Me.CBSoftTrigger.Location = New System.Drawing.Point(418, 472)
        Me.CBSoftTrigger.Name = "CBSoftTrigger"
        Me.CBSoftTrigger.Size = New System.Drawing.Size(15, 14)
        Me.CBSoftTrigger.TabIndex = 6
        Me.CBSoftTrigger.UseVisualStyleBackColor = True
        '
        'BTSoftTrigger
        '
        Me.BTSoftTrigger.Enabled = False
        Me.BTSoftTrigger.Location = New System.Drawing.Point(439, 466)
        Me.BTSoftTrigger.Name = "BTSoftTrigger"
        Me.BTSoftTrigger.Size = New System.Drawing.Size(61, 24)
        Me.BTSoftTrigger.TabIndex = 7
        Me.BTSoftTrigger.Text = "软件触发"
        Me.BTSoftTrigger.UseVisualStyleBackColor = True
        '
        'BTBayer
        '
        Me.BTBayer.Location = New System.Drawing.Point(568, 539)
        Me.BTBayer.Name = "BTBayer"
        Me.BTBayer.Size = New System.Drawing.Size(75, 23)
        Me.BTBayer.TabIndex = 8
        Me.BTBayer.Text = "Bayer插值"
        Me.BTBayer.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "最小值"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(126, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 12)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "最大值"
        '
        'TBImageMin
        '
        Me.TBImageMin.Location = New System.Drawing.Point(53, 14)
        Me.TBImageMin.Name = "TBImageMin"
        Me.TBImageMin.Size = New System.Drawing.Size(67, 21)
        Me.TBImageMin.TabIndex = 3
        '
        'TBImageMax
        '
        Me.TBImageMax.Location = New System.Drawing.Point(174, 14)
        Me.TBImageMax.Name = "TBImageMax"
        Me.TBImageMax.Size = New System.Drawing.Size(67, 21)
        Me.TBImageMax.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(247, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 12)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "单位值"
        '
        'TBStepvalue
        '
        Me.TBStepvalue.Location = New System.Drawing.Point(294, 14)
        Me.TBStepvalue.Name = "TBStepvalue"
        Me.TBStepvalue.Size = New System.Drawing.Size(67, 21)
        Me.TBStepvalue.TabIndex = 3
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TBStepvalue)
        Me.GroupBox1.Controls.Add(Me.TBImageMax)
        Me.GroupBox1.Controls.Add(Me.TBImageMin)
        Me.GroupBox1.Location = New System.Drawing.Point(110, 527)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(426, 38)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(116, 568)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(29, 12)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "宽度"
        '
        'TBImageWidth
        '
        Me.TBImageWidth.Location = New System.Drawing.Point(163, 568)
        Me.TBImageWidth.Name = "TBImageWidth"
        Me.TBImageWidth.Size = New System.Drawing.Size(67, 21)
        Me.TBImageWidth.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(237, 571)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(29, 12)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "高度"
        '
        'TBImageHeight
        '
        Me.TBImageHeight.Location = New System.Drawing.Point(284, 568)
        Me.TBImageHeight.Name = "TBImageHeight"
        Me.TBImageHeight.Size = New System.Drawing.Size(67, 21)
        Me.TBImageHeight.TabIndex = 3
        '
        'TimerCam
        '
        '
        'TimerRate
        '
        '
        'TextRate
        '
        Me.TextRate.Location = New System.Drawing.Point(621, 453)
        Me.TextRate.Name = "TextRate"
        Me.TextRate.ReadOnly = True
        Me.TextRate.Size = New System.Drawing.Size(66, 21)
        Me.TextRate.TabIndex = 11
        '
        'btnContinueSoft
        '
        Me.btnContinueSoft.Enabled = False
        Me.btnContinueSoft.Location = New System.Drawing.Point(519, 466)
        Me.btnContinueSoft.Name = "btnContinueSoft"
        Me.btnContinueSoft.Size = New System.Drawing.Size(98, 23)
        Me.btnContinueSoft.TabIndex = 12
        Me.btnContinueSoft.Text = "连续软件触发"
        Me.btnContinueSoft.UseVisualStyleBackColor = True
        '
        'TimerContinueSoft
        '
        '
        'btnAutoBalance
        '
        Me.btnAutoBalance.Location = New System.Drawing.Point(568, 568)
        Me.btnAutoBalance.Name = "btnAutoBalance"
        Me.btnAutoBalance.Size = New System.Drawing.Size(75, 23)
        Me.btnAutoBalance.TabIndex = 13
        Me.btnAutoBalance.Text = "自动白平衡"
        Me.btnAutoBalance.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(715, 591)
        Me.Controls.Add(Me.btnAutoBalance)
        Me.Controls.Add(Me.btnContinueSoft)
        Me.Controls.Add(Me.TextRate)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.BTBayer)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TBImageHeight)
        Me.Controls.Add(Me.BTSoftTrigger)
        Me.Controls.Add(Me.CBSoftTrigger)
        Me.Controls.Add(Me.TBImageWidth)
        Me.Controls.Add(Me.BTCloseCamera)
        Me.Controls.Add(Me.BT)
        Me.Controls.Add(Me.BTDigital)
        Me.Controls.Add(Me.BTGain)
        Me.Controls.Add(Me.BTShutter)
        Me.Controls.Add(Me.BTOpenCamera)
        Me.Controls.Add(Me.TBDigital)
        Me.Controls.Add(Me.TBGain)
        Me.Controls.Add(Me.TBShutter)
        Me.Controls.Add(Me.TBStrobe)
        Me.Controls.Add(Me.BTStrobe)
        Me.Controls.Add(Me.CBStrobe)
        Me.Controls.Add(Me.ImageOne)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Form1"
        Me.Text = "Form1"
        CType(Me.ImageOne, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ImageOne As System.Windows.Forms.PictureBox
    Friend WithEvents CBStrobe As System.Windows.Forms.CheckBox
    Friend WithEvents BTStrobe As System.Windows.Forms.Button
    Friend WithEvents TBStrobe As System.Windows.Forms.TextBox
    Friend WithEvents BTOpenCamera As System.Windows.Forms.Button
    Friend WithEvents BT As System.Windows.Forms.Button
    Friend WithEvents BTCloseCamera As System.Windows.Forms.Button
    Friend WithEvents BTShutter As System.Windows.Forms.Button
    Friend WithEvents TBShutter As System.Windows.Forms.TextBox
    Friend WithEvents BTGain As System.Windows.Forms.Button
    Friend WithEvents TBGain As System.Windows.Forms.TextBox
    Friend WithEvents BTDigital As System.Windows.Forms.Button
    Friend WithEvents TBDigital As System.Windows.Forms.TextBox
    Friend WithEvents CBSoftTrigger As System.Windows.Forms.CheckBox
    Friend WithEvents BTSoftTrigger As System.Windows.Forms.Button
    Friend WithEvents BTBayer As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TBImageMin As System.Windows.Forms.TextBox
    Friend WithEvents TBImageMax As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TBStepvalue As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TBImageWidth As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TBImageHeight As System.Windows.Forms.TextBox
    Friend WithEvents TimerCam As System.Windows.Forms.Timer
    Friend WithEvents TimerRate As System.Windows.Forms.Timer
    Friend WithEvents TextRate As System.Windows.Forms.TextBox
    Friend WithEvents btnContinueSoft As System.Windows.Forms.Button
    Friend WithEvents TimerContinueSoft As System.Windows.Forms.Timer
    Friend WithEvents btnAutoBalance As System.Windows.Forms.Button

End Class
End Namespace
