// Stand-in for the Windows command net.exe, of which 021 ExInstApp uses "net share": there are no
// Windows shares on Linux, so the shares are kept as lines NAME=PATH in the file net-shares.txt beside
// this program and nothing is shared on the network.
//   net share NAME=PATH [/GRANT:who,FULL]   adds or replaces the share NAME
//   net share NAME /delete                  removes it (exit code 2 when there is none)
//   net share [NAME]                        lists the shares (or the share NAME)
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;

namespace Net
{
    internal static class Program
    {
        private static int Main(string[] args)
        {
            if (args.Length == 0 || !args[0].Equals("share", StringComparison.OrdinalIgnoreCase))
            {
                Console.Error.WriteLine("NET SHARE is the only command of this stand-in.");
                return 1;
            }
            string file = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "net-shares.txt");
            List<string> shares = File.Exists(file) ? File.ReadAllLines(file).ToList() : new List<string>();
            if (args.Length == 1)
            {
                shares.ForEach(Console.WriteLine);
                return 0;
            }
            string[] share = args[1].Split(new[] { '=' }, 2);
            bool delete = args.Skip(2).Any(a => a.Equals("/delete", StringComparison.OrdinalIgnoreCase));
            if (share.Length == 1 && !delete)
            {
                shares.Where(s => s.StartsWith(share[0] + "=", StringComparison.OrdinalIgnoreCase)).ToList().ForEach(Console.WriteLine);
                return 0;
            }
            int known = shares.RemoveAll(s => s.StartsWith(share[0] + "=", StringComparison.OrdinalIgnoreCase));
            if (share.Length == 2)
            {
                shares.Add(share[0] + "=" + share[1]);
            }
            else if (known == 0)
            {
                Console.Error.WriteLine("The share name " + share[0] + " does not exist.");
                return 2;
            }
            File.WriteAllLines(file, shares);
            Console.WriteLine("The command completed successfully.");
            return 0;
        }
    }
}
