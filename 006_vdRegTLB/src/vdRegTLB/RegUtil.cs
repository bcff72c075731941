/*
 * Registers and unregisters COM type libraries, native COM servers and .NET assemblies, through
 * P/Invoke into ole32, oleaut32 and kernel32 and through the framework's RegistrationServices and
 * TypeLibConverter. Each public registration method first resolves its file name with FindFile
 * against a semicolon-separated list of folders. Progress and errors go to Console.Out instead of
 * being thrown. The combined assembly methods register the .tlb before the assembly and unregister
 * in the reverse order. When a .tlb is exported from an assembly, ConversionEventHandler resolves
 * referenced assemblies by loading their existing .tlb files or exporting them in memory, which
 * can recurse through CreateAssemblyTLB.
 */
using System;
using System.IO;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Security.Permissions;

using Microsoft.Win32;

namespace vdRegTLB
{
    public static class RegUtil
    {
        #region Public Members
        /// <summary>
        /// Paired with OleUninitialize around each DllRegisterServer or DllUnregisterServer call,
        /// so the loaded server runs with OLE initialized on the calling thread.
        /// </summary>
        [DllImport("ole32.dll"
                  , CharSet = CharSet.Ansi
                  , ExactSpelling = false
                  , SetLastError = false
        )]
        private static extern int OleInitialize(IntPtr pvReserved);

        [DllImport("ole32.dll"
                 , CharSet = CharSet.Ansi
                 , ExactSpelling = false
                 , SetLastError = false
        )]
        private static extern void OleUninitialize();

        /// <summary>
        /// Export names in a DLL are ANSI strings, so the name is marshalled as ANSI regardless of
        /// platform.
        /// </summary>
        [DllImport("kernel32.dll"
                  , CharSet = CharSet.Ansi
        )]
        private static extern IntPtr GetProcAddress(IntPtr hModule, string lpProcName);

        [DllImport("kernel32.dll"
                  , CharSet = CharSet.Auto
                  , SetLastError = true)]
        private static extern IntPtr LoadLibrary(string libFilename);

        [DllImport("kernel32.dll"
                  , CharSet = CharSet.Auto
                  , SetLastError = true
        )]
        private static extern IntPtr FreeLibrary(IntPtr hModule);

        /// <summary>
        /// Values passed to LoadTypeLibEx. This code only uses REGKIND_NONE, which loads a library
        /// without writing registry entries so that registration can be done as a separate step.
        /// </summary>
        public enum REGKIND
        {
            REGKIND_DEFAULT = 0,
            REGKIND_REGISTER = 1,
            REGKIND_NONE = 2
        }
        /// <summary>
        /// PreserveSig = false on these oleaut32 imports turns a failing HRESULT into a thrown
        /// exception, which the callers catch and print.
        /// </summary>
        [DllImport("oleaut32.dll"
                  , CharSet = CharSet.Auto
                  , PreserveSig = false
                  , SetLastError = false
        )]
        private static extern int UnRegisterTypeLib(ref Guid libID, short wVerMajor, short wVerMinor, int lcid, System.Runtime.InteropServices.ComTypes.SYSKIND syskind);

        [DllImport("oleaut32.dll"
                  , CharSet = CharSet.Auto
                  , PreserveSig = false
                  , SetLastError = false
        )]
        private static extern int LoadTypeLibEx(string strTypeLibName, REGKIND regKind, out ITypeLib TypeLib);

        [DllImport("oleaut32.dll"
                  , CharSet = CharSet.Auto
                  , PreserveSig = false
                  , SetLastError = false
        )]
        private static extern int RegisterTypeLib(ITypeLib TypeLib, string szFullPath, string szHelpDirs);

        /// <summary>
        /// Imported by the IID of ICreateTypeLib so that an ITypeLib returned by TypeLibConverter
        /// can be cast to it. The members follow the interface's vtable order, and that order must
        /// be kept because SaveAllChanges, the last slot, is the member this code calls.
        /// </summary>
        [Guid("00020406-0000-0000-C000-000000000046")]
        [InterfaceType(ComInterfaceType.InterfaceIsIUnknown)]
        [ComImport, ComVisible(false)]
        public interface UCOMICreateITypeLib
        {
            /// <summary>
            ///  Creates a new type description within a type library.
            /// </summary>
            void CreateTypeInfo();

            /// <summary>
            ///  Sets the name of a type library.
            /// </summary>
            void SetName();

