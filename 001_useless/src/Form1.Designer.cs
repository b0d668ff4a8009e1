using Microsoft.VisualBasic.CompilerServices;

namespace useless
{
    [DesignerGenerated()]
    public partial class Form1 : System.Windows.Forms.Form
    {

        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            try
            {
                if (disposing && components != null)
                {
                    components.Dispose();
                }
            }
            finally
            {
                base.Dispose(disposing);
            }
        }

        private System.ComponentModel.IContainer components;

        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            this.MenuStrip1 = new System.Windows.Forms.MenuStrip();
            this.LoadBitmapToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.ExportobjToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.BmpBox = new System.Windows.Forms.PictureBox();
            this.OpenBmpDlg = new System.Windows.Forms.OpenFileDialog();
            this.SaveObjDlg = new System.Windows.Forms.SaveFileDialog();
            this.GroupBox1 = new System.Windows.Forms.GroupBox();
            this.rbCol_Avg = new System.Windows.Forms.RadioButton();
            this.rbCol_B = new System.Windows.Forms.RadioButton();
            this.rbCol_G = new System.Windows.Forms.RadioButton();
            this.rbCol_R = new System.Windows.Forms.RadioButton();
            this.GroupBox2 = new System.Windows.Forms.GroupBox();
            this.nuTex_V = new System.Windows.Forms.NumericUpDown();
            this.nuTex_U = new System.Windows.Forms.NumericUpDown();
            this.Label4 = new System.Windows.Forms.Label();
            this.nuScale_Y = new System.Windows.Forms.NumericUpDown();
            this.Label3 = new System.Windows.Forms.Label();
            this.nuScale_Z = new System.Windows.Forms.NumericUpDown();
            this.nuScale_X = new System.Windows.Forms.NumericUpDown();
            this.Label1 = new System.Windows.Forms.Label();
            this.cbHoles = new System.Windows.Forms.CheckBox();
            this.MenuStrip1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)this.BmpBox).BeginInit();
            this.GroupBox1.SuspendLayout();
            this.GroupBox2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)this.nuTex_V).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.nuTex_U).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.nuScale_Y).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.nuScale_Z).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.nuScale_X).BeginInit();
            this.SuspendLayout();
            // 
            // MenuStrip1
            // 
            this.MenuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.LoadBitmapToolStripMenuItem,
            this.ExportobjToolStripMenuItem});
            this.MenuStrip1.Location = new System.Drawing.Point(0, 0);
            this.MenuStrip1.Name = "MenuStrip1";
            this.MenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System;
            this.MenuStrip1.Size = new System.Drawing.Size(565, 24);
            this.MenuStrip1.TabIndex = 3;
            this.MenuStrip1.Text = "MenuStrip1";
            // 
            // LoadBitmapToolStripMenuItem
            // 
            this.LoadBitmapToolStripMenuItem.Name = "LoadBitmapToolStripMenuItem";
            this.LoadBitmapToolStripMenuItem.Size = new System.Drawing.Size(77, 20);
            this.LoadBitmapToolStripMenuItem.Text = "Load bitmap";
            // 
            // ExportobjToolStripMenuItem
            // 
            this.ExportobjToolStripMenuItem.Name = "ExportobjToolStripMenuItem";
            this.ExportobjToolStripMenuItem.Size = new System.Drawing.Size(73, 20);
            this.ExportobjToolStripMenuItem.Text = "Export .obj";
            // 
            // BmpBox
            // 
            this.BmpBox.Anchor = (System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right));
            this.BmpBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.BmpBox.Location = new System.Drawing.Point(12, 99);
            this.BmpBox.Name = "BmpBox";
            this.BmpBox.Size = new System.Drawing.Size(541, 270);
            this.BmpBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage;
            this.BmpBox.TabIndex = 4;
            this.BmpBox.TabStop = false;
            // 
            // OpenBmpDlg
            // 
            this.OpenBmpDlg.Filter = "Image files|*.bmp;*.png;*.jpg;*.jpeg;*.gif;*.wmf|All files|*.*";
            // 
            // SaveObjDlg
            // 
            this.SaveObjDlg.Filter = "Wavefront OBJ files|*.obj|All files|*.*";
            // 
            // GroupBox1
            // 
            this.GroupBox1.Controls.Add(this.rbCol_Avg);
            this.GroupBox1.Controls.Add(this.rbCol_B);
            this.GroupBox1.Controls.Add(this.rbCol_G);
            this.GroupBox1.Controls.Add(this.rbCol_R);
            this.GroupBox1.Location = new System.Drawing.Point(12, 27);
            this.GroupBox1.Name = "GroupBox1";
            this.GroupBox1.Size = new System.Drawing.Size(96, 66);
            this.GroupBox1.TabIndex = 5;
            this.GroupBox1.TabStop = false;
            this.GroupBox1.Text = "Used color";
            // 
            // rbCol_Avg
            // 
            this.rbCol_Avg.AutoSize = true;
            this.rbCol_Avg.Location = new System.Drawing.Point(6, 19);
            this.rbCol_Avg.Name = "rbCol_Avg";
            this.rbCol_Avg.Size = new System.Drawing.Size(44, 17);
            this.rbCol_Avg.TabIndex = 3;
            this.rbCol_Avg.Text = "Avg";
            this.rbCol_Avg.UseVisualStyleBackColor = true;
            // 
            // rbCol_B
            // 
            this.rbCol_B.AutoSize = true;
            this.rbCol_B.Location = new System.Drawing.Point(56, 42);
            this.rbCol_B.Name = "rbCol_B";
            this.rbCol_B.Size = new System.Drawing.Size(32, 17);
            this.rbCol_B.TabIndex = 2;
            this.rbCol_B.Text = "B";
            this.rbCol_B.UseVisualStyleBackColor = true;
            // 
            // rbCol_G
            // 
            this.rbCol_G.AutoSize = true;
            this.rbCol_G.Checked = true;
            this.rbCol_G.Location = new System.Drawing.Point(56, 19);
            this.rbCol_G.Name = "rbCol_G";
            this.rbCol_G.Size = new System.Drawing.Size(33, 17);
            this.rbCol_G.TabIndex = 1;
            this.rbCol_G.TabStop = true;
            this.rbCol_G.Text = "G";
            this.rbCol_G.UseVisualStyleBackColor = true;
            // 
            // rbCol_R
            // 
            this.rbCol_R.AutoSize = true;
            this.rbCol_R.Location = new System.Drawing.Point(6, 42);
            this.rbCol_R.Name = "rbCol_R";
            this.rbCol_R.Size = new System.Drawing.Size(33, 17);
            this.rbCol_R.TabIndex = 0;
            this.rbCol_R.Text = "R";
            this.rbCol_R.UseVisualStyleBackColor = true;
            // 
            // GroupBox2
            // 
            this.GroupBox2.Controls.Add(this.nuTex_V);
            this.GroupBox2.Controls.Add(this.nuTex_U);
            this.GroupBox2.Controls.Add(this.Label4);
            this.GroupBox2.Controls.Add(this.nuScale_Y);
            this.GroupBox2.Controls.Add(this.Label3);
            this.GroupBox2.Controls.Add(this.nuScale_Z);
            this.GroupBox2.Controls.Add(this.nuScale_X);
            this.GroupBox2.Controls.Add(this.Label1);
            this.GroupBox2.Location = new System.Drawing.Point(114, 27);
            this.GroupBox2.Name = "GroupBox2";
            this.GroupBox2.Size = new System.Drawing.Size(323, 66);
            this.GroupBox2.TabIndex = 6;
            this.GroupBox2.TabStop = false;
            this.GroupBox2.Text = "Scale";
            // 
            // nuTex_V
            // 
            this.nuTex_V.DecimalPlaces = 4;
            this.nuTex_V.Location = new System.Drawing.Point(162, 38);
            this.nuTex_V.Maximum = new decimal(new int[] {
            99999999,
            0,
            0,
            0});
            this.nuTex_V.Name = "nuTex_V";
            this.nuTex_V.Size = new System.Drawing.Size(66, 20);
            this.nuTex_V.TabIndex = 9;
            this.nuTex_V.Value = new decimal(new int[] {
            4,
            0,
            0,
            0});
            // 
            // nuTex_U
            // 
            this.nuTex_U.DecimalPlaces = 4;
            this.nuTex_U.Location = new System.Drawing.Point(96, 38);
            this.nuTex_U.Maximum = new decimal(new int[] {
            99999999,
            0,
            0,
            0});
            this.nuTex_U.Name = "nuTex_U";
            this.nuTex_U.Size = new System.Drawing.Size(66, 20);
            this.nuTex_U.TabIndex = 7;
            this.nuTex_U.Value = new decimal(new int[] {
            4,
            0,
            0,
            0});
            // 
            // Label4
            // 
            this.Label4.AutoSize = true;
            this.Label4.Location = new System.Drawing.Point(6, 42);
            this.Label4.Name = "Label4";
            this.Label4.Size = new System.Drawing.Size(84, 13);
            this.Label4.TabIndex = 6;
            this.Label4.Text = "Texture repeats:";
            // 
            // nuScale_Y
            // 
            this.nuScale_Y.DecimalPlaces = 6;
            this.nuScale_Y.Location = new System.Drawing.Point(243, 16);
            this.nuScale_Y.Maximum = new decimal(new int[] {
            999999,
            0,
            0,
            0});
            this.nuScale_Y.Name = "nuScale_Y";
            this.nuScale_Y.Size = new System.Drawing.Size(71, 20);
            this.nuScale_Y.TabIndex = 5;
            this.nuScale_Y.Value = new decimal(new int[] {
            15,
            0,
            0,
            65536});
            // 
            // Label3
            // 
            this.Label3.AutoSize = true;
            this.Label3.Location = new System.Drawing.Point(196, 18);
            this.Label3.Name = "Label3";
            this.Label3.Size = new System.Drawing.Size(41, 13);
            this.Label3.TabIndex = 4;
            this.Label3.Text = "Height:";
            // 
            // nuScale_Z
            // 
            this.nuScale_Z.DecimalPlaces = 4;
            this.nuScale_Z.Location = new System.Drawing.Point(124, 16);
            this.nuScale_Z.Maximum = new decimal(new int[] {
            99999999,
            0,
            0,
            0});
            this.nuScale_Z.Name = "nuScale_Z";
            this.nuScale_Z.Size = new System.Drawing.Size(66, 20);
            this.nuScale_Z.TabIndex = 3;
            this.nuScale_Z.Value = new decimal(new int[] {
            32,
            0,
            0,
            0});
            // 
            // nuScale_X
            // 
            this.nuScale_X.DecimalPlaces = 4;
            this.nuScale_X.Location = new System.Drawing.Point(58, 16);
            this.nuScale_X.Maximum = new decimal(new int[] {
            99999999,
            0,
            0,
            0});
            this.nuScale_X.Name = "nuScale_X";
            this.nuScale_X.Size = new System.Drawing.Size(66, 20);
            this.nuScale_X.TabIndex = 1;
            this.nuScale_X.Value = new decimal(new int[] {
            32,
            0,
            0,
            0});
            // 
            // Label1
            // 
            this.Label1.AutoSize = true;
            this.Label1.Location = new System.Drawing.Point(6, 21);
            this.Label1.Name = "Label1";
            this.Label1.Size = new System.Drawing.Size(48, 13);
            this.Label1.TabIndex = 0;
            this.Label1.Text = "Cell size:";
            // 
            // cbHoles
            // 
            this.cbHoles.AutoSize = true;
            this.cbHoles.Checked = true;
            this.cbHoles.CheckState = System.Windows.Forms.CheckState.Checked;
            this.cbHoles.Location = new System.Drawing.Point(443, 27);
            this.cbHoles.Name = "cbHoles";
            this.cbHoles.Size = new System.Drawing.Size(122, 17);
            this.cbHoles.TabIndex = 7;
            this.cbHoles.Text = "Holes in black pixels";
            this.cbHoles.UseVisualStyleBackColor = true;
            // 
            // Form1
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(565, 381);
            this.Controls.Add(this.cbHoles);
            this.Controls.Add(this.GroupBox2);
            this.Controls.Add(this.GroupBox1);
            this.Controls.Add(this.BmpBox);
            this.Controls.Add(this.MenuStrip1);
            this.MainMenuStrip = this.MenuStrip1;
            this.Name = "Form1";
            this.Text = "Heightmap to OBJ model";
            this.MenuStrip1.ResumeLayout(false);
            this.MenuStrip1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)this.BmpBox).EndInit();
            this.GroupBox1.ResumeLayout(false);
            this.GroupBox1.PerformLayout();
            this.GroupBox2.ResumeLayout(false);
            this.GroupBox2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)this.nuTex_V).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.nuTex_U).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.nuScale_Y).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.nuScale_Z).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.nuScale_X).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        internal virtual System.Windows.Forms.MenuStrip MenuStrip1 { get; set; }

        internal virtual System.Windows.Forms.ToolStripMenuItem LoadBitmapToolStripMenuItem
        {
            get
            {
                return _LoadBitmapToolStripMenuItem;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                System.EventHandler EventHandler = LoadBitmapToolStripMenuItem_Click;
                if (_LoadBitmapToolStripMenuItem != null)
                {
                    _LoadBitmapToolStripMenuItem.Click -= EventHandler;
                }

                _LoadBitmapToolStripMenuItem = value;
                if (_LoadBitmapToolStripMenuItem != null)
                {
                    _LoadBitmapToolStripMenuItem.Click += EventHandler;
                }
            }
        }

        private System.Windows.Forms.ToolStripMenuItem _LoadBitmapToolStripMenuItem;
        internal virtual System.Windows.Forms.PictureBox BmpBox { get; set; }
        internal virtual System.Windows.Forms.OpenFileDialog OpenBmpDlg { get; set; }

        internal virtual System.Windows.Forms.ToolStripMenuItem ExportobjToolStripMenuItem
        {
            get
            {
                return _ExportobjToolStripMenuItem;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                System.EventHandler EventHandler = ExportobjToolStripMenuItem_Click;
                if (_ExportobjToolStripMenuItem != null)
                {
                    _ExportobjToolStripMenuItem.Click -= EventHandler;
                }

                _ExportobjToolStripMenuItem = value;
                if (_ExportobjToolStripMenuItem != null)
                {
                    _ExportobjToolStripMenuItem.Click += EventHandler;
                }
            }
        }

        private System.Windows.Forms.ToolStripMenuItem _ExportobjToolStripMenuItem;
        internal virtual System.Windows.Forms.SaveFileDialog SaveObjDlg { get; set; }
        internal virtual System.Windows.Forms.GroupBox GroupBox1 { get; set; }
        internal virtual System.Windows.Forms.RadioButton rbCol_Avg { get; set; }
        internal virtual System.Windows.Forms.RadioButton rbCol_B { get; set; }
        internal virtual System.Windows.Forms.RadioButton rbCol_G { get; set; }
        internal virtual System.Windows.Forms.RadioButton rbCol_R { get; set; }
        internal virtual System.Windows.Forms.GroupBox GroupBox2 { get; set; }
        internal virtual System.Windows.Forms.NumericUpDown nuScale_Y { get; set; }
        internal virtual System.Windows.Forms.Label Label3 { get; set; }
        internal virtual System.Windows.Forms.NumericUpDown nuScale_Z { get; set; }
        internal virtual System.Windows.Forms.NumericUpDown nuScale_X { get; set; }
        internal virtual System.Windows.Forms.Label Label1 { get; set; }
        internal virtual System.Windows.Forms.NumericUpDown nuTex_V { get; set; }
        internal virtual System.Windows.Forms.NumericUpDown nuTex_U { get; set; }
        internal virtual System.Windows.Forms.Label Label4 { get; set; }
        internal virtual System.Windows.Forms.CheckBox cbHoles { get; set; }
    }
}
