using System;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

namespace ProLoad
{
    using global::Microsoft.VisualBasic.CompilerServices;

    public partial class subform2 : Form
    {
        private System.ComponentModel.IContainer components;

        // Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
        [DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            try
            {
                if (disposing && components is not null)
                {
                    components.Dispose();
                }
            }

            finally
            {
                base.Dispose(disposing);
            }
        }


        // Für den Windows Form-Designer ist die folgende Prozedur erforderlich.
        // Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
        // Das Bearbeiten mit dem Code-Editor ist nicht möglich.
        [DebuggerStepThrough()]
        private void InitializeComponent()
        {
            this.components = new global::System.ComponentModel.Container();
            this.Panel1 = new global::System.Windows.Forms.Panel();
            this.Button2 = new global::System.Windows.Forms.Button();
            this.Panel2 = new global::System.Windows.Forms.Panel();
            this.Labelversion = new global::System.Windows.Forms.Label();
            this.Button3 = new global::System.Windows.Forms.Button();
            this.Button6 = new global::System.Windows.Forms.Button();
            this.Button1 = new global::System.Windows.Forms.Button();
            this.PictureBox1 = new global::System.Windows.Forms.PictureBox();
            this.Label2 = new global::System.Windows.Forms.Label();
            this.Button5 = new global::System.Windows.Forms.Button();
            this.Label1 = new global::System.Windows.Forms.Label();
            this.Timer1 = new global::System.Windows.Forms.Timer(this.components);
            this.Panel1.SuspendLayout();
            this.Panel2.SuspendLayout();
            ((global::System.ComponentModel.ISupportInitialize)this.PictureBox1).BeginInit();
            this.SuspendLayout();
            // 
            // Panel1
            // 
            this.Panel1.Controls.Add(this.Button2);
            this.Panel1.Controls.Add(this.Panel2);
            this.Panel1.Controls.Add(this.Label2);
            this.Panel1.Controls.Add(this.Button5);
            this.Panel1.Controls.Add(this.Label1);
            this.Panel1.Location = new global::System.Drawing.Point(0, 0);
            this.Panel1.Margin = new global::System.Windows.Forms.Padding(2);
            this.Panel1.Name = "Panel1";
            this.Panel1.Size = new global::System.Drawing.Size(477, 252);
            this.Panel1.TabIndex = 0;
            // 
            // Button2
            // 
            this.Button2.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
            this.Button2.BackColor = global::System.Drawing.Color.Transparent;
            this.Button2.BackgroundImageLayout = global::System.Windows.Forms.ImageLayout.Zoom;
            this.Button2.FlatAppearance.BorderSize = 0;
            this.Button2.FlatAppearance.MouseDownBackColor = global::System.Drawing.Color.FromArgb(0, 64, 64);
            this.Button2.FlatAppearance.MouseOverBackColor = global::System.Drawing.Color.Teal;
            this.Button2.FlatStyle = global::System.Windows.Forms.FlatStyle.Flat;
            this.Button2.Font = new global::System.Drawing.Font("Arial", 12.0f, global::System.Drawing.FontStyle.Regular, global::System.Drawing.GraphicsUnit.Point, (byte)0);
            this.Button2.ForeColor = global::System.Drawing.SystemColors.ControlLight;
            this.Button2.Image = global::ProLoad.My.Resources.Resources.icons8_Todo_List_30px;
            this.Button2.ImageAlign = global::System.Drawing.ContentAlignment.MiddleLeft;
            this.Button2.Location = new global::System.Drawing.Point(0, 199);
            this.Button2.Margin = new global::System.Windows.Forms.Padding(2);
            this.Button2.Name = "Button2";
            this.Button2.RightToLeft = global::System.Windows.Forms.RightToLeft.No;
            this.Button2.Size = new global::System.Drawing.Size(477, 47);
            this.Button2.TabIndex = 15;
            this.Button2.Text = "Open Folder";
            this.Button2.UseVisualStyleBackColor = false;
            // 
            // Panel2
            // 
            this.Panel2.BackColor = global::System.Drawing.Color.FromArgb(65, 70, 153);
            this.Panel2.Controls.Add(this.Labelversion);
            this.Panel2.Controls.Add(this.Button3);
            this.Panel2.Controls.Add(this.Button6);
            this.Panel2.Controls.Add(this.Button1);
            this.Panel2.Controls.Add(this.PictureBox1);
            this.Panel2.Dock = global::System.Windows.Forms.DockStyle.Top;
            this.Panel2.ForeColor = global::System.Drawing.Color.FromArgb(224, 224, 224);
            this.Panel2.Location = new global::System.Drawing.Point(0, 0);
            this.Panel2.Margin = new global::System.Windows.Forms.Padding(2);
            this.Panel2.Name = "Panel2";
            this.Panel2.Size = new global::System.Drawing.Size(477, 33);
            this.Panel2.TabIndex = 14;
            // 
            // Labelversion
            // 
            this.Labelversion.Anchor = global::System.Windows.Forms.AnchorStyles.Right;
            this.Labelversion.AutoSize = true;
            this.Labelversion.Font = new global::System.Drawing.Font("Microsoft Sans Serif", 12.0f);
            this.Labelversion.ForeColor = global::System.Drawing.SystemColors.ControlLight;
            this.Labelversion.Location = new global::System.Drawing.Point(-84, 0);
            this.Labelversion.Margin = new global::System.Windows.Forms.Padding(2, 0, 2, 0);
            this.Labelversion.Name = "Labelversion";
            this.Labelversion.Size = new global::System.Drawing.Size(31, 20);
            this.Labelversion.TabIndex = 9;
            this.Labelversion.Text = "1.0";
            // 
            // Button3
            // 
            this.Button3.BackColor = global::System.Drawing.Color.Transparent;
            this.Button3.BackgroundImage = global::ProLoad.My.Resources.Resources.icons8_Delete_96px;
            this.Button3.BackgroundImageLayout = global::System.Windows.Forms.ImageLayout.Zoom;
            this.Button3.FlatAppearance.BorderSize = 0;
            this.Button3.FlatAppearance.MouseDownBackColor = global::System.Drawing.Color.Transparent;
            this.Button3.FlatAppearance.MouseOverBackColor = global::System.Drawing.Color.Transparent;
            this.Button3.FlatStyle = global::System.Windows.Forms.FlatStyle.Flat;
            this.Button3.Font = new global::System.Drawing.Font("Arial", 12.0f);
            this.Button3.ForeColor = global::System.Drawing.SystemColors.ControlLight;
            this.Button3.Location = new global::System.Drawing.Point(446, 4);
            this.Button3.Margin = new global::System.Windows.Forms.Padding(2);
            this.Button3.Name = "Button3";
            this.Button3.Size = new global::System.Drawing.Size(29, 26);
            this.Button3.TabIndex = 13;
            this.Button3.UseVisualStyleBackColor = false;
            // 
            // Button6
            // 
            this.Button6.BackColor = global::System.Drawing.Color.Transparent;
            this.Button6.BackgroundImageLayout = global::System.Windows.Forms.ImageLayout.Zoom;
            this.Button6.FlatAppearance.BorderSize = 0;
            this.Button6.FlatAppearance.MouseDownBackColor = global::System.Drawing.Color.RoyalBlue;
            this.Button6.FlatAppearance.MouseOverBackColor = global::System.Drawing.Color.CornflowerBlue;
            this.Button6.FlatStyle = global::System.Windows.Forms.FlatStyle.Flat;
            this.Button6.Font = new global::System.Drawing.Font("Arial", 12.0f);
            this.Button6.ForeColor = global::System.Drawing.SystemColors.ControlLight;
            this.Button6.Image = global::ProLoad.My.Resources.Resources.icons8_Update_30px;
            this.Button6.ImageAlign = global::System.Drawing.ContentAlignment.MiddleLeft;
            this.Button6.Location = new global::System.Drawing.Point(479, 0);
            this.Button6.Margin = new global::System.Windows.Forms.Padding(2);
            this.Button6.Name = "Button6";
            this.Button6.RightToLeft = global::System.Windows.Forms.RightToLeft.No;
            this.Button6.Size = new global::System.Drawing.Size(155, 33);
            this.Button6.TabIndex = 11;
            this.Button6.Text = "Update";
            this.Button6.UseVisualStyleBackColor = false;
            // 
            // Button1
            // 
            this.Button1.BackColor = global::System.Drawing.Color.Transparent;
            this.Button1.BackgroundImage = global::ProLoad.My.Resources.Resources.icons8_Delete_96px;
            this.Button1.BackgroundImageLayout = global::System.Windows.Forms.ImageLayout.Zoom;
            this.Button1.FlatAppearance.BorderSize = 0;
            this.Button1.FlatAppearance.MouseDownBackColor = global::System.Drawing.Color.Transparent;
            this.Button1.FlatAppearance.MouseOverBackColor = global::System.Drawing.Color.Transparent;
            this.Button1.FlatStyle = global::System.Windows.Forms.FlatStyle.Flat;
            this.Button1.Font = new global::System.Drawing.Font("Arial", 12.0f);
            this.Button1.ForeColor = global::System.Drawing.SystemColors.ControlLight;
            this.Button1.Location = new global::System.Drawing.Point(648, 4);
            this.Button1.Margin = new global::System.Windows.Forms.Padding(2);
            this.Button1.Name = "Button1";
            this.Button1.Size = new global::System.Drawing.Size(29, 26);
            this.Button1.TabIndex = 9;
            this.Button1.UseVisualStyleBackColor = false;
            // 
            // PictureBox1
            // 
            this.PictureBox1.Image = global::ProLoad.My.Resources.Resources.fytagb;
            this.PictureBox1.Location = new global::System.Drawing.Point(-2, -2);
            this.PictureBox1.Margin = new global::System.Windows.Forms.Padding(2);
            this.PictureBox1.Name = "PictureBox1";
            this.PictureBox1.Size = new global::System.Drawing.Size(116, 31);
            this.PictureBox1.SizeMode = global::System.Windows.Forms.PictureBoxSizeMode.Zoom;
            this.PictureBox1.TabIndex = 9;
            this.PictureBox1.TabStop = false;
            // 
            // Label2
            // 
            this.Label2.AutoSize = true;
            this.Label2.Font = new global::System.Drawing.Font("Microsoft Sans Serif", 12.0f, global::System.Drawing.FontStyle.Regular, global::System.Drawing.GraphicsUnit.Point, (byte)0);
            this.Label2.Location = new global::System.Drawing.Point(11, 107);
            this.Label2.Margin = new global::System.Windows.Forms.Padding(2, 0, 2, 0);
            this.Label2.Name = "Label2";
            this.Label2.Size = new global::System.Drawing.Size(60, 20);
            this.Label2.TabIndex = 12;
            this.Label2.Text = "Status:";
            // 
            // Button5
            // 
            this.Button5.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
            this.Button5.BackColor = global::System.Drawing.Color.Transparent;
            this.Button5.BackgroundImageLayout = global::System.Windows.Forms.ImageLayout.Zoom;
            this.Button5.FlatAppearance.BorderSize = 0;
            this.Button5.FlatAppearance.MouseDownBackColor = global::System.Drawing.Color.FromArgb(0, 64, 64);
            this.Button5.FlatAppearance.MouseOverBackColor = global::System.Drawing.Color.Teal;
            this.Button5.FlatStyle = global::System.Windows.Forms.FlatStyle.Flat;
            this.Button5.Font = new global::System.Drawing.Font("Arial", 12.0f, global::System.Drawing.FontStyle.Regular, global::System.Drawing.GraphicsUnit.Point, (byte)0);
            this.Button5.ForeColor = global::System.Drawing.SystemColors.ControlLight;
            this.Button5.Image = global::ProLoad.My.Resources.Resources.icons8_Download_30px;
            this.Button5.ImageAlign = global::System.Drawing.ContentAlignment.MiddleLeft;
            this.Button5.Location = new global::System.Drawing.Point(0, 148);
            this.Button5.Margin = new global::System.Windows.Forms.Padding(2);
            this.Button5.Name = "Button5";
            this.Button5.RightToLeft = global::System.Windows.Forms.RightToLeft.No;
            this.Button5.Size = new global::System.Drawing.Size(477, 47);
            this.Button5.TabIndex = 11;
            this.Button5.Text = "Download";
            this.Button5.UseVisualStyleBackColor = false;
            // 
            // Label1
            // 
            this.Label1.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
            this.Label1.AutoSize = true;
            this.Label1.Font = new global::System.Drawing.Font("Microsoft Sans Serif", 12.0f, global::System.Drawing.FontStyle.Regular, global::System.Drawing.GraphicsUnit.Point, (byte)0);
            this.Label1.Location = new global::System.Drawing.Point(142, 54);
            this.Label1.Margin = new global::System.Windows.Forms.Padding(2, 0, 2, 0);
            this.Label1.Name = "Label1";
            this.Label1.Size = new global::System.Drawing.Size(189, 20);
            this.Label1.TabIndex = 0;
            this.Label1.Text = "Check for latest Updates.";
            // 
            // Timer1
            // 
            this.Timer1.Enabled = true;
            // 
            // subform2
            // 
            this.AutoScaleDimensions = new global::System.Drawing.SizeF(6.0f, 13.0f);
            this.AutoScaleMode = global::System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = global::System.Drawing.Color.FromArgb(20, 20, 20);
            this.ClientSize = new global::System.Drawing.Size(477, 263);
            this.Controls.Add(this.Panel1);
            this.ForeColor = global::System.Drawing.SystemColors.ControlLight;
            this.FormBorderStyle = global::System.Windows.Forms.FormBorderStyle.None;
            this.Margin = new global::System.Windows.Forms.Padding(2);
            this.Name = "subform2";
            this.Text = "subform2";
            this.Panel1.ResumeLayout(false);
            this.Panel1.PerformLayout();
            this.Panel2.ResumeLayout(false);
            this.Panel2.PerformLayout();
            ((global::System.ComponentModel.ISupportInitialize)this.PictureBox1).EndInit();
            this.ResumeLayout(false);
        }