            /// <summary>
            /// Sets the major and minor version numbers of a type library.
            /// </summary>
            void SetVersion();

            /// <summary>
            /// Sets the GUID of a type library.
            /// </summary>
            void SetGuid();

            /// <summary>
            /// Sets a string describing a type library.
            /// </summary>
            void SetDocString();

            /// <summary>
            /// Sets the path and file name to an type library's help file.
            /// </summary>
            void SetHelpFileName();

            /// <summary>
            /// Sets a type library's help context identifier.
            /// </summary>
            void SetHelpContext();

            /// <summary>
            /// Sets the language of a type library.
            /// </summary>
            void SetLcid();

            /// <summary>
            /// Sets the library flags of a type library.
            /// </summary>
            void SetLibFlags();

            /// <summary>
            /// Saves changes made with this interface.
            /// </summary>
            void SaveAllChanges();
        }
        /// <summary>
        /// Notification sink passed to TypeLibConverter. The support path given to the constructor
        /// is the folder list ResolveRef searches when an exported assembly references another
        /// assembly.
        /// </summary>
        public class ConversionEventHandler : ITypeLibExporterNotifySink
        {
            private string mSupportPath = "";
            public ConversionEventHandler(string SupportPath)
            {
                mSupportPath = SupportPath;
            }
            /// <summary>
            /// NOTIF_TYPECONVERTED fires once per converted type, so skipping it leaves only the
            /// other event kinds, such as warnings and errors, on the console.
            /// </summary>
            public void ReportEvent(ExporterEventKind eventKind, int eventCode, string eventMsg)
            {
                // Just prints out the message for each event
                // that was reported.
                if (eventKind != ExporterEventKind.NOTIF_TYPECONVERTED)
                    Console.Out.WriteLine(eventMsg);
            }
            /// <summary>
            /// Returns the type library of the referenced assembly.
            /// </summary>
            /// <param name="asm"></param>
            public Object ResolveRef(Assembly asm)
            {

                // Both candidate names come from the referenced assembly's simple name: Bar gives
                // Bar.tlb and Bar.dll.
                string file = asm.GetName().Name;

                string aFile = file + ".tlb";                
                string file2 = file + ".dll";

                Console.Out.WriteLine("ResolveRef " + file2);

                // A ready .tlb in the support path wins. It is loaded with REGKIND_NONE, so
                // resolving a reference never registers it.
                string aFileFound = FindFile(aFile, mSupportPath);
                if (aFileFound != null)
                {
                    ITypeLib MyITypeLib = null;
                    LoadTypeLibEx(aFileFound, REGKIND.REGKIND_NONE, out MyITypeLib);
                    if (MyITypeLib != null)
                    {
                        Console.Out.WriteLine("ResolveRef Succeeded");
                       return MyITypeLib;               
                    }
                }

                // Otherwise the referenced assembly's .dll must be found, and its folder sets the
                // exported library's name: C:\libs\Bar.dll gives C:\libs\Bar.tlb.
                string file2Found = RegUtil.FindFile(file2, mSupportPath);
                if (file2Found == null)
                {
                    Console.Out.WriteLine("ResolveRef Failed <1>");
                    return null;
                }

                aFile = Path.GetDirectoryName(file2Found) + Path.DirectorySeparatorChar + file + ".tlb";
                // isResolved true keeps the exported library in memory without SaveAllChanges. The
                // call builds a new handler, so references of the referenced assembly are resolved
                // the same way.
                object iReturn = RegUtil.CreateAssemblyTLB(asm, aFile, mSupportPath, true);

                Console.Out.WriteLine("ResolveRef " + (iReturn == null ? "Failed" : "Succeeded") + " <1>");
                return iReturn;
            }
        }
        /// <summary>
        /// Under HKEY_CLASSES_ROOT\TypeLib\{guid}, deletes each version subkey whose 0\win32
        /// default value names a file that no longer exists. Nothing changes when the key is
        /// missing or holds only one version, and a version without a win32 string value is kept.
        /// </summary>
        public static void FixRegistryTypeLib(string guid)
        {
            RegistryKey rKey = Registry.ClassesRoot.OpenSubKey("TypeLib\\" + guid, true);
            if (rKey == null)
                return;
            string[] versionKeys = rKey.GetSubKeyNames();
            if (versionKeys != null && versionKeys.Length > 1)
            {
                // Looking for the missing files
                foreach (string versionKey in versionKeys)
                {
                    RegistryKey vKey = rKey.OpenSubKey(versionKey + "\\0\\win32");
                    if (vKey != null)
                    {
                        bool delete = false;
                        string file = vKey.GetValue("") as string;
                        if (file != null)
                        {
                            if (!File.Exists(file))
                            {
                                delete = true;
                            }
                        }
                        vKey.Close();

                        if (delete)
                            rKey.DeleteSubKeyTree(versionKey);
                    }
                }
            }
            rKey.Close();
        }
        /// <summary>
        /// Only the file-name part of filename is joined to npath, so any folder in filename is
        /// ignored. Returns the full path when that file exists. An empty or null npath, a path
        /// FileInfo rejects (the exception is swallowed), or a missing file give null.
        /// </summary>
        private static string GetValidPathName(string filename, string npath)
        {
            FileInfo fi = null;
            if (npath == "" || npath == null)
                return null;
            try
            {
                fi = new FileInfo(npath + System.IO.Path.DirectorySeparatorChar + System.IO.Path.GetFileName(filename));
            }
            catch
            {
            }
            if (fi != null && fi.Exists)
                return fi.FullName;
            return null;
        }
        /// <summary>
        /// Returns the first existing match, trying the trimmed entries of SupportPath in order;
        /// empty entries from doubled or leading separators are dropped. If splitting leaves no
        /// entry at all, the whole string is tried as one folder. A null SupportPath throws at
        /// Split.
        /// </summary>
        public static string FindFile(string filename, string SupportPath)
        {
            string filefound = null;
            string[] listOfSupportPath = SupportPath.Split(new char[] { ';' }, StringSplitOptions.RemoveEmptyEntries);
            if (listOfSupportPath != null && listOfSupportPath.GetLength(0) > 0)
            {
                foreach (string path in listOfSupportPath)
                {
                    filefound = GetValidPathName(filename, path.Trim());
                    if (filefound != null)
                        return filefound;
                }
            }
            else
            {
                filefound = GetValidPathName(filename, SupportPath);
                if (filefound != null)
                    return filefound;
            }

            Console.Out.WriteLine("FindFile " + filename + " Failed: ");
            return null;

        }
        /// <summary>
        /// Loads the found file with Assembly.LoadFrom and registers its COM-visible types;
        /// codebase true adds SetCodeBase so the registry records the file's location. Returns
        /// false when the file is missing, loading fails or an exception occurs, and otherwise the
        /// RegistrationServices result.
        /// </summary>
        public static bool RegisterAssembly(string filename, bool codebase, string SupportPath)
        {
            bool bReturn = false;

            string sFilename = FindFile(filename, SupportPath);
            if (sFilename == null)
            {
                Console.Out.WriteLine("RegisterAssembly Failed " + filename + " File not found");
                return false;
            }
            string str = string.Format("RegisterAssembly : codebase = {0} FileName = {1}",
                                                            (object)(codebase),
                                                            (object)sFilename);
            Console.Out.WriteLine(str);

            try
            {
                Assembly assembly = Assembly.LoadFrom(sFilename);
                if (assembly != null)
                {
                    RegistrationServices aRegistration = new RegistrationServices();
                    bReturn = aRegistration.RegisterAssembly(assembly,
                        (codebase) ? AssemblyRegistrationFlags.SetCodeBase : AssemblyRegistrationFlags.None);

                }
                else
                    Console.Out.WriteLine("Assembly can not be loaded.");
            }
            catch (Exception ex)
            {
                Console.Out.WriteLine("RegisterAssembly Failed " + ex.Message);
            }
            return bReturn;
        }
        /// <summary>
        /// Exports asm to a 32-bit type library at filename. With isResolved false the library is
        /// written to disk through SaveAllChanges, while ResolveRef passes true and only needs the
        /// in-memory ITypeLib. Exceptions are printed, and the result is null if the conversion
        /// itself threw.
        /// </summary>
        private static ITypeLib CreateAssemblyTLB(Assembly asm, string filename, string SupportPath, bool isResolved)
        {
            ITypeLib itl = null;
            try
            {
                ConversionEventHandler eventHandler = new ConversionEventHandler(SupportPath);
                TypeLibConverter tlbConv = new TypeLibConverter();
                itl = (ITypeLib)tlbConv.ConvertAssemblyToTypeLib(
                                                    asm,
                                                    filename,
                                                    TypeLibExporterFlags.ExportAs32Bit,
                                                    eventHandler);
                if (itl != null)
                {
                    if (isResolved == false)
                    {
                        Console.Out.WriteLine("CreateAssemblyTLB SaveAllChanges for " + filename);
                        ((UCOMICreateITypeLib)itl).SaveAllChanges();
                    }
                }
            }
            catch (Exception ex)
            {
                Console.Out.WriteLine("CreateAssemblyTLB Failed " + ex.Message);
            }
            return itl;
        }

