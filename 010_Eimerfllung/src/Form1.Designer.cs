using Microsoft.VisualBasic;
using Global = global::Eimerfüllung.My;

namespace Eimerfüllung
{
    [global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    partial class Form1 : System.Windows.Forms.Form
    {

        private System.Drawing.Bitmap bmp4;

        private string tempfolder;
        private string tempfile;

        private System.ComponentModel.IContainer components;

        // Das Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

        // Für den Windows Form-Designer ist die folgende Prozedur erforderlich.
        // Sie kann mit dem Windows Form-Designer modifiziert werden.
        // Verwenden Sie nicht den Code-Editor zur Bearbeitung.
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            this._TextBox1 = new System.Windows.Forms.TextBox();
            this.SuspendLayout();
            //
            //TextBox1
            //
            this._TextBox1.Location = new System.Drawing.Point(13, 20);
            this._TextBox1.Multiline = true;
            this._TextBox1.Name = "TextBox1";
            this._TextBox1.Size = new System.Drawing.Size(419, 128);
            this._TextBox1.TabIndex = 0;
            //
            //Form1
            //
            this.AutoScaleDimensions = new System.Drawing.SizeF(6f, 13f);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(460, 262);
            this.Controls.Add(this._TextBox1);
            this.Name = "Form1";
            this.Text = "Form1";
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        [System.Runtime.CompilerServices.AccessedThroughProperty("TextBox1")]
        private System.Windows.Forms.TextBox _TextBox1;
        internal virtual System.Windows.Forms.TextBox TextBox1
        {
            get
            {
                return this._TextBox1;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                this._TextBox1 = value;
            }
        }
    }
}
