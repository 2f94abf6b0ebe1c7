using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Diagnostics;
using System.Globalization;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Threading;

namespace StartRemoteControl.My
{
    [GeneratedCode("MyTemplate", "8.0.0.0"), StandardModule, HideModuleName]
    internal sealed class MyProject
    {
        private static readonly ThreadSafeObjectProvider<MyWebServices> m_MyWebServicesObjectProvider = new ThreadSafeObjectProvider<MyWebServices>();

        internal static MyWebServices WebServices
        {
            [DebuggerHidden]
            get
            {
                return m_MyWebServicesObjectProvider.GetInstance;
            }
        }

        [MyGroupCollection("System.Web.Services.Protocols.SoapHttpClientProtocol", "Create__Instance__", "Dispose__Instance__", ""), EditorBrowsable(EditorBrowsableState.Never)]
        internal sealed class MyWebServices
        {
            [EditorBrowsable(EditorBrowsableState.Never), DebuggerHidden]
            public override bool Equals(object o)
            {
                return base.Equals(RuntimeHelpers.GetObjectValue(o));
            }

            [EditorBrowsable(EditorBrowsableState.Never), DebuggerHidden]
            public override int GetHashCode()
            {
                return base.GetHashCode();
            }

            [EditorBrowsable(EditorBrowsableState.Never), DebuggerHidden]
            internal new Type GetType()
            {
                return typeof(MyWebServices);
            }

            [EditorBrowsable(EditorBrowsableState.Never), DebuggerHidden]
            public override string ToString()
            {
                return base.ToString();
            }

            [DebuggerHidden]
            private static T Create__Instance__<T>(T instance) where T : new()
            {
                if (instance == null)
                {
                    return Activator.CreateInstance<T>();
                }
                return instance;
            }

            [DebuggerHidden]
            private void Dispose__Instance__<T>(ref T instance)
            {
                instance = default(T);
            }

            [EditorBrowsable(EditorBrowsableState.Never), DebuggerHidden]
            public MyWebServices()
            {
            }
        }

        [EditorBrowsable(EditorBrowsableState.Never), ComVisible(false)]
        internal sealed class ThreadSafeObjectProvider<T> where T : new()
        {
            private string m_ThreadStaticValueName;

            internal T GetInstance
            {
                get
                {
                    if ((this.m_ThreadStaticValueName == null) || (this.m_ThreadStaticValueName.Length == 0))
                    {
                        Random random = new Random();
                        this.m_ThreadStaticValueName = string.Format(CultureInfo.CurrentCulture, "{0}.{1}", new object[] { random.Next(), "Microsoft.VisualBasic.CompilerServices.ProjectData" });
                    }
                    LocalDataStoreSlot namedDataSlot = Thread.GetNamedDataSlot(this.m_ThreadStaticValueName);
                    object objectValue = RuntimeHelpers.GetObjectValue(Thread.GetData(namedDataSlot));
                    T generic = Conversions.ToGenericParameter<T>(RuntimeHelpers.GetObjectValue(objectValue));
                    if (generic == null)
                    {
                        generic = Activator.CreateInstance<T>();
                        Thread.SetData(namedDataSlot, generic);
                    }
                    return generic;
                }
            }

            [EditorBrowsable(EditorBrowsableState.Never), DebuggerHidden]
            public ThreadSafeObjectProvider()
            {
            }
        }
    }
}
