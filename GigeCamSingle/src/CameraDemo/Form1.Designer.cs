using System.Threading;
namespace CameraDemo
{
   public partial class Form1
   {
      /// <summary>
      /// Required designer variable.
      /// </summary>
      private System.ComponentModel.IContainer components = null;

      /// <summary>
      /// Clean up any resources being used.
      /// </summary>
      /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
      protected override void Dispose(bool disposing)
      {
         if (disposing && (components != null))
         {
            components.Dispose();
         }
         base.Dispose(disposing);
      }

      #region Windows Form Designer generated code

      /// <summary>
      /// Required method for Designer support - do not modify
      /// the contents of this method with the code editor.
      /// </summary>
      private void InitializeComponent()
      {
         this.components = new System.ComponentModel.Container();
         this.CameraImage = new System.Windows.Forms.PictureBox();
         this.button2 = new System.Windows.Forms.Button();
         this.SetShutter = new System.Windows.Forms.Button();
         this.SetGain = new System.Windows.Forms.Button();
         this.SetDigital = new System.Windows.Forms.Button();
         this.SoftwareTrigger = new System.Windows.Forms.Button();
         this.fShutter = new System.Windows.Forms.TextBox();
         this.fGain = new System.Windows.Forms.TextBox();
         this.fDigital = new System.Windows.Forms.TextBox();
         this.MakeTrigger = new System.Windows.Forms.CheckBox();
         this.SetStrobe = new System.Windows.Forms.Button();
         this.fStrobe = new System.Windows.Forms.TextBox();
         this.MakeStrobe = new System.Windows.Forms.CheckBox();
         this.max = new System.Windows.Forms.Label();
         this.min = new System.Windows.Forms.Label();
         this.step = new System.Windows.Forms.Label();
         this.maxvalue = new System.Windows.Forms.TextBox();
         this.minvalue = new System.Windows.Forms.TextBox();
         this.stepvalue = new System.Windows.Forms.TextBox();
         this.maxweith = new System.Windows.Forms.Label();
         this.maxheight = new System.Windows.Forms.Label();
         this.lweith = new System.Windows.Forms.TextBox();
         this.lheight = new System.Windows.Forms.TextBox();
         this.getvalue = new System.Windows.Forms.Button();
         this.button1 = new System.Windows.Forms.Button();
         this.button3 = new System.Windows.Forms.Button();
         this.timerCam = new System.Windows.Forms.Timer(this.components);
         this.timerRate = new System.Windows.Forms.Timer(this.components);
         this.textRate = new System.Windows.Forms.TextBox();
         this.btnContinueSoft = new System.Windows.Forms.Button();
         this.timerContinueSoft = new System.Windows.Forms.Timer(this.components);
         ((System.ComponentModel.ISupportInitialize)(this.CameraImage)).BeginInit();
         this.SuspendLayout();
         // 
         // CameraImage
         // 
         this.CameraImage.Location = new System.Drawing.Point(37, 23);
         this.CameraImage.MaximumSize = new System.Drawing.Size(2592, 1944);
         this.CameraImage.Name = "CameraImage";
         this.CameraImage.Size = new System.Drawing.Size(752, 480);
         this.CameraImage.TabIndex = 1;
         this.CameraImage.TabStop = false;
         // 
         // button2
         // 
         this.button2.Location = new System.Drawing.Point(28, 521);
         this.button2.Name = "button2";
         this.button2.Size = new System.Drawing.Size(62, 30);
         this.button2.TabIndex = 2;
         this.button2.Text = "开始采集";
         this.button2.UseVisualStyleBackColor = true;
         this.button2.Click += new System.EventHandler(this.button1_Click);
         // 
         // SetShutter
         // 
         this.SetShutter.Location = new System.Drawing.Point(144, 521);
         this.SetShutter.Name = "SetShutter";
         this.SetShutter.Size = new System.Drawing.Size(62, 29);
         this.SetShutter.TabIndex = 3;
         this.SetShutter.Text = "曝光时间";
         this.SetShutter.UseVisualStyleBackColor = true;
         this.SetShutter.Click += new System.EventHandler(this.SetShutter_Click);
         // 
         // SetGain
         // 
         this.SetGain.Location = new System.Drawing.Point(286, 521);
         this.SetGain.Name = "SetGain";
         this.SetGain.Size = new System.Drawing.Size(62, 29);
         this.SetGain.TabIndex = 4;
         this.SetGain.Text = "增益";
         this.SetGain.UseVisualStyleBackColor = true;
         this.SetGain.Click += new System.EventHandler(this.SetGain_Click);
         // 
         // SetDigital
         // 
         this.SetDigital.Location = new System.Drawing.Point(454, 522);
         this.SetDigital.Name = "SetDigital";
         this.SetDigital.Size = new System.Drawing.Size(62, 29);
         this.SetDigital.TabIndex = 5;
         this.SetDigital.Text = "数字位移";
         this.SetDigital.UseVisualStyleBackColor = true;
         this.SetDigital.Click += new System.EventHandler(this.SetDigital_Click);
         // 
         // SoftwareTrigger
         // 
         this.SoftwareTrigger.Location = new System.Drawing.Point(385, 647);
         this.SoftwareTrigger.Name = "SoftwareTrigger";
         this.SoftwareTrigger.Size = new System.Drawing.Size(72, 29);
         this.SoftwareTrigger.TabIndex = 6;
         this.SoftwareTrigger.Text = "软件触发";
         this.SoftwareTrigger.UseVisualStyleBackColor = true;
         this.SoftwareTrigger.Click += new System.EventHandler(this.SoftwareTrigger_Click);
         // 
         // fShutter
         // 
         this.fShutter.Location = new System.Drawing.Point(212, 527);
         this.fShutter.Name = "fShutter";
         this.fShutter.Size = new System.Drawing.Size(51, 21);
         this.fShutter.TabIndex = 8;
         this.fShutter.Text = "1";
         // 
         // fGain
         // 
         this.fGain.Location = new System.Drawing.Point(377, 527);
         this.fGain.Name = "fGain";
         this.fGain.Size = new System.Drawing.Size(51, 21);
         this.fGain.TabIndex = 9;
         this.fGain.Text = "300";
         // 
         // fDigital
         // 
         this.fDigital.Location = new System.Drawing.Point(543, 530);
         this.fDigital.Name = "fDigital";
         this.fDigital.Size = new System.Drawing.Size(51, 21);
         this.fDigital.TabIndex = 10;
         this.fDigital.Text = "0";
         // 
         // MakeTrigger
         // 
         this.MakeTrigger.AutoSize = true;
         this.MakeTrigger.Location = new System.Drawing.Point(331, 653);
         this.MakeTrigger.Name = "MakeTrigger";
         this.MakeTrigger.Size = new System.Drawing.Size(48, 16);
         this.MakeTrigger.TabIndex = 7;
         this.MakeTrigger.Text = "使能";
         this.MakeTrigger.UseVisualStyleBackColor = true;
         this.MakeTrigger.CheckedChanged += new System.EventHandler(this.MakeTrigger_CheckedChanged_1);
         this.MakeTrigger.Click += new System.EventHandler(this.MakeTrigger_CheckedChanged);
         // 
         // SetStrobe
         // 
         this.SetStrobe.Location = new System.Drawing.Point(82, 646);
         this.SetStrobe.Name = "SetStrobe";
         this.SetStrobe.Size = new System.Drawing.Size(62, 30);
         this.SetStrobe.TabIndex = 11;
         this.SetStrobe.Text = "频闪灯";
         this.SetStrobe.UseVisualStyleBackColor = true;
         this.SetStrobe.Click += new System.EventHandler(this.SetStrobe_Click);
         // 
         // fStrobe
         // 
         this.fStrobe.Location = new System.Drawing.Point(150, 651);
         this.fStrobe.Name = "fStrobe";
         this.fStrobe.Size = new System.Drawing.Size(101, 21);
         this.fStrobe.TabIndex = 12;
         this.fStrobe.Text = "10";
         // 
         // MakeStrobe
         // 
         this.MakeStrobe.AutoSize = true;
         this.MakeStrobe.Location = new System.Drawing.Point(28, 653);
         this.MakeStrobe.Name = "MakeStrobe";
         this.MakeStrobe.Size = new System.Drawing.Size(48, 16);
         this.MakeStrobe.TabIndex = 13;
         this.MakeStrobe.Text = "使能";
         this.MakeStrobe.UseVisualStyleBackColor = true;
         this.MakeStrobe.CheckedChanged += new System.EventHandler(this.MakeStrobe_CheckedChanged);
         // 
         // max
         // 
         this.max.AutoSize = true;
         this.max.Location = new System.Drawing.Point(142, 589);
         this.max.Name = "max";
         this.max.Size = new System.Drawing.Size(41, 12);
         this.max.TabIndex = 14;
         this.max.Text = "最大值";
         // 
         // min
         // 
         this.min.AutoSize = true;
         this.min.Location = new System.Drawing.Point(142, 620);
         this.min.Name = "min";
         this.min.Size = new System.Drawing.Size(41, 12);
         this.min.TabIndex = 15;
         this.min.Text = "最小值";
         // 
         // step
         // 
         this.step.AutoSize = true;
         this.step.Location = new System.Drawing.Point(284, 620);
         this.step.Name = "step";
         this.step.Size = new System.Drawing.Size(41, 12);
         this.step.TabIndex = 16;
         this.step.Text = "单位值";
         // 
         // maxvalue
         // 
         this.maxvalue.Location = new System.Drawing.Point(201, 580);
         this.maxvalue.Name = "maxvalue";
         this.maxvalue.Size = new System.Drawing.Size(62, 21);
         this.maxvalue.TabIndex = 17;
         // 
         // minvalue
         // 
         this.minvalue.Location = new System.Drawing.Point(201, 611);
         this.minvalue.Name = "minvalue";
         this.minvalue.Size = new System.Drawing.Size(62, 21);
         this.minvalue.TabIndex = 18;
         // 
         // stepvalue
         // 
         this.stepvalue.Location = new System.Drawing.Point(344, 611);
         this.stepvalue.Name = "stepvalue";
         this.stepvalue.Size = new System.Drawing.Size(62, 21);
         this.stepvalue.TabIndex = 19;
         // 
         // maxweith
         // 
         this.maxweith.AutoSize = true;
         this.maxweith.Location = new System.Drawing.Point(452, 589);
         this.maxweith.Name = "maxweith";
         this.maxweith.Size = new System.Drawing.Size(29, 12);
         this.maxweith.TabIndex = 20;
         this.maxweith.Text = "宽度";
         // 
         // maxheight
         // 
         this.maxheight.AutoSize = true;
         this.maxheight.Location = new System.Drawing.Point(452, 620);
         this.maxheight.Name = "maxheight";
         this.maxheight.Size = new System.Drawing.Size(29, 12);
         this.maxheight.TabIndex = 21;
         this.maxheight.Text = "高度";
         // 
         // lweith
         // 
         this.lweith.Location = new System.Drawing.Point(508, 580);
         this.lweith.Name = "lweith";
         this.lweith.Size = new System.Drawing.Size(53, 21);
         this.lweith.TabIndex = 22;
         // 
         // lheight
         // 
         this.lheight.Location = new System.Drawing.Point(508, 611);
         this.lheight.Name = "lheight";
         this.lheight.Size = new System.Drawing.Size(53, 21);
         this.lheight.TabIndex = 23;
         // 
         // getvalue
         // 
         this.getvalue.Location = new System.Drawing.Point(28, 605);
         this.getvalue.Name = "getvalue";
         this.getvalue.Size = new System.Drawing.Size(61, 31);
         this.getvalue.TabIndex = 24;
         this.getvalue.Text = "获取参数";
         this.getvalue.UseVisualStyleBackColor = true;
         this.getvalue.Click += new System.EventHandler(this.getvalue_Click);
         // 
         // button1
         // 
         this.button1.Location = new System.Drawing.Point(720, 640);
         this.button1.Name = "button1";
         this.button1.Size = new System.Drawing.Size(72, 29);
         this.button1.TabIndex = 25;
         this.button1.Text = "Bayer插值";
         this.button1.UseVisualStyleBackColor = true;
         this.button1.Click += new System.EventHandler(this.button1_Click_1);
         // 
         // button3
         // 
         this.button3.Location = new System.Drawing.Point(28, 557);
         this.button3.Name = "button3";
         this.button3.Size = new System.Drawing.Size(61, 33);
         this.button3.TabIndex = 28;
         this.button3.Text = "停止采集";
         this.button3.UseVisualStyleBackColor = true;
         this.button3.Click += new System.EventHandler(this.button3_Click);
         // 
         // timerCam
         // 
         this.timerCam.Tick += new System.EventHandler(this.timerCam_Tick);
         // 
         // timerRate
         // 
         this.timerRate.Tick += new System.EventHandler(this.timerRate_Tick);
         // 
         // textRate
         // 
         this.textRate.Location = new System.Drawing.Point(732, 509);
         this.textRate.Name = "textRate";
         this.textRate.ReadOnly = true;
         this.textRate.Size = new System.Drawing.Size(60, 21);
         this.textRate.TabIndex = 29;
         // 
         // btnContinueSoft
         // 
         this.btnContinueSoft.Location = new System.Drawing.Point(486, 649);
         this.btnContinueSoft.Name = "btnContinueSoft";
         this.btnContinueSoft.Size = new System.Drawing.Size(95, 23);
         this.btnContinueSoft.TabIndex = 30;
         this.btnContinueSoft.Text = "连续软件触发";
         this.btnContinueSoft.UseVisualStyleBackColor = true;
         this.btnContinueSoft.Click += new System.EventHandler(this.btnContinueSoft_Click);
         // 
         // timerContinueSoft
         // 
         this.timerContinueSoft.Tick += new System.EventHandler(this.timerContinueSoft_Tick);
         // 
         // Form1
         // 
         this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
         this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
         this.ClientSize = new System.Drawing.Size(804, 678);
         this.Controls.Add(this.btnContinueSoft);
         this.Controls.Add(this.textRate);
         this.Controls.Add(this.button3);
         this.Controls.Add(this.button1);
         this.Controls.Add(this.getvalue);
         this.Controls.Add(this.lheight);
         this.Controls.Add(this.lweith);
         this.Controls.Add(this.maxheight);
         this.Controls.Add(this.maxweith);
         this.Controls.Add(this.stepvalue);
         this.Controls.Add(this.minvalue);
         this.Controls.Add(this.maxvalue);
         this.Controls.Add(this.step);
         this.Controls.Add(this.min);
         this.Controls.Add(this.max);
         this.Controls.Add(this.MakeStrobe);
         this.Controls.Add(this.fStrobe);
         this.Controls.Add(this.SetStrobe);
         this.Controls.Add(this.fDigital);
         this.Controls.Add(this.fGain);
         this.Controls.Add(this.fShutter);
         this.Controls.Add(this.MakeTrigger);
         this.Controls.Add(this.SoftwareTrigger);
         this.Controls.Add(this.SetDigital);
         this.Controls.Add(this.SetGain);
         this.Controls.Add(this.SetShutter);
         this.Controls.Add(this.button2);
         this.Controls.Add(this.CameraImage);
         this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
         this.Name = "Form1";
         this.Text = "测试调用";
         this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.FormClosedEventHandler);
         this.Load += new System.EventHandler(this.Form1_Load);
         ((System.ComponentModel.ISupportInitialize)(this.CameraImage)).EndInit();
         this.ResumeLayout(false);
         this.PerformLayout();

      }

