/*
 * Command-line entry point that registers or unregisters one COM component named on the command
 * line, choosing a RegUtil call by the file's extension. Main reads an instruction, a file name
 * and an optional extra search folder. It builds a semicolon-separated search path that ends with
 * the executable's folder. It switches the process's current directory to that folder while the
 * RegUtil call runs, and the call's boolean result decides the last line printed.
 */
using System;

using vdRegTLB;

namespace vdRegTLB
{
    class Program
    {
        /// <summary>
        /// Returns this executable's folder with a trailing separator. CodeBase is a file URI, so
        /// it goes through Uri.LocalPath to become a plain local path before its folder is taken.
        /// </summary>
        static string getApplicationDir()
        {
            System.Uri u = new System.Uri(typeof(Program).Assembly.GetName().CodeBase);
            return System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath(u.LocalPath)) + System.IO.Path.DirectorySeparatorChar;
        }

        /// <summary>
        /// Launches path + cmdname through the shell with a hidden window and blocks until it
        /// exits. Because path is concatenated directly, it needs a trailing separator such as the
        /// one getApplicationDir supplies. Start failures are printed, not thrown.
        /// </summary>
        static void runcmdcommand(string path, string cmdname, string parameters)
        {
            try
            {
                System.Diagnostics.ProcessStartInfo pi = new System.Diagnostics.ProcessStartInfo(path + cmdname, parameters);
                pi.WorkingDirectory = path;
                pi.UseShellExecute = true;
                pi.WindowStyle = System.Diagnostics.ProcessWindowStyle.Hidden;
  
                System.Diagnostics.Process p = System.Diagnostics.Process.Start(pi);
                p.WaitForExit();
            }
            catch (Exception ex)
            {
                Console.Out.WriteLine("Failed " + ex.Message);
            }
        }

        static void Main(string[] args)
        {
            // Eight-byte pointers mean the process runs as 64-bit. In that case .tlb and .ocx
            // files fall through every branch below, and the run reports failure.
            bool is64Bit = IntPtr.Size == 8;  

            string sParameters = "";
            bool retValue = false;
            string appPath = getApplicationDir();
            string currentpath = System.Environment.CurrentDirectory;
            // Relative paths resolved later, for example by Path.GetFullPath in RegUtil, resolve
            // against the executable's folder. The caller's directory is put back once
            // registration is done.
            System.Environment.CurrentDirectory = appPath;
            // Fewer than two arguments, or a blank instruction or file name, skip all work and
            // leave retValue false.
            if (args.Length >= 2)
                if (args[0] != null && args[1] != null)
                    if (args[0].Trim() != "" && args[1].Trim() != "")
                    {
                        string filename = args[1].Trim();
                        // Example: arguments -r, foo.dll, C:\libs with the executable in C:\app\
                        // give sParameters ";C:\libs;C:\app\". RegUtil.FindFile drops the empty
                        // leading entry.
                        if (args.Length > 2)
                        {
                            sParameters += ";";
                            sParameters += args[2].Trim();
                        }
                        sParameters += ";";
                        sParameters += appPath;
                        string instruction = args[0].Trim();
                        // StartsWith makes any instruction that begins with -r or -u count, such
                        // as -register or -U.
                        if (instruction.StartsWith("-r", StringComparison.InvariantCultureIgnoreCase))
                        {
                            if (!is64Bit && filename.EndsWith(".tlb", StringComparison.InvariantCultureIgnoreCase))
                                retValue = RegUtil.RegisterTLB(filename, sParameters);
                            else
                            if (!is64Bit && filename.EndsWith(".ocx", StringComparison.InvariantCultureIgnoreCase))
                                retValue = RegUtil.RegisterServer(filename, sParameters);
                            else
                            if (filename.EndsWith(".dll", StringComparison.InvariantCultureIgnoreCase))
                                retValue = RegUtil.RegisterAssemblyAndTLB(filename, sParameters);
                        }
                        else
                        if (instruction.StartsWith("-u", StringComparison.InvariantCultureIgnoreCase))
                        {
                            // In this branch each of the three extensions, .dll included, needs a
                            // 32-bit process.
                            if (!is64Bit && filename.EndsWith(".tlb", StringComparison.InvariantCultureIgnoreCase))
                                retValue = RegUtil.UnRegisterTLB(filename, sParameters);
                            else
                            if (!is64Bit && filename.EndsWith(".ocx", StringComparison.InvariantCultureIgnoreCase))
                                retValue = RegUtil.UnRegisterServer(filename, sParameters);
                            else
                            if (!is64Bit && filename.EndsWith(".dll", StringComparison.InvariantCultureIgnoreCase))
                                retValue = RegUtil.UnRegisterAssemblyAndTLB(filename, sParameters);
                        }
                    }
            System.Environment.CurrentDirectory = currentpath;
            // retValue stays false when no instruction or extension matched, so those cases also
            // print the failure line.
            if (retValue)
                Console.Out.WriteLine("OverAll Succeed.");
            else
                Console.Out.WriteLine("OverAll Failed.");
        }
    }
}