        internal virtual Panel Panel1
        {
            get
            {
                return this._Panel1;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                this._Panel1 = value;
            }
        }

        internal virtual Label Label1
        {
            get
            {
                return this._Label1;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                this._Label1 = value;
            }
        }

        internal virtual Label Label2
        {
            get
            {
                return this._Label2;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                this._Label2 = value;
            }
        }

        internal virtual Button Button5
        {
            get
            {
                return this._Button5;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler eventHandler = this.Button5_Click;
                if (this._Button5 is not null)
                {
                    this._Button5.Click -= eventHandler;
                }

                this._Button5 = value;
                if (this._Button5 is not null)
                {
                    this._Button5.Click += eventHandler;
                }
            }
        }

        internal virtual Timer Timer1
        {
            get
            {
                return this._Timer1;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler eventHandler = this.Timer1_Tick;
                if (this._Timer1 is not null)
                {
                    this._Timer1.Tick -= eventHandler;
                }

                this._Timer1 = value;
                if (this._Timer1 is not null)
                {
                    this._Timer1.Tick += eventHandler;
                }
            }
        }

        internal virtual Button Button3
        {
            get
            {
                return this._Button3;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler eventHandler = this.Button3_Click;
                if (this._Button3 is not null)
                {
                    this._Button3.Click -= eventHandler;
                }

                this._Button3 = value;
                if (this._Button3 is not null)
                {
                    this._Button3.Click += eventHandler;
                }
            }
        }

