/*
 * Provides per-thread access to the application's frmUninstall form and creates it the first time
 * it is read. Forms returns one MyForms object for each thread. On each read, that object's
 * frmUninstall property checks its stored form and makes a new one if the stored form is missing
 * or disposed. Assigning null to the property disposes the form and clears it, so the next read
 * builds a fresh one. While a form is being constructed, its type is recorded in a per-thread
 * table, so a nested request for the same type fails instead of looping.
 */
using System;
using System.Collections;
using System.Reflection;
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;

namespace WindowsApplication1.My
{
    [global::Microsoft.VisualBasic.HideModuleName()]
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("MyTemplate", "8.0.0.0")]
    internal static class MyProject
    {
        /// <summary>
        /// Static and per-thread through ThreadSafeObjectProvider, so a form obtained from Forms on
        /// one thread is never the instance another thread sees.
        /// </summary>
        private static readonly ThreadSafeObjectProvider<MyForms> m_MyFormsObjectProvider = new ThreadSafeObjectProvider<MyForms>();

        [global::System.ComponentModel.Design.HelpKeywordAttribute("My.Forms")]
        internal static MyForms Forms
        {
            get
            {
                return m_MyFormsObjectProvider.GetInstance;
            }
        }

        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
        internal sealed class MyForms
        {
            /// <summary>
            /// Stays null, or holds a disposed form, until the getter replaces it on the next read.
            /// </summary>
            public global::WindowsApplication1.frmUninstall m_frmUninstall;

            /// <summary>
            /// Lists the form types currently under construction on this thread. It is created
            /// lazily because a ThreadStatic field starts out null on every thread.
            /// </summary>
            [ThreadStatic]
            private static Hashtable m_FormBeingCreated;

            public global::WindowsApplication1.frmUninstall frmUninstall
            {
                get
                {
                    // Storing the result back means a form that has been closed and disposed is
                    // swapped for a new one on the next read.
                    m_frmUninstall = Create__Instance__<global::WindowsApplication1.frmUninstall>(m_frmUninstall);
                    return m_frmUninstall;
                }
                set
                {
                    // Assigning the current reference, including null when no form exists, changes
                    // nothing.
                    if (ReferenceEquals(value, m_frmUninstall))
                    {
                        return;
                    }

                    // Only null is accepted, which means "dispose the current form".
                    if (value != null)
                    {
                        throw new ArgumentException("Property can only be set to Nothing");
                    }

                    Dispose__Instance__<global::WindowsApplication1.frmUninstall>(ref m_frmUninstall);
                }
            }

            private static T Create__Instance__<T>(T instance) where T : Form, new()
            {
                if (instance == null || instance.IsDisposed)
                {
                    if (m_FormBeingCreated != null)
                    {
                        // If a form's constructor reads its own default-instance property, this
                        // nested call finds the type still registered and throws.
                        if (m_FormBeingCreated.ContainsKey(typeof(T)))
                        {
                            throw new InvalidOperationException(Utils.GetResourceString("WinForms_RecursiveFormCreate", new string[0]));
                        }
                    }
                    else
                    {
                        m_FormBeingCreated = new Hashtable();
                    }

                    m_FormBeingCreated.Add(typeof(T), null);
                    try
                    {
                        return Activator.CreateInstance<T>();
                    }
                    catch (TargetInvocationException ex) when (ex.InnerException != null)
                    {
                        // Exceptions thrown by the constructor arrive wrapped in
                        // TargetInvocationException. The wrapper is recorded as the project error,
                        // and the inner exception is rethrown inside an InvalidOperationException
                        // that carries its message.
                        ProjectData.SetProjectError(ex);
                        string message = Utils.GetResourceString("WinForms_SeeInnerException", new string[] { ex.InnerException.Message });
                        throw new InvalidOperationException(message, ex.InnerException);
                    }
                    finally
                    {
                        // Runs in finally, so the marker is cleared whether construction succeeds
                        // or fails, and a later read can try again.
                        m_FormBeingCreated.Remove(typeof(T));
                    }
                }

                return instance;
            }

            private void Dispose__Instance__<T>(ref T instance) where T : Form
            {
                instance.Dispose();
                // Because instance is passed by ref, this clears the caller's field.
                instance = default(T);
            }
        }

        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
        internal sealed class ThreadSafeObjectProvider<T> where T : new()
        {
            [ThreadStatic]
            private static T m_ThreadStaticValue;

            internal T GetInstance
            {
                get
                {
                    // Each thread creates its own value on its first read.
                    if (m_ThreadStaticValue == null)
                    {
                        m_ThreadStaticValue = Activator.CreateInstance<T>();
                    }

                    return m_ThreadStaticValue;
                }
            }
        }
    }
}
