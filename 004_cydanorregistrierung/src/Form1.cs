/*
 * Reads a serial number stored under HKCU\Software\CYDANOR and, if it passes a divisibility check,
 * shows it in a read-only box and asks whether to delete the whole key. Form1_Load is hooked in
 * the constructor and does the lookup. It closes the form at once when the key is missing or the
 * number fails the check, so the question only appears for a valid number. Button1 deletes the
 * CYDANOR subtree and closes; Button2 and the Escape key only close.
 */
namespace cydanor_registrierung {
    using Microsoft.VisualBasic;
    using Microsoft.Win32;
    using System;
    using System.Diagnostics;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.Drawing;
    using System.Runtime.CompilerServices;
    using Microsoft.VisualBasic.CompilerServices;
    using System.Windows.Forms;
    
    [DesignerGenerated()]
    public class Form1 : System.Windows.Forms.Form {
        
        private System.ComponentModel.IContainer components;
        
        //Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
        [DebuggerNonUserCode()]
        protected override void Dispose(bool disposing) {
            // The finally block makes base.Dispose run even if disposing the component container
            // throws.
            try {
                if ((disposing && (this.components != null))) {
                    this.components.Dispose();
                }
            }
            finally {
                base.Dispose(disposing);
            }
        }
        
        //Wird vom Windows Form-Designer benötigt.
        [DebuggerStepThrough()]
        private void InitializeComponent() {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Form1));
            this.TextBox1 = new System.Windows.Forms.TextBox();
            this.Button1 = new System.Windows.Forms.Button();
            this.Button2 = new System.Windows.Forms.Button();
            this.SuspendLayout();
            //
            //TextBox1
            //
            this.TextBox1.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.TextBox1.Location = new System.Drawing.Point(20, 19);
            this.TextBox1.Multiline = true;
            this.TextBox1.Name = "TextBox1";
            this.TextBox1.ReadOnly = true;
            this.TextBox1.Size = new System.Drawing.Size(473, 109);
            this.TextBox1.TabIndex = 0;
            this.TextBox1.TabStop = false;
            //
            //Button1
            //
            this.Button1.Location = new System.Drawing.Point(46, 146);
            this.Button1.Name = "Button1";
            this.Button1.Size = new System.Drawing.Size(179, 29);
            this.Button1.TabIndex = 1;
            this.Button1.Text = "Cydanor-Registrierung entfernen";
            this.Button1.UseVisualStyleBackColor = true;
            //
            //Button2
            //
            this.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.Button2.Location = new System.Drawing.Point(267, 147);
            this.Button2.Name = "Button2";
            this.Button2.Size = new System.Drawing.Size(180, 27);
            this.Button2.TabIndex = 2;
            this.Button2.Text = "Cydanor-Registrierung belassen";
            this.Button2.UseVisualStyleBackColor = true;
            //
            //Form1
            //
            this.AcceptButton = this.Button1;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.CancelButton = this.Button2;
            this.ClientSize = new System.Drawing.Size(522, 197);
            this.ControlBox = false;
            this.Controls.Add(this.Button2);
            this.Controls.Add(this.Button1);
            this.Controls.Add(this.TextBox1);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "Form1";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Cydanor-Registrierung";
            this.TopMost = true;
            this.ResumeLayout(false);
            this.PerformLayout();
        }
        internal virtual TextBox TextBox1 {
            [DebuggerNonUserCode()]
            get {
                return this._TextBox1;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            [DebuggerNonUserCode()]
            set {
                this._TextBox1 = value;
            }
        }
        [AccessedThroughProperty("TextBox1")]
        private TextBox _TextBox1;
        
        internal virtual Button Button1 {
            [DebuggerNonUserCode()]
            get {
                return this._Button1;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            [DebuggerNonUserCode()]
            set {
                // The handler is detached from the old button before the field changes and
                // attached to the new one. Replacing a button therefore leaves no stale
                // subscription, and assigning null only detaches.
                EventHandler eventHandler = this.Button1_Click;
                if ((this._Button1 != null)) {
                    this._Button1.Click -= eventHandler;
                }
                this._Button1 = value;
                if ((this._Button1 != null)) {
                    this._Button1.Click += eventHandler;
                }
            }
        }
        [AccessedThroughProperty("Button1")]
        private Button _Button1;
        
        internal virtual Button Button2 {
            [DebuggerNonUserCode()]
            get {
                return this._Button2;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            [DebuggerNonUserCode()]
            set {
                // Same detach-then-attach pattern as Button1, so Button2_Click follows whichever
                // button is currently assigned.
                EventHandler eventHandler = this.Button2_Click;
                if ((this._Button2 != null)) {
                    this._Button2.Click -= eventHandler;
                }
                this._Button2 = value;
                if ((this._Button2 != null)) {
                    this._Button2.Click += eventHandler;
                }
            }
        }
        [AccessedThroughProperty("Button2")]
        private Button _Button2;
        
        [System.Diagnostics.DebuggerNonUserCode()]
        public Form1() : 
                base() {
            // Load is subscribed before InitializeComponent, but it fires only when the form is
            // shown, so TextBox1 exists by the time Form1_Load writes to it.
            this.Load += new System.EventHandler(this.Form1_Load);
            this.InitializeComponent();
        }
        
        /// <summary>
        /// The number must split on '-' into exactly nine parts. Each part that Conversion.Val
        /// reads as positive must be divisible by the next divisor in multi, in order; zero and
        /// non-numeric parts are skipped. Example: "8-0-24-0-14-0-7-0-4" checks 8%8, 24%12, 14%14,
        /// 7%7 and 4%4 and returns true. "8-0-13-0-14-0-7-0-4" fails at 13%12.
        /// </summary>
        private bool checke_registrierung(string reg) {
            int zaehler = 0;
            string[] aufgeteilt;
            int[] multi = new int[] {
                    8,
                    12,
                    14,
                    7,
                    4};
            // An empty string splits into one part, so a missing value, read as "", returns false.
            aufgeteilt = reg.Split("-".ToCharArray());
            if ((aufgeteilt.Length == 9)) {
                int i = 0;
                for (int n = (aufgeteilt.Length - 1); i <= n; i = (i + 1)) {
                    // Conversion.Val reads leading digits, so "24x" counts as 24, while "abc"
                    // gives 0 and is not checked.
                    if ((Conversion.Val(aufgeteilt[i]) > 0)) {
                        // A sixth positive part has no divisor left: the number is not valid.
                        if ((zaehler >= multi.Length) || ((Conversion.Val(aufgeteilt[i]) % multi[zaehler] != 0))) {
                            return false;
                        }
                        zaehler = (zaehler + 1);
                    }
                }
                return true;
            }
            else {
                return false;
            }
        }
        
        private void Form1_Load(object sender, System.EventArgs e) {
            // The key is opened writable; null means it does not exist, and the form closes
            // without asking anything.
            RegistryKey pic_reg = Registry.CurrentUser.OpenSubKey("Software\\CYDANOR", true);
            string seriennummer;
            if ((pic_reg == null)) {
                this.Close();
            }
            else {
                // A missing seriennummer value falls back to "", which the check rejects.
                seriennummer = Conversions.ToString(pic_reg.GetValue("seriennummer", ""));
                pic_reg.Close();
                if (this.checke_registrierung(seriennummer)) {
                    this.TextBox1.Text = "Ihre Registrierungsnummer von Cydanor 2 lautet:\r\n" + seriennummer + "\r\nSollen alle Cydanor betreffenden Einträge aus der Registry entfernt werden?";
                }
                else {
                    this.Close();
                }
            }
        }
        
        private void Button1_Click(object sender, System.EventArgs e) {
            // Software is opened with write access because DeleteSubKeyTree needs it on the parent
            // key.
            RegistryKey reg = Registry.CurrentUser.OpenSubKey("Software", true);
            // Deletes CYDANOR with all its subkeys and values; it throws if the key is gone by
            // now, for example when another program has removed it.
            reg.DeleteSubKeyTree("CYDANOR");
            reg.Close();
            this.Close();
        }
        
        private void Button2_Click(object sender, System.EventArgs e) {
            this.Close();
        }
    }
}
