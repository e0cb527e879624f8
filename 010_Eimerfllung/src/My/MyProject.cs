/*
 * Backs the My objects (Computer, Application, User, Forms and WebServices), each created lazily
 * the first time a thread reads it and kept separately for every thread through
 * ThreadSafeObjectProvider. MyForms keeps a default Form1 instance. It builds that form on first
 * read and again after disposal, refuses recursive construction, and disposes the form when the
 * property is set to null. MyWebServices follows the same lazy pattern, but clearing an instance
 * only drops the reference. MySettings hooks the Shutdown event of the Application object served
 * here.
 */
namespace Eimerfüllung.My
{
    using Microsoft.VisualBasic;
    using Microsoft.VisualBasic.ApplicationServices;
    using Microsoft.VisualBasic.CompilerServices;
    using System;
    using System.Collections;
    using System.Diagnostics;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Windows.Forms;

    [StandardModule, HideModuleName, System.CodeDom.Compiler.GeneratedCodeAttribute("MyTemplate", "11.0.0.0")]
    internal sealed class MyProject
    {
        /// <summary>
        /// Providers for the same T share one thread-static slot in the closed generic class. A
        /// second provider of the same T would therefore return the same per-thread object.
        /// </summary>
        private static readonly ThreadSafeObjectProvider<MyComputer> m_ComputerObjectProvider = new ThreadSafeObjectProvider<MyComputer>();
        private static readonly ThreadSafeObjectProvider<MyApplication> m_AppObjectProvider = new ThreadSafeObjectProvider<MyApplication>();
        private static readonly ThreadSafeObjectProvider<User> m_UserObjectProvider = new ThreadSafeObjectProvider<User>();
        private static ThreadSafeObjectProvider<MyForms> m_MyFormsObjectProvider = new ThreadSafeObjectProvider<MyForms>();
        private static readonly ThreadSafeObjectProvider<MyWebServices> m_MyWebServicesObjectProvider = new ThreadSafeObjectProvider<MyWebServices>();

        [System.ComponentModel.Design.HelpKeyword("My.Computer")]
        internal static MyComputer Computer
        {
            [System.Diagnostics.DebuggerHidden]
            get
            {
                // Each thread gets its own instance, created on that thread's first read.
                return m_ComputerObjectProvider.GetInstance;
            }
        }

        [System.ComponentModel.Design.HelpKeyword("My.Application")]
        internal static MyApplication Application
        {
            [System.Diagnostics.DebuggerHidden]
            get
            {
                // This is also the object whose Shutdown event MySettings.Default subscribes to,
                // on whichever thread first reads Default.
                return m_AppObjectProvider.GetInstance;
            }
        }
        
        [System.ComponentModel.Design.HelpKeyword("My.User")]
        internal static User User
        {
            [System.Diagnostics.DebuggerHidden]
            get
            {
                return m_UserObjectProvider.GetInstance;
            }
        }

        [System.ComponentModel.Design.HelpKeyword("My.Forms")]
        internal static MyForms Forms
        {

            [System.Diagnostics.DebuggerHidden]
            get
            {
                // Because MyForms is per thread, the default Form1 held in m_Form1 is also
                // separate on every thread.
                return m_MyFormsObjectProvider.GetInstance;
            }
        }
        
