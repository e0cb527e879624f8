/*
 * Holds the application settings. Default returns one shared instance wrapped by
 * SettingsBase.Synchronized for thread-safe access. On its first read, it subscribes
 * AutoSaveSettings to the Application Shutdown event, so settings are saved on exit when
 * SaveMySettingsOnExit is true.
 */
namespace Eimerfüllung.My {
    
    
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "10.0.0.0")]
    [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
    internal sealed class MySettings : global::System.Configuration.ApplicationSettingsBase {
        
        /// <summary>
        /// Tested once outside the lock and again inside it, so two threads racing past the first
        /// test attach the handler only once.
        /// </summary>
        private static bool addedHandler;
        
        private static MySettings defaultInstance = ((MySettings)(global::System.Configuration.SettingsBase.Synchronized(new MySettings())));
        
        private static object addedHandlerLockObject = new object();
        
        public MySettings() {
        }

        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        private static void AutoSaveSettings(global::System.Object sender, global::System.EventArgs e) {
            // Saves through MySettingsProperty.Settings only if the application asks for settings
            // to be saved on exit.
            if (global::Eimerfüllung.My.MyProject.Application.SaveMySettingsOnExit) {
                global::Eimerfüllung.My.MySettingsProperty.Settings.Save();
            }
        }

        public static MySettings Default {
            get {

                if ((addedHandler == false)) {
                    object obj = addedHandlerLockObject;
                    // Throws if the lock object were a value type; here it is a plain object.
                    global::Microsoft.VisualBasic.CompilerServices.ObjectFlowControl.CheckForSyncLockOnValueType(obj);
                    global::System.Threading.Monitor.Enter(obj);
                    try {
                        if ((addedHandler == false)) {
                            // The Application object is per thread, so the handler goes on the
                            // instance of the thread that first reads Default.
                            global::Eimerfüllung.My.MyProject.Application.Shutdown += new global::Microsoft.VisualBasic.ApplicationServices.ShutdownEventHandler(MySettings.AutoSaveSettings);
                            addedHandler = true;
                        }
                    }
                    finally {
                        global::System.Threading.Monitor.Exit(obj);
                    }
                }
                return defaultInstance;
            }
        }
    }
}