        /// <summary>
        /// Public wrapper that finds and loads an assembly and writes its exported .tlb to disk. It
        /// returns true only when an ITypeLib came back.
        /// </summary>
        public static bool CreateAssemblyTLB(string filename, string SupportPath)
        {
            string sFilename = FindFile(filename, SupportPath);
            if (sFilename == null)
            {
                Console.Out.WriteLine("CreateAssemblyTLB Failed " + filename + " File not found");
                return false;
            }

            string str = string.Format("CreateAssemblyTLB : FileName = {0}",
                                                            (object)sFilename
                                                            );
            Console.Out.WriteLine(str);

            try
            {
                Assembly assembly = Assembly.LoadFrom(sFilename);
                if (assembly != null)
                {
                    // The .tlb goes beside the assembly with the same base name: C:\bin\foo.dll
                    // becomes C:\bin\foo.tlb.
                    sFilename = Path.GetDirectoryName(sFilename)
                        + Path.DirectorySeparatorChar
                        + Path.GetFileNameWithoutExtension(sFilename) + ".tlb";
                    ITypeLib itl = CreateAssemblyTLB(assembly, sFilename, SupportPath, false);
                    if (itl != null)
                        return true;
                }
                else
                    Console.Out.WriteLine("Assembly can not be loaded.");
            }
            catch (Exception ex)
            {
                Console.Out.WriteLine("CreateAssemblyTLB Failed " + ex.Message);
            }

            return false;
        }