        internal virtual Panel Panel2
        {
            get
            {
                return this._Panel2;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                MouseEventHandler mouseEventHandler = this.Me_MouseDown;
                MouseEventHandler mouseEventHandler1 = this.Me_MouseMove;
                if (this._Panel2 is not null)
                {
                    this._Panel2.MouseDown -= mouseEventHandler;
                    this._Panel2.MouseMove -= mouseEventHandler1;
                }

                this._Panel2 = value;
                if (this._Panel2 is not null)
                {
                    this._Panel2.MouseDown += mouseEventHandler;
                    this._Panel2.MouseMove += mouseEventHandler1;
                }
            }
        }

        internal virtual Label Labelversion
        {
            get
            {
                return this._Labelversion;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                this._Labelversion = value;
            }
        }

        internal virtual Button Button6
        {
            get
            {
                return this._Button6;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                this._Button6 = value;
            }
        }

        internal virtual Button Button1
        {
            get
            {
                return this._Button1;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                this._Button1 = value;
            }
        }

        internal virtual PictureBox PictureBox1
        {
            get
            {
                return this._PictureBox1;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                this._PictureBox1 = value;
            }
        }

        internal virtual Button Button2
        {
            get
            {
                return this._Button2;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler eventHandler = this.Button2_Click;
                if (this._Button2 is not null)
                {
                    this._Button2.Click -= eventHandler;
                }

                this._Button2 = value;
                if (this._Button2 is not null)
                {
                    this._Button2.Click += eventHandler;
                }
            }
        }
    }
}
