using System;

namespace TalriFen
{
    partial class Form1
    {
        /// <summary>
        /// 必需的设计器变量。
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        [System.Runtime.InteropServices.DllImport("msvcrt.dll", EntryPoint = "memcpy", CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
        public static extern IntPtr MemCopy(byte[] dest, byte[] src, UIntPtr count);
        [System.Runtime.InteropServices.DllImport("DrawUtil.dll")]
        public static extern IntPtr FD_CreateDraw(IntPtr hWnd, Int32 nWidth, Int32 nHeight, Int32 nBitCnt,bool bTopToDown,bool bDwordAligned);

        [System.Runtime.InteropServices.DllImport("DrawUtil.dll")]
        public static extern void FD_ReleaseDraw(IntPtr hDraw);

        [System.Runtime.InteropServices.DllImport("DrawUtil.dll")]
        public static extern void FD_DrawImage(IntPtr hDraw, byte[] pBits, Int32 nSize, Int32 nLeft, Int32 nTop, Int32 nPlayWidth, Int32 nPlayHeight);

        [System.Runtime.InteropServices.DllImport("DrawUtil.dll")]
        public static extern void FD_DrawImageEx(IntPtr hDraw, IntPtr pBits, Int32 nSize, IntPtr rcInput, IntPtr rcOutput);

        [System.Runtime.InteropServices.DllImport("DrawUtil.dll")]
        public static extern void FD_RedrawImage(IntPtr hDraw, IntPtr rcInput, IntPtr rcOutput);

        [System.Runtime.InteropServices.DllImport("DrawUtil.dll")]
        public static extern void FD_SaveImage(IntPtr hDraw, string szSaveName, Int32 FileType);

        [System.Runtime.InteropServices.DllImport("Raw2Rgb.dll")]
        public static extern int FC_Raw2Rgb(byte[] pRgb, byte[] pRaw, int
            nWidth, int nHeight, DrawImage.FC_BAYER_PATTERN Pattern, DrawImage.BAYER_ARITHMETIC Arithmetic);
        
        /// <summary>
        /// 清理所有正在使用的资源。
        /// </summary>
        /// <param name="disposing">如果应释放托管资源，为 true；否则为 false。</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
        

        #region Windows 窗体设计器生成的代码

        /// <summary>
        /// 设计器支持所需的方法 - 不要
        /// 使用代码编辑器修改此方法的内容。
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.ImageOne = new System.Windows.Forms.Panel();
            this.ImageTwo = new System.Windows.Forms.Panel();
            this.OpenCameraOne = new System.Windows.Forms.Button();
            this.menuStrip1 = new System.Windows.Forms.MenuStrip();
            this.toolStripMenuItem1 = new System.Windows.Forms.ToolStripMenuItem();
            this.menuStartRefresh = new System.Windows.Forms.ToolStripMenuItem();
            this.menuStopRefresh = new System.Windows.Forms.ToolStripMenuItem();
            this.OpenCameraTwo = new System.Windows.Forms.Button();
            this.CloseCameraOne = new System.Windows.Forms.Button();
            this.CloseCameraTwo = new System.Windows.Forms.Button();
            this.BTStrobe = new System.Windows.Forms.Button();
            this.tBStrobeOne = new System.Windows.Forms.TextBox();
            this.button3 = new System.Windows.Forms.Button();
            this.tBShutter = new System.Windows.Forms.TextBox();
            this.button4 = new System.Windows.Forms.Button();
            this.tBGain = new System.Windows.Forms.TextBox();
            this.button5 = new System.Windows.Forms.Button();
            this.tBDigital = new System.Windows.Forms.TextBox();
            this.bSoftWare = new System.Windows.Forms.Button();
            this.BayerOne = new System.Windows.Forms.Button();
            this.BTStrobeTwo = new System.Windows.Forms.Button();
            this.bSoftWareTwo = new System.Windows.Forms.Button();
            this.bBayerTwo = new System.Windows.Forms.Button();
            this.tStrobeTwo = new System.Windows.Forms.TextBox();
            this.bShutterTwo = new System.Windows.Forms.Button();
            this.bGainTwo = new System.Windows.Forms.Button();
            this.bDigitalTwo = new System.Windows.Forms.Button();
            this.tShutterTwo = new System.Windows.Forms.TextBox();
            this.tGainTwo = new System.Windows.Forms.TextBox();
            this.tDigitalTwo = new System.Windows.Forms.TextBox();
            this.cbSoftWare = new System.Windows.Forms.CheckBox();
            this.cBHardWareOne = new System.Windows.Forms.CheckBox();
            this.cBHardWareTwo = new System.Windows.Forms.CheckBox();
            this.cbStrobeOne = new System.Windows.Forms.CheckBox();
            this.cBStrobeTwo = new System.Windows.Forms.CheckBox();
            this.cBSoftWareTwo = new System.Windows.Forms.CheckBox();
            this.timerCamOne = new System.Windows.Forms.Timer(this.components);
            this.timerCamTwo = new System.Windows.Forms.Timer(this.components);
            this.timerContinueSoft1 = new System.Windows.Forms.Timer(this.components);
            this.timerContinueSoft2 = new System.Windows.Forms.Timer(this.components);
            this.btnContinueSoft1 = new System.Windows.Forms.Button();
            this.btnContinueSoft2 = new System.Windows.Forms.Button();
            this.menuStrip1.SuspendLayout();
            this.SuspendLayout();
            // 
            // ImageOne
            // 
            this.ImageOne.Location = new System.Drawing.Point(20, 21);
            this.ImageOne.Name = "ImageOne";
            this.ImageOne.Size = new System.Drawing.Size(532, 497);
            this.ImageOne.TabIndex = 0;
            // 
            // ImageTwo
            // 
            this.ImageTwo.Location = new System.Drawing.Point(573, 21);
            this.ImageTwo.Name = "ImageTwo";
            this.ImageTwo.Size = new System.Drawing.Size(547, 496);
            this.ImageTwo.TabIndex = 1;
            // 
            // OpenCameraOne
            // 
            this.OpenCameraOne.Location = new System.Drawing.Point(20, 529);
            this.OpenCameraOne.Name = "OpenCameraOne";
            this.OpenCameraOne.Size = new System.Drawing.Size(70, 24);
            this.OpenCameraOne.TabIndex = 2;
            this.OpenCameraOne.Text = "打开相机";
            this.OpenCameraOne.UseVisualStyleBackColor = true;
            this.OpenCameraOne.Click += new System.EventHandler(this.OpenCameraOne_Click);
            // 
            // menuStrip1
            // 
            this.menuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.toolStripMenuItem1});
            this.menuStrip1.Location = new System.Drawing.Point(0, 0);
            this.menuStrip1.Name = "menuStrip1";
            this.menuStrip1.Size = new System.Drawing.Size(1136, 25);
            this.menuStrip1.TabIndex = 3;
            this.menuStrip1.Text = "menuStrip1";
            // 
            // toolStripMenuItem1
            // 
            this.toolStripMenuItem1.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.menuStartRefresh,
            this.menuStopRefresh});
            this.toolStripMenuItem1.Name = "toolStripMenuItem1";
            this.toolStripMenuItem1.Size = new System.Drawing.Size(44, 21);
            this.toolStripMenuItem1.Text = "相机";
            // 
            // menuStartRefresh
            // 
            this.menuStartRefresh.Name = "menuStartRefresh";
            this.menuStartRefresh.Size = new System.Drawing.Size(124, 22);
            this.menuStartRefresh.Text = "开始刷新";
            this.menuStartRefresh.Click += new System.EventHandler(this.menuStartRefresh_Click);
            // 
            // menuStopRefresh
            // 
            this.menuStopRefresh.Name = "menuStopRefresh";
            this.menuStopRefresh.Size = new System.Drawing.Size(124, 22);
            this.menuStopRefresh.Text = "停止刷新";
            this.menuStopRefresh.Click += new System.EventHandler(this.menuStopRefresh_Click);
            // 
            // OpenCameraTwo
            // 
            this.OpenCameraTwo.Location = new System.Drawing.Point(573, 529);
            this.OpenCameraTwo.Name = "OpenCameraTwo";
            this.OpenCameraTwo.Size = new System.Drawing.Size(63, 24);
            this.OpenCameraTwo.TabIndex = 2;
            this.OpenCameraTwo.Text = "打开相机";
            this.OpenCameraTwo.UseVisualStyleBackColor = true;
            this.OpenCameraTwo.Click += new System.EventHandler(this.OpenCameraTwo_Click);
            // 
            // CloseCameraOne
            // 
            this.CloseCameraOne.Location = new System.Drawing.Point(96, 529);
            this.CloseCameraOne.Name = "CloseCameraOne";
            this.CloseCameraOne.Size = new System.Drawing.Size(70, 24);
            this.CloseCameraOne.TabIndex = 2;
            this.CloseCameraOne.Text = "关闭相机";
            this.CloseCameraOne.UseVisualStyleBackColor = true;
            this.CloseCameraOne.Click += new System.EventHandler(this.CloseCameraOne_Click);
            // 
            // CloseCameraTwo
            // 
            this.CloseCameraTwo.Location = new System.Drawing.Point(642, 529);
            this.CloseCameraTwo.Name = "CloseCameraTwo";
            this.CloseCameraTwo.Size = new System.Drawing.Size(63, 24);
            this.CloseCameraTwo.TabIndex = 2;
            this.CloseCameraTwo.Text = "关闭相机";
            this.CloseCameraTwo.UseVisualStyleBackColor = true;
            this.CloseCameraTwo.Click += new System.EventHandler(this.CloseCameraTwo_Click);
            // 
            // BTStrobe
            // 
            this.BTStrobe.Enabled = false;
            this.BTStrobe.Location = new System.Drawing.Point(40, 560);
            this.BTStrobe.Name = "BTStrobe";
            this.BTStrobe.Size = new System.Drawing.Size(66, 23);
            this.BTStrobe.TabIndex = 5;
            this.BTStrobe.Text = "频闪灯";
            this.BTStrobe.UseVisualStyleBackColor = true;
            this.BTStrobe.Click += new System.EventHandler(this.BTStrobe_Click);
            // 
            // tBStrobeOne
            // 
            this.tBStrobeOne.Enabled = false;
            this.tBStrobeOne.Location = new System.Drawing.Point(112, 561);
            this.tBStrobeOne.Name = "tBStrobeOne";
            this.tBStrobeOne.Size = new System.Drawing.Size(77, 21);
            this.tBStrobeOne.TabIndex = 6;
            // 
            // button3
            // 
            this.button3.Location = new System.Drawing.Point(20, 589);
            this.button3.Name = "button3";
            this.button3.Size = new System.Drawing.Size(75, 23);
            this.button3.TabIndex = 7;
            this.button3.Text = "曝光时间";
            this.button3.UseVisualStyleBackColor = true;
            this.button3.Click += new System.EventHandler(this.button3_Click);
            // 
            // tBShutter
            // 
            this.tBShutter.Location = new System.Drawing.Point(101, 589);
            this.tBShutter.Name = "tBShutter";
            this.tBShutter.Size = new System.Drawing.Size(88, 21);
            this.tBShutter.TabIndex = 8;
            // 
            // button4
            // 
            this.button4.Location = new System.Drawing.Point(195, 589);
            this.button4.Name = "button4";
            this.button4.Size = new System.Drawing.Size(75, 23);
            this.button4.TabIndex = 7;
            this.button4.Text = "增益";
            this.button4.UseVisualStyleBackColor = true;
            this.button4.Click += new System.EventHandler(this.button4_Click);
            // 
            // tBGain
            // 
            this.tBGain.Location = new System.Drawing.Point(276, 589);
            this.tBGain.Name = "tBGain";
            this.tBGain.Size = new System.Drawing.Size(88, 21);
            this.tBGain.TabIndex = 8;
            // 
            // button5
            // 
            this.button5.Location = new System.Drawing.Point(370, 589);
            this.button5.Name = "button5";
            this.button5.Size = new System.Drawing.Size(75, 23);
            this.button5.TabIndex = 7;
            this.button5.Text = "数字位移";
            this.button5.UseVisualStyleBackColor = true;
            this.button5.Click += new System.EventHandler(this.button5_Click);
            // 
            // tBDigital
            // 
            this.tBDigital.Location = new System.Drawing.Point(451, 589);
            this.tBDigital.Name = "tBDigital";
            this.tBDigital.Size = new System.Drawing.Size(88, 21);
            this.tBDigital.TabIndex = 8;
            // 
            // bSoftWare
            // 
            this.bSoftWare.Enabled = false;
            this.bSoftWare.Location = new System.Drawing.Point(204, 534);
            this.bSoftWare.Name = "bSoftWare";
            this.bSoftWare.Size = new System.Drawing.Size(66, 23);
            this.bSoftWare.TabIndex = 5;
            this.bSoftWare.Text = "软件触发";
            this.bSoftWare.UseVisualStyleBackColor = true;
            this.bSoftWare.Click += new System.EventHandler(this.bSoftWare_Click);
            // 
            // BayerOne
            // 
            this.BayerOne.Location = new System.Drawing.Point(486, 534);
            this.BayerOne.Name = "BayerOne";
            this.BayerOne.Size = new System.Drawing.Size(66, 23);
            this.BayerOne.TabIndex = 5;
            this.BayerOne.Text = "Bayer";
            this.BayerOne.UseVisualStyleBackColor = true;
            this.BayerOne.Click += new System.EventHandler(this.BayerOne_Click);
            // 
            // BTStrobeTwo
            // 
            this.BTStrobeTwo.Enabled = false;
            this.BTStrobeTwo.Location = new System.Drawing.Point(587, 559);
            this.BTStrobeTwo.Name = "BTStrobeTwo";
            this.BTStrobeTwo.Size = new System.Drawing.Size(66, 23);
            this.BTStrobeTwo.TabIndex = 5;
            this.BTStrobeTwo.Text = "频闪灯";
            this.BTStrobeTwo.UseVisualStyleBackColor = true;
            this.BTStrobeTwo.Click += new System.EventHandler(this.BTStrobeTwo_Click);
            // 
            // bSoftWareTwo
            // 
            this.bSoftWareTwo.Enabled = false;
            this.bSoftWareTwo.Location = new System.Drawing.Point(751, 533);
            this.bSoftWareTwo.Name = "bSoftWareTwo";
            this.bSoftWareTwo.Size = new System.Drawing.Size(66, 23);
            this.bSoftWareTwo.TabIndex = 5;
            this.bSoftWareTwo.Text = "软件触发";
            this.bSoftWareTwo.UseVisualStyleBackColor = true;
            this.bSoftWareTwo.Click += new System.EventHandler(this.bSoftWareTwo_Click);
            // 
            // bBayerTwo
            // 
            this.bBayerTwo.Location = new System.Drawing.Point(1054, 534);
            this.bBayerTwo.Name = "bBayerTwo";
            this.bBayerTwo.Size = new System.Drawing.Size(66, 23);
            this.bBayerTwo.TabIndex = 5;
            this.bBayerTwo.Text = "Bayer";
            this.bBayerTwo.UseVisualStyleBackColor = true;
            this.bBayerTwo.Click += new System.EventHandler(this.bBayerTwo_Click);
            // 
            // tStrobeTwo
            // 
            this.tStrobeTwo.Enabled = false;
            this.tStrobeTwo.Location = new System.Drawing.Point(659, 560);
            this.tStrobeTwo.Name = "tStrobeTwo";
            this.tStrobeTwo.Size = new System.Drawing.Size(77, 21);
            this.tStrobeTwo.TabIndex = 6;
            // 
            // bShutterTwo
            // 
            this.bShutterTwo.Location = new System.Drawing.Point(567, 588);
            this.bShutterTwo.Name = "bShutterTwo";
            this.bShutterTwo.Size = new System.Drawing.Size(75, 23);
            this.bShutterTwo.TabIndex = 7;
            this.bShutterTwo.Text = "曝光时间";
            this.bShutterTwo.UseVisualStyleBackColor = true;
            this.bShutterTwo.Click += new System.EventHandler(this.bShutterTwo_Click);
            // 
            // bGainTwo
            // 
            this.bGainTwo.Location = new System.Drawing.Point(742, 588);
            this.bGainTwo.Name = "bGainTwo";
            this.bGainTwo.Size = new System.Drawing.Size(75, 23);
            this.bGainTwo.TabIndex = 7;
            this.bGainTwo.Text = "增益";
            this.bGainTwo.UseVisualStyleBackColor = true;
            this.bGainTwo.Click += new System.EventHandler(this.bGainTwo_Click);
            // 
            // bDigitalTwo
            // 
            this.bDigitalTwo.Location = new System.Drawing.Point(917, 588);
            this.bDigitalTwo.Name = "bDigitalTwo";
            this.bDigitalTwo.Size = new System.Drawing.Size(75, 23);
            this.bDigitalTwo.TabIndex = 7;
            this.bDigitalTwo.Text = "数字位移";
            this.bDigitalTwo.UseVisualStyleBackColor = true;
            this.bDigitalTwo.Click += new System.EventHandler(this.bDigitalTwo_Click);
            // 
            // tShutterTwo
            // 
            this.tShutterTwo.Location = new System.Drawing.Point(648, 588);
            this.tShutterTwo.Name = "tShutterTwo";
            this.tShutterTwo.Size = new System.Drawing.Size(88, 21);
            this.tShutterTwo.TabIndex = 8;
            // 
            // tGainTwo
            // 
            this.tGainTwo.Location = new System.Drawing.Point(823, 588);
            this.tGainTwo.Name = "tGainTwo";
            this.tGainTwo.Size = new System.Drawing.Size(88, 21);
            this.tGainTwo.TabIndex = 8;
            // 
            // tDigitalTwo
            // 
            this.tDigitalTwo.Location = new System.Drawing.Point(998, 588);
            this.tDigitalTwo.Name = "tDigitalTwo";
            this.tDigitalTwo.Size = new System.Drawing.Size(88, 21);
            this.tDigitalTwo.TabIndex = 8;
            // 
            // cbSoftWare
            // 
            this.cbSoftWare.AutoSize = true;
            this.cbSoftWare.Location = new System.Drawing.Point(183, 537);
            this.cbSoftWare.Name = "cbSoftWare";
            this.cbSoftWare.Size = new System.Drawing.Size(15, 14);
            this.cbSoftWare.TabIndex = 11;
            this.cbSoftWare.UseVisualStyleBackColor = true;
            this.cbSoftWare.CheckedChanged += new System.EventHandler(this.rdSoftWare_CheckedChanged);
            // 
            // cBHardWareOne
            // 
            this.cBHardWareOne.AutoSize = true;
            this.cBHardWareOne.Location = new System.Drawing.Point(408, 538);
            this.cBHardWareOne.Name = "cBHardWareOne";
            this.cBHardWareOne.Size = new System.Drawing.Size(72, 16);
            this.cBHardWareOne.TabIndex = 12;
            this.cBHardWareOne.Text = "硬件触发";
            this.cBHardWareOne.UseVisualStyleBackColor = true;
            this.cBHardWareOne.CheckedChanged += new System.EventHandler(this.checkBox1_CheckedChanged);
            // 
            // cBHardWareTwo
            // 
            this.cBHardWareTwo.AutoSize = true;
            this.cBHardWareTwo.Location = new System.Drawing.Point(976, 538);
            this.cBHardWareTwo.Name = "cBHardWareTwo";
            this.cBHardWareTwo.Size = new System.Drawing.Size(72, 16);
            this.cBHardWareTwo.TabIndex = 13;
            this.cBHardWareTwo.Text = "硬件触发";
            this.cBHardWareTwo.UseVisualStyleBackColor = true;
            this.cBHardWareTwo.CheckedChanged += new System.EventHandler(this.cBHardWareTwo_CheckedChanged);
            // 
            // cbStrobeOne
            // 
            this.cbStrobeOne.AutoSize = true;
            this.cbStrobeOne.Location = new System.Drawing.Point(20, 565);
            this.cbStrobeOne.Name = "cbStrobeOne";
            this.cbStrobeOne.Size = new System.Drawing.Size(15, 14);
            this.cbStrobeOne.TabIndex = 14;
            this.cbStrobeOne.UseVisualStyleBackColor = true;
            this.cbStrobeOne.CheckedChanged += new System.EventHandler(this.cbStrobeOne_CheckedChanged);
            // 
            // cBStrobeTwo
            // 
            this.cBStrobeTwo.AutoSize = true;
            this.cBStrobeTwo.Location = new System.Drawing.Point(567, 563);
            this.cBStrobeTwo.Name = "cBStrobeTwo";
            this.cBStrobeTwo.Size = new System.Drawing.Size(15, 14);
            this.cBStrobeTwo.TabIndex = 15;
            this.cBStrobeTwo.UseVisualStyleBackColor = true;
            this.cBStrobeTwo.CheckedChanged += new System.EventHandler(this.cBStrobeTwo_CheckedChanged);
            // 
            // cBSoftWareTwo
            // 
            this.cBSoftWareTwo.AutoSize = true;
            this.cBSoftWareTwo.Location = new System.Drawing.Point(726, 534);
            this.cBSoftWareTwo.Name = "cBSoftWareTwo";
            this.cBSoftWareTwo.Size = new System.Drawing.Size(15, 14);
            this.cBSoftWareTwo.TabIndex = 16;
            this.cBSoftWareTwo.UseVisualStyleBackColor = true;
            this.cBSoftWareTwo.CheckedChanged += new System.EventHandler(this.cBSoftWareTwo_CheckedChanged);
            // 
            // timerCamOne
            // 
            this.timerCamOne.Tick += new System.EventHandler(this.timerCamOne_Tick);
            // 
            // timerCamTwo
            // 
            this.timerCamTwo.Tick += new System.EventHandler(this.timerCamTwo_Tick);
            // 
            // timerContinueSoft1
            // 
            this.timerContinueSoft1.Tick += new System.EventHandler(this.timerContinueSoft1_Tick);
            // 
            // timerContinueSoft2
            // 
            this.timerContinueSoft2.Tick += new System.EventHandler(this.timerContinueSoft2_Tick);
            // 
            // btnContinueSoft1
            // 
            this.btnContinueSoft1.Enabled = false;
            this.btnContinueSoft1.Location = new System.Drawing.Point(276, 534);
            this.btnContinueSoft1.Name = "btnContinueSoft1";
            this.btnContinueSoft1.Size = new System.Drawing.Size(114, 23);
            this.btnContinueSoft1.TabIndex = 17;
            this.btnContinueSoft1.Text = "连续软件触发";
            this.btnContinueSoft1.UseVisualStyleBackColor = true;
            this.btnContinueSoft1.Click += new System.EventHandler(this.btnContinueSoft1_Click);
            // 
            // btnContinueSoft2
            // 
            this.btnContinueSoft2.Enabled = false;
            this.btnContinueSoft2.Location = new System.Drawing.Point(836, 533);
            this.btnContinueSoft2.Name = "btnContinueSoft2";
            this.btnContinueSoft2.Size = new System.Drawing.Size(94, 23);
            this.btnContinueSoft2.TabIndex = 18;
            this.btnContinueSoft2.Text = "连续软件触发";
            this.btnContinueSoft2.UseVisualStyleBackColor = true;
            this.btnContinueSoft2.Click += new System.EventHandler(this.btnContinueSoft2_Click);
            // 
            // Form1
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(1136, 641);
            this.Controls.Add(this.btnContinueSoft2);
            this.Controls.Add(this.btnContinueSoft1);
            this.Controls.Add(this.cBSoftWareTwo);
            this.Controls.Add(this.cBStrobeTwo);
            this.Controls.Add(this.cbStrobeOne);
            this.Controls.Add(this.cBHardWareTwo);
            this.Controls.Add(this.cBHardWareOne);
            this.Controls.Add(this.cbSoftWare);
            this.Controls.Add(this.tDigitalTwo);
            this.Controls.Add(this.tBDigital);
            this.Controls.Add(this.tGainTwo);
            this.Controls.Add(this.tBGain);
            this.Controls.Add(this.tShutterTwo);
            this.Controls.Add(this.tBShutter);
            this.Controls.Add(this.bDigitalTwo);
            this.Controls.Add(this.button5);
            this.Controls.Add(this.bGainTwo);
            this.Controls.Add(this.button4);
            this.Controls.Add(this.bShutterTwo);
            this.Controls.Add(this.button3);
            this.Controls.Add(this.tStrobeTwo);
            this.Controls.Add(this.tBStrobeOne);
            this.Controls.Add(this.bBayerTwo);
            this.Controls.Add(this.BayerOne);
            this.Controls.Add(this.bSoftWareTwo);
            this.Controls.Add(this.bSoftWare);
            this.Controls.Add(this.BTStrobeTwo);
            this.Controls.Add(this.BTStrobe);
            this.Controls.Add(this.CloseCameraTwo);
            this.Controls.Add(this.OpenCameraTwo);
            this.Controls.Add(this.CloseCameraOne);
            this.Controls.Add(this.OpenCameraOne);
            this.Controls.Add(this.ImageTwo);
            this.Controls.Add(this.ImageOne);
            this.Controls.Add(this.menuStrip1);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.MainMenuStrip = this.menuStrip1;
            this.Name = "Form1";
            this.Text = "DoubleCamera";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Form1_FormClosed);
            this.Load += new System.EventHandler(this.Form1_Load);
            this.menuStrip1.ResumeLayout(false);
            this.menuStrip1.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        

        #endregion

        private System.Windows.Forms.Panel ImageOne;
        private System.Windows.Forms.Panel ImageTwo;
        private System.Windows.Forms.Button OpenCameraOne;
        private System.Windows.Forms.MenuStrip menuStrip1;
        private System.Windows.Forms.ToolStripMenuItem toolStripMenuItem1;
        private System.Windows.Forms.ToolStripMenuItem menuStartRefresh;
        private System.Windows.Forms.ToolStripMenuItem menuStopRefresh;
        private System.Windows.Forms.Button OpenCameraTwo;
        private System.Windows.Forms.Button CloseCameraOne;
        private System.Windows.Forms.Button CloseCameraTwo;
        private System.Windows.Forms.Button BTStrobe;
        private System.Windows.Forms.TextBox tBStrobeOne;
        private System.Windows.Forms.Button button3;
        private System.Windows.Forms.TextBox tBShutter;
        private System.Windows.Forms.Button button4;
        private System.Windows.Forms.TextBox tBGain;
        private System.Windows.Forms.Button button5;
        private System.Windows.Forms.TextBox tBDigital;
        private System.Windows.Forms.Button bSoftWare;
        private System.Windows.Forms.Button BayerOne;
        private System.Windows.Forms.Button BTStrobeTwo;
        private System.Windows.Forms.Button bSoftWareTwo;
        private System.Windows.Forms.Button bBayerTwo;
        private System.Windows.Forms.TextBox tStrobeTwo;
        private System.Windows.Forms.Button bShutterTwo;
        private System.Windows.Forms.Button bGainTwo;
        private System.Windows.Forms.Button bDigitalTwo;
        private System.Windows.Forms.TextBox tShutterTwo;
        private System.Windows.Forms.TextBox tGainTwo;
        private System.Windows.Forms.TextBox tDigitalTwo;
        private System.Windows.Forms.CheckBox cbSoftWare;
        private System.Windows.Forms.CheckBox cBHardWareOne;
        private System.Windows.Forms.CheckBox cBHardWareTwo;
        private System.Windows.Forms.CheckBox cbStrobeOne;
        private System.Windows.Forms.CheckBox cBStrobeTwo;
        private System.Windows.Forms.CheckBox cBSoftWareTwo;
        private System.Windows.Forms.Timer timerCamOne;
        private System.Windows.Forms.Timer timerCamTwo;
        private System.Windows.Forms.Timer timerContinueSoft1;
        private System.Windows.Forms.Timer timerContinueSoft2;
        private System.Windows.Forms.Button btnContinueSoft1;
        private System.Windows.Forms.Button btnContinueSoft2;
    }
}