        /// <summary>
        /// Unregisters the assembly's COM types. Only when that returns true and removeTlb is set
        /// is the matching .tlb beside it deleted. A failed delete is printed, but the method still
        /// returns true.
        /// </summary>
        public static bool UnRegisterAssembly(string filename, bool removeTlb, string SupportPath)
        {
            string sFilename = FindFile(filename, SupportPath);
            if (sFilename == null)
            {
                Console.Out.WriteLine("Failed UnRegistering assebly " + filename + " File not found");
                return false;
            }
            Console.Out.WriteLine("UnRegistering assebly " + sFilename);
            try
            {
                Assembly assembly = Assembly.LoadFrom(sFilename);
                if (assembly != null)
                {
                    RegistrationServices aRegistration = new RegistrationServices();
                    if (aRegistration.UnregisterAssembly(assembly))
                    {
                        sFilename = Path.GetDirectoryName(sFilename)
                        + Path.DirectorySeparatorChar
                        + Path.GetFileNameWithoutExtension(sFilename) + ".tlb";
                        if (removeTlb)
                        {
                            try
                            {
                                File.Delete(sFilename);
                            }
                            catch (Exception ex)
                            {
                                Console.Out.WriteLine("UnRegistering Failed " + ex.Message);
                            }
                        }
                        return true;
                    }
                }
            }
            catch (Exception ex)
            {
                Console.Out.WriteLine("UnRegistering Failed " + ex.Message);
            }

            return false;
        }
        /// <summary>
        /// Loads the library without registering it, then registers it with its full path and its
        /// own folder as the help directory. A missing file or a thrown HRESULT returns false.
        /// </summary>
        public static bool RegisterTLB(string tlbname, string SupportPath)
        {
            string sFilename = FindFile(tlbname, SupportPath);
            if (sFilename == null)
            {
                Console.Out.WriteLine("Failed Registering Type library " + tlbname);
                return false;
            }
            Console.Out.WriteLine("Registering Type library " + sFilename);
            int hr = -1;
            try
            {
                ITypeLib itl = null;
                hr = LoadTypeLibEx(sFilename, REGKIND.REGKIND_NONE, out itl);
                if (itl != null)
                {
                    hr = RegisterTypeLib(itl, sFilename, Path.GetDirectoryName(sFilename));
                    if (hr == 0)
                        return true;
                }
            }
            catch (Exception ex)
            {
                Console.Out.WriteLine("RegisterTLB Failed " + ex.Message);
            }

            return false;
        }

