using System;
using System.Collections.Generic;
using System.Configuration;
using System.IO;
using System.Reflection;

namespace ChilkatWrapper
{
    /// <summary>
    /// A class of the component, loaded by DynaInvoke, and the object of it that calls act on.
    /// </summary>
    public class DynaClassInfo
    {
        public Type type;
        public Object ClassObject;

        public DynaClassInfo(Type t, Object c)
        {
            type = t;
            ClassObject = c;
        }
    }

    /// <summary>
    /// Late-bound access to the component: the assembly is loaded from its file path (once per
    /// path), a class is found by its name and instantiated, and its members are called by name.
    /// </summary>
    public static class DynaInvoke
    {
        private static readonly Dictionary<string, Assembly> AssemblyReferences = new Dictionary<string, Assembly>(StringComparer.OrdinalIgnoreCase);

        /// <summary>Why the last GetClassReference gave null ("" when it did not).</summary>
        public static string LastLoadError = "";

        /// <summary>
        /// Returns the class of the component named className with a new object of it, or null
        /// when the assembly or the class can't be loaded (LastLoadError says why).
        /// </summary>
        public static DynaClassInfo GetClassReference(string assemblyPath, string className)
        {
            try
            {
                LastLoadError = "";
                if (string.IsNullOrEmpty(assemblyPath))
                {
                    LastLoadError = "Percorso della libreria non indicato";
                    return null;
                }
                Assembly assembly;
                lock (AssemblyReferences)
                {
                    if (!AssemblyReferences.TryGetValue(assemblyPath, out assembly))
                    {
                        string path = assemblyPath;
                        // Paths are built with Windows separators: on other systems take them as folders.
                        if (!File.Exists(path) && Path.DirectorySeparatorChar != '\\')
                            path = path.Replace('\\', Path.DirectorySeparatorChar);
                        assembly = Assembly.LoadFrom(path);
                        AssemblyReferences[assemblyPath] = assembly;
                    }
                }
                Type type = assembly.GetType("Chilkat." + className, false);
                if (type == null)
                {
                    foreach (Type t in assembly.GetExportedTypes())
                        if (t.Name == className) { type = t; break; }
                }
                if (type == null)
                {
                    LastLoadError = "Classe " + className + " non trovata in " + assemblyPath;
                    return null;
                }
                return new DynaClassInfo(type, Activator.CreateInstance(type));
            }
            catch (Exception ex)
            {
                LastLoadError = ex.Message;
                return null;
            }
        }

        public static Object InvokeMethod(DynaClassInfo ci, string methodName, Object[] args)
        {
            return Invoke(ci, methodName, BindingFlags.InvokeMethod, args);
        }

        public static Object InvokeGetProperty(DynaClassInfo ci, string propertyName)
        {
            return Invoke(ci, propertyName, BindingFlags.GetProperty, null);
        }

        public static void InvokeSetProperty(DynaClassInfo ci, string propertyName, Object value)
        {
            Invoke(ci, propertyName, BindingFlags.SetProperty, new Object[] { value });
        }

        private static Object Invoke(DynaClassInfo ci, string name, BindingFlags flags, Object[] args)
        {
            try
            {
                return ci.type.InvokeMember(name, flags | BindingFlags.Public | BindingFlags.Instance, null, ci.ClassObject, args);
            }
            catch (TargetInvocationException ex)
            {
                // The component's own exception, not the reflection one around it.
                throw ex.InnerException ?? ex;
            }
        }
    }

    /// <summary>
    /// What every wrapper shares: the path of the component, its class reference, the unlock codes
    /// for the versions of the component and the members every class of it has.
    /// </summary>
    public class ChilkatBaseWrapper : IDisposable
    {
        /// <summary>Version of the component that takes the unlock code written in the wrappers.</summary>
        protected const string ChilkatFix_95082 = "9.5.0.82";

        // Unlock codes of the older versions come from the application's settings (appSettings);
        // none is written here.
        protected static string KeyChilkatDotNet4_old_Email { get { return UnlockCode("KeyChilkatDotNet4_old_Email"); } }
        protected static string KeyChilkatDotNet4_old_Imap { get { return UnlockCode("KeyChilkatDotNet4_old_Imap"); } }
        protected static string KeyChilkatDotNet4_old_Zip { get { return UnlockCode("KeyChilkatDotNet4_old_Zip"); } }
        protected static string KeyChilkatDotNet4_old_SFtp { get { return UnlockCode("KeyChilkatDotNet4_old_SFtp"); } }
        protected static string KeyChilkatDotNet4_old_Crypt2 { get { return UnlockCode("KeyChilkatDotNet4_old_Crypt2"); } }
        protected static string KeyChilkatDotNet4_old_Ftp2 { get { return UnlockCode("KeyChilkatDotNet4_old_Ftp2"); } }

        /// <summary>Path of the component's assembly; the wrappers made without one use the last set.</summary>
        protected static string _pathAssemblyChilkat;

        protected internal DynaClassInfo _classDinamicInvoc;

        private static string UnlockCode(string key)
        {
            try
            {
                return ConfigurationManager.AppSettings[key] ?? "";
            }
            catch
            {
                return "";
            }
        }

        /// <summary>Version of the loaded component, null when none is loaded.</summary>
        public string Version
        {
            get
            {
                if (_classDinamicInvoc != null)
                    return (string)DynaInvoke.InvokeGetProperty(_classDinamicInvoc, "Version");
                return null;
            }
        }

        /// <summary>Text of the last error of the component, or why it could not be loaded.</summary>
        public string LastErrorText
        {
            get
            {
                if (_classDinamicInvoc != null)
                    return (string)DynaInvoke.InvokeGetProperty(_classDinamicInvoc, "LastErrorText");
                return DynaInvoke.LastLoadError;
            }
        }

        public bool LastMethodSuccess
        {
            get
            {
                if (_classDinamicInvoc != null)
                    return (bool)DynaInvoke.InvokeGetProperty(_classDinamicInvoc, "LastMethodSuccess");
                return false;
            }
        }

        public void Dispose()
        {
            if (_classDinamicInvoc != null)
            {
                IDisposable d = _classDinamicInvoc.ClassObject as IDisposable;
                if (d != null)
                    d.Dispose();
                _classDinamicInvoc = null;
            }
        }
    }
}
