namespace cydanor_registrierung.My {
    using System;
    using Microsoft.VisualBasic.CompilerServices;
    using Microsoft.VisualBasic.ApplicationServices;
    using System.ComponentModel;
    using System.Diagnostics;
    
    
    [EditorBrowsableAttribute(EditorBrowsableState.Never)]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("MyTemplate", "10.0.0.0")]
    internal class MyApplication : global::Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase {
        
        private static global::System.Collections.Generic.List<global::System.WeakReference> __ENCList = new global::System.Collections.Generic.List<global::System.WeakReference>();
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private static void __ENCAddToList(object value) {
            global::System.Collections.Generic.List<global::System.WeakReference> list = MyApplication.__ENCList;
            bool lockTaken = false;
            try {
                global::System.Threading.Monitor.Enter(list, ref lockTaken);
                if ((MyApplication.__ENCList.Count == MyApplication.__ENCList.Capacity)) {
                    int num = 0;
                    int num1 = (MyApplication.__ENCList.Count - 1);
                    for (int i = 0; (i <= num1); i = (i + 1)) {
                        global::System.WeakReference element = MyApplication.__ENCList[i];
                        if (element.IsAlive) {
                            if ((i != num)) {
                                MyApplication.__ENCList[num] = MyApplication.__ENCList[i];
                            }
                            num = (num + 1);
                        }
                    }
                    MyApplication.__ENCList.RemoveRange(num, (MyApplication.__ENCList.Count - num));
                    MyApplication.__ENCList.Capacity = MyApplication.__ENCList.Count;
                }
                MyApplication.__ENCList.Add(new global::System.WeakReference(value));
            }
            finally {
                if (lockTaken) {
                    global::System.Threading.Monitor.Exit(list);
                }
            }
        }
        
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.NoInlining | global::System.Runtime.CompilerServices.MethodImplOptions.NoOptimization)]
        [global::System.STAThreadAttribute()]
        [global::System.Diagnostics.DebuggerHiddenAttribute()]
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        internal static void Main(string[] Args) {
            try {
                global::System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(global::Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase.UseCompatibleTextRendering);
            }
            finally {
            }
            MyProject.Application.Run(Args);
        }
        
        [global::System.Diagnostics.DebuggerStepThroughAttribute()]
        public MyApplication() : 
                base(global::Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows) {
            __ENCAddToList(this);
            this.IsSingleInstance = false;
            this.EnableVisualStyles = true;
            this.SaveMySettingsOnExit = true;
            this.ShutdownStyle = global::Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses;
        }
        
        [global::System.Diagnostics.DebuggerStepThroughAttribute()]
        protected override void OnCreateMainForm() {
            this.MainForm = MyProject.Forms.Form1;
        }
    }
}