        public static bool UnRegisterTLB(string tlbname, string SupportPath)
        {
            string sFilename = FindFile(tlbname, SupportPath);
            if (sFilename == null)
            {
                Console.Out.WriteLine("Failed UnRegistering Type library " + tlbname);
                return false;
            }
            Console.Out.WriteLine("UnRegistering Type library " + sFilename);

            bool bReturn = false;
            int hr = -1;
            ITypeLib itl = null;
            IntPtr Ptr = IntPtr.Zero;
            try
            {
                // The library's own attributes (GUID, version, LCID, SYSKIND) identify which
                // registration to remove, so the file must be the same library that was
                // registered.
                hr = LoadTypeLibEx(sFilename, REGKIND.REGKIND_NONE, out itl);
                if (itl != null)
                {
                    itl.GetLibAttr(out Ptr);
                    if (Ptr != IntPtr.Zero)
                    {
                        // The TYPELIBATTR is copied into a managed struct here, before the finally
                        // block hands the native pointer back through ReleaseTLibAttr.
                        System.Runtime.InteropServices.ComTypes.TYPELIBATTR  attr = (System.Runtime.InteropServices.ComTypes.TYPELIBATTR)Marshal.PtrToStructure(Ptr, typeof(System.Runtime.InteropServices.ComTypes.TYPELIBATTR));
                        hr = UnRegisterTypeLib(ref attr.guid, attr.wMajorVerNum, attr.wMinorVerNum, attr.lcid, attr.syskind);
                        if (hr == 0)
                            bReturn = true;
                    }
                }
            }
            catch (Exception ex)
            {
                Console.Out.WriteLine("UnRegisterTLB Failed " + ex.Message);
            }
            finally
            {
                // Runs on success and on exception, and releases the attribute block only when
                // GetLibAttr returned one.
                if (Ptr != System.IntPtr.Zero)
                    itl.ReleaseTLibAttr(Ptr);
            }
            return bReturn;
        }


        /// <summary>
        /// Matches the parameterless, HRESULT-returning DllRegisterServer export so that the
        /// function pointer can be called through GetDelegateForFunctionPointer.
        /// </summary>
        private delegate int DllRegisterServerDelegate();

        private delegate int DllUnRegisterServerDelegate();
        /// <summary>
        /// http://stackoverflow.com/questions/434237/calling-regsvr32-from-net-and-or-handling-the-com-as-cli-plugins
        ///  * call OleInitialize()
        /// * call GetProcAddress(...,"DllRegisterServer");
        /// * Cast the ring the address returned to a delegate
        /// * call the function
        /// * call FreeLibrary
        /// * call OleUninitialize
        /// </summary>
        /// <param name="tlbname"></param>
        /// <returns></returns>
        public static bool RegisterServer(string tlbname, string SupportPath)
        {
            int hr = -1;

            string sFilename = FindFile(tlbname, SupportPath);
            if (sFilename == null)
            {
                Console.Out.WriteLine("Failed DllRegisterServer " + tlbname);
                return false;
            }

            Console.Out.WriteLine("DllRegisterServer " + sFilename);

            OleInitialize(System.IntPtr.Zero);
            try
            {
                IntPtr morikatu = IntPtr.Zero;

                // morikatu holds the module handle. A zero handle means the file could not be
                // loaded, and the method returns false.
                morikatu = LoadLibrary(sFilename);

                if (morikatu == System.IntPtr.Zero)
                    return false;

                // kotona holds the export's address. A missing export leaves hr at -1, so the
                // method returns false.
                IntPtr kotona = GetProcAddress(morikatu, "DllRegisterServer");
                if (kotona != IntPtr.Zero)
                {
                    DllRegisterServerDelegate dllRegisterServerDelegate = Marshal.GetDelegateForFunctionPointer(kotona, typeof(DllRegisterServerDelegate)) as DllRegisterServerDelegate;
                    if (dllRegisterServerDelegate != null)
                    {
                        hr = dllRegisterServerDelegate();
                    }
                }
                FreeLibrary(morikatu);
            }
            catch (Exception ex)
            {
                Console.Out.WriteLine("RegisterServer Failed " + ex.Message);
            }
            OleUninitialize();
            // Success only when DllRegisterServer returned S_OK (0); S_FALSE or any error counts
            // as failure.
            return (hr == 0);
        }