        [System.ComponentModel.Design.HelpKeyword("My.WebServices")]
        internal static MyWebServices WebServices
        {
            [System.Diagnostics.DebuggerHidden]
            get
            {
                return m_MyWebServicesObjectProvider.GetInstance;
            }
        }

        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), Microsoft.VisualBasic.MyGroupCollection("System.Windows.Forms.Form", "Create__Instance__", "Dispose__Instance__", "My.MyProject.Forms")]
        internal sealed class MyForms
        {
            /// <summary>
            /// Records which form types are being built on the current thread. Thread-static fields
            /// start null on every thread, so the table is created lazily inside
            /// Create__Instance__.
            /// </summary>
            [ThreadStatic]
            private static Hashtable m_FormBeingCreated;

            [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
            public Eimerfüllung.Form1 m_Form1;

            /// <summary>
            /// Used in the exception filter: it records the exception in the Visual Basic project
            /// error state and returns true, so the filter goes on to test InnerException.
            /// </summary>
            private static bool SetProjectError(Exception exception)
            {
                ProjectData.SetProjectError(exception);
                return true;
            }

            /// <summary>
            /// Returns the given instance unless it is null or disposed; in that case it builds a
            /// new T, which the caller stores back into its field.
            /// </summary>
            [System.Diagnostics.DebuggerHidden]
            private static T Create__Instance__<T>(T Instance) where T: Form, new()
            {
                if (((Instance == null) || Instance.IsDisposed) & (m_FormBeingCreated == null))
                {
                    m_FormBeingCreated = new Hashtable();
                }
                if (Instance == null || Instance.IsDisposed)
                {
                    // The type is still marked, so T's constructor has reached its own default
                    // instance again. Throwing here stops endless recursion.
                    if (m_FormBeingCreated.ContainsKey(typeof(T)))
                    {
                        throw new InvalidOperationException(Utils.GetResourceString("WinForms_RecursiveFormCreate", new string[0]));
                    }
                    // Only the key matters; the null value is just a marker.
                    m_FormBeingCreated.Add(typeof(T), null);
                    try
                    {
                        return Activator.CreateInstance<T>();
                    }
                    catch(System.Reflection.TargetInvocationException exception) when (SetProjectError(exception) && exception.InnerException != null)
                    {
                        string Message = Utils.GetResourceString("WinForms_SeeInnerException", new string[] { exception.InnerException.Message });
                        throw new InvalidOperationException(Message, exception.InnerException);
                    }
                    finally
                    {
                        // Runs after both success and failure, so a later read can try again.
                        m_FormBeingCreated.Remove(typeof(T));
                    }
                }
                return Instance;
            }

            [System.Diagnostics.DebuggerHidden]
            private void Dispose__Instance__<T>(ref T instance) where T: Form
            {
                // The Form1 setter calls this only when the field differs from the null value
                // passed in, so instance is non-null here. Clearing the field makes the next read
                // build a new form.
                instance.Dispose();
                instance = default(T);
            }

            [System.Diagnostics.DebuggerHidden, System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
            public MyForms()
            {
            }

            [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
            public override bool Equals(object o)
            {
                return base.Equals(RuntimeHelpers.GetObjectValue(o));
            }

            [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
            public override int GetHashCode()
            {
                return base.GetHashCode();
            }

            [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
            internal Type GetType()
            {
                return typeof(MyForms);
            }

            [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
            public override string ToString()
            {
                return base.ToString();
            }

            /// <summary>
            /// Setting the property to null disposes the current form, e.g. after `Form1 = null`
            /// the next read returns a new Form1. Assigning the instance it already holds does
            /// nothing, and any other non-null value throws.
            /// </summary>
            public Eimerfüllung.Form1 Form1
            {
                [System.Diagnostics.DebuggerHidden]
                get
                {
                    this.m_Form1 = Create__Instance__<Eimerfüllung.Form1>(this.m_Form1);
                    return this.m_Form1;
                }
                [System.Diagnostics.DebuggerHidden]
                set
                {
                    if (value != this.m_Form1)
                    {
                        if (value != null)
                        {
                            throw new ArgumentException("Property can only be set to Nothing");
                        }
                        this.Dispose__Instance__<Eimerfüllung.Form1>(ref this.m_Form1);
                    }
                }
            }
        }

        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), Microsoft.VisualBasic.MyGroupCollection("System.Web.Services.Protocols.SoapHttpClientProtocol", "Create__Instance__", "Dispose__Instance__", "")]
        internal sealed class MyWebServices
        {
            [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), System.Diagnostics.DebuggerHidden]
            public override bool Equals(object o)
            {
                return base.Equals(RuntimeHelpers.GetObjectValue(o));
            }

            [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), System.Diagnostics.DebuggerHidden]
            public override int GetHashCode()
            {
                return base.GetHashCode();
            }

            [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), System.Diagnostics.DebuggerHidden]
            internal Type GetType()
            {
                return typeof(MyWebServices);
            }

            [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), System.Diagnostics.DebuggerHidden]
            public override string ToString()
            {
                return base.ToString();
            }

            [System.Diagnostics.DebuggerHidden]
            private static T Create__Instance__<T>(T instance) where T : new()
            {
                if (instance == null)
                {
                    return Activator.CreateInstance<T>();
                }
                return instance;
            }

            [System.Diagnostics.DebuggerHidden]
            private void Dispose__Instance__<T>(ref T instance)
            {
                instance = default(T);
            }

            [System.Diagnostics.DebuggerHidden, System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
            public MyWebServices()
            {
            }
        }

        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), ComVisible(false)]
        internal sealed class ThreadSafeObjectProvider<T> where T: new()
        {
            internal T GetInstance
            {
                [System.Diagnostics.DebuggerHidden]
                get
                {
                    // The slot starts at its default value on every new thread, so the first read
                    // on each thread creates the instance.
                    if (ThreadSafeObjectProvider<T>.m_ThreadStaticValue == null)
                    {
                        ThreadSafeObjectProvider<T>.m_ThreadStaticValue = Activator.CreateInstance<T>();
                    }
                    return ThreadSafeObjectProvider<T>.m_ThreadStaticValue;
                }
            }

            // Storage location for each thread
            [ThreadStatic]
            private static T m_ThreadStaticValue;

            [System.Diagnostics.DebuggerHidden, System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
            public ThreadSafeObjectProvider()
            {
            }
        }
    }
}
