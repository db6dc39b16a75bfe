// Starts the built programs of the program folder bin/ under mono, as their users do.
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;

namespace OBLEVIO.Tests
{
    internal static class ProgramFolder
    {
        internal static string Root
        {
            get
            {
                string dir = AppDomain.CurrentDomain.BaseDirectory;
                while (!File.Exists(Path.Combine(dir, "TripCon.sln")))
                {
                    dir = Path.GetDirectoryName(dir.TrimEnd(Path.DirectorySeparatorChar));
                }
                return dir;
            }
        }

        internal static string Bin => Path.Combine(Root, "bin");

        internal static Process Start(string exe, string args, string workDir, IDictionary<string, string> env = null)
        {
            var info = new ProcessStartInfo("mono", "\"" + exe + "\" " + args)
            {
                UseShellExecute = false,
                WorkingDirectory = workDir,
                RedirectStandardOutput = true,
                RedirectStandardError = true,
            };
            if (env != null)
            {
                foreach (var kv in env) info.EnvironmentVariables[kv.Key] = kv.Value;
            }
            var p = Process.Start(info);
            p.OutputDataReceived += (s, e) => { };
            p.ErrorDataReceived += (s, e) => { };
            p.BeginOutputReadLine();
            p.BeginErrorReadLine();
            return p;
        }

        internal static string TempDir()
        {
            string dir = Path.Combine(Path.GetTempPath(), "tc-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(dir);
            return dir;
        }
    }
}