        /// <summary>
        /// http://stackoverflow.com/questions/434237/calling-regsvr32-from-net-and-or-handling-the-com-as-cli-plugins
        /// Similar
        /// </summary>
        /// <param name="tlbname"></param>
        /// <returns></returns>
        public static bool UnRegisterServer(string tlbname, string SupportPath)
        {
            int hr = -1;

            string sFilename = FindFile(tlbname, SupportPath);
            if (sFilename == null)
            {
                Console.Out.WriteLine("Failed UnDllRegisterServer " + tlbname);
                return false;
            }

            Console.Out.WriteLine("UnDllRegisterServer " + sFilename);
            OleInitialize(System.IntPtr.Zero);
            try
            {
                IntPtr morikatu = IntPtr.Zero;

                morikatu = LoadLibrary(sFilename);
                if (morikatu == System.IntPtr.Zero)
                    return false;
                
                // The export is named DllUnregisterServer with a lower-case r, unlike the
                // delegate's name, and GetProcAddress matches the name exactly.
                IntPtr kotona = GetProcAddress(morikatu, "DllUnregisterServer");
                if (kotona != IntPtr.Zero)
                {
                    DllUnRegisterServerDelegate dllUnRegisterServerDelegate = Marshal.GetDelegateForFunctionPointer(kotona, typeof(DllUnRegisterServerDelegate)) as DllUnRegisterServerDelegate;
                    if (dllUnRegisterServerDelegate != null)
                    {
                        hr = dllUnRegisterServerDelegate();
                    }
                }
                FreeLibrary(morikatu);
            }
            catch (Exception ex)
            {
                Console.Out.WriteLine("UnRegisterServer Failed " + ex.Message);
            }

            OleUninitialize();
            return (hr == 0);
        }

        /// <summary>
        /// Strips the folder and extension, then searches for &lt;name&gt;.dll and &lt;name&gt;.tlb
        /// in supportPath plus the given file's full folder, so C:\bin\foo.dll adds C:\bin\. The
        /// assembly is unregistered first and its .tlb file is kept. The type library is
        /// unregistered only if that step succeeded.
        /// </summary>
        public static bool UnRegisterAssemblyAndTLB(string _AsseblySingleFileName, string supportPath)
        {
            bool bReturn = false;
            string extFilename = System.IO.Path.GetFileNameWithoutExtension(_AsseblySingleFileName);
            string vSupportPath = supportPath;
            vSupportPath += ";";
            vSupportPath += System.IO.Path.GetFullPath(System.IO.Path.GetDirectoryName(_AsseblySingleFileName) + "\\");

            bReturn = RegUtil.UnRegisterAssembly(extFilename + ".dll", false, vSupportPath);

            if (bReturn)
            {
                bReturn = RegUtil.UnRegisterTLB(extFilename + ".tlb", vSupportPath);
            }
            return bReturn;
        }
        /// <summary>
        /// Reverse order of UnRegisterAssemblyAndTLB: the existing &lt;name&gt;.tlb is registered
        /// first, and only then the assembly, with SetCodeBase. The .tlb is looked up, not
        /// exported, so it must already exist in one of the searched folders.
        /// </summary>
        public static bool RegisterAssemblyAndTLB(string _AsseblySingleFileName, string supportPath)
        {
            bool bReturn = false;
            string extFilename = System.IO.Path.GetFileNameWithoutExtension(_AsseblySingleFileName);
            string vSupportPath = supportPath;
            vSupportPath += ";";
            vSupportPath += System.IO.Path.GetFullPath(System.IO.Path.GetDirectoryName(_AsseblySingleFileName) + "\\");
            bReturn = RegUtil.RegisterTLB(extFilename + ".tlb", vSupportPath);

            if (bReturn)
            {
                bReturn = RegUtil.RegisterAssembly(extFilename + ".dll", true, vSupportPath);
            }
            return bReturn;
        }

        #endregion Public Members


        #region Console extensions
        /// <summary> 
        /// Redirects the console output to the given TextWriter and returns the previous one. 
        /// </summary> 
        /// <param name="writer">The new console output</param> 
        public static TextWriter SetConsoleWriter(TextWriter writer)
        {
            // Captured before SetOut so that the caller can restore the original writer with a
            // second call.
            TextWriter oldOut = System.Console.Out;
            System.Console.SetOut(writer);
            return oldOut;
        }
        #endregion
    }
}