      #endregion
      System.Windows.Forms.PictureBox CameraImage;    //定义图像显示控件
      private System.Windows.Forms.Button button2;
      private System.Windows.Forms.Button SetShutter;
      private System.Windows.Forms.Button SetGain;
      private System.Windows.Forms.Button SetDigital;
      private System.Windows.Forms.Button SoftwareTrigger;
      private System.Windows.Forms.TextBox fShutter;
      private System.Windows.Forms.TextBox fGain;
      private System.Windows.Forms.TextBox fDigital;
      private System.Windows.Forms.CheckBox MakeTrigger;
      private System.Windows.Forms.Button SetStrobe;
      private System.Windows.Forms.TextBox fStrobe;
      private System.Windows.Forms.CheckBox MakeStrobe;
      private System.Windows.Forms.Label max;
      private System.Windows.Forms.Label min;
      private System.Windows.Forms.Label step;
      private System.Windows.Forms.TextBox maxvalue;
      private System.Windows.Forms.TextBox minvalue;
      private System.Windows.Forms.TextBox stepvalue;
      private System.Windows.Forms.Label maxweith;
      private System.Windows.Forms.Label maxheight;
      private System.Windows.Forms.TextBox lweith;
      private System.Windows.Forms.TextBox lheight;
      private System.Windows.Forms.Button getvalue;
      private System.Windows.Forms.Button button1;
      private System.Windows.Forms.Button button3;
      private System.Windows.Forms.Timer timerCam;
      private System.Windows.Forms.Timer timerRate;
        private System.Windows.Forms.TextBox textRate;
        private System.Windows.Forms.Button btnContinueSoft;
        private System.Windows.Forms.Timer timerContinueSoft;
   }
}
