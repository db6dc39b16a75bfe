// Dev-time tool: writes the blank placeholder resources TripCon (038) loads, under the exact names its
// code loads them by. The first commit holds no .resx or image file, so every image is blank.
// Build and run from the repository root (Mono):
//   mcs -r:System.Windows.Forms -r:System.Drawing -out:/tmp/MakeResources.exe 038_TripCon/resgen/MakeResources.cs
//   mono /tmp/MakeResources.exe 038_TripCon/src
// Output: 038_TripCon/src/Resources/*.resources (form resources, My.Resources) and the embedded .bmp/.png files.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Resources;
using System.Text.RegularExpressions;
using System.Windows.Forms;

class MakeResources
{
    static Bitmap Blank(int w, int h)
    {
        var bmp = new Bitmap(w, h, PixelFormat.Format32bppArgb);
        using (var g = Graphics.FromImage(bmp)) g.Clear(Color.White);
        return bmp;
    }

    // A 16x16 32-bit icon (ICONDIR + BITMAPINFOHEADER + pixels + AND mask), all white.
    static Icon BlankIcon()
    {
        var ms = new MemoryStream();
        var w = new BinaryWriter(ms);
        int size = 16, xor = size * size * 4, and = size * 4;
        w.Write((short)0); w.Write((short)1); w.Write((short)1);
        w.Write((byte)size); w.Write((byte)size); w.Write((byte)0); w.Write((byte)0);
        w.Write((short)1); w.Write((short)32); w.Write(40 + xor + and); w.Write(22);
        w.Write(40); w.Write(size); w.Write(size * 2); w.Write((short)1); w.Write((short)32);
        w.Write(0); w.Write(xor + and); w.Write(0); w.Write(0); w.Write(0); w.Write(0);
        for (int i = 0; i < size * size; i++) w.Write(unchecked((int)0xFFFFFFFF));
        w.Write(new byte[and]);
        ms.Position = 0;
        return new Icon(ms);
    }

    static void Main(string[] args)
    {
        string src = args.Length > 0 ? args[0] : "038_TripCon/src";
        string outDir = Path.Combine(src, "Resources");
        Directory.CreateDirectory(outDir);
        var all = Directory.GetFiles(src, "*.vb", SearchOption.AllDirectories);
        var perClass = new SortedDictionary<string, SortedDictionary<string, object>>();

        foreach (var file in all)
        {
            string text = File.ReadAllText(file);
            var rm = Regex.Match(text, @"ComponentResourceManager\(GetType\((\w+)\)\)");
            if (!rm.Success) continue;
            string cls = rm.Groups[1].Value;
            if (!perClass.ContainsKey(cls)) perClass[cls] = new SortedDictionary<string, object>();
            var res = perClass[cls];
            // Images of each ImageList, indexed by SetKeyName in the designer and by number in the code.
            foreach (Match m in Regex.Matches(text, @"resources\.GetObject\(""([^""]+)""\),\s*([\w\.\(\) ]+?)\)\s*$", RegexOptions.Multiline))
            {
                string key = m.Groups[1].Value, type = m.Groups[2].Value;
                if (type.EndsWith("ImageListStreamer"))
                {
                    string list = key.Substring(0, key.IndexOf('.'));
                    int count = 0;
                    foreach (Match k in Regex.Matches(text, Regex.Escape(list) + @"\.Images\.SetKeyName\((\d+),\s*""([^""]*)""\)"))
                        count = Math.Max(count, int.Parse(k.Groups[1].Value) + 1);
                    string baseName = Path.GetFileName(file).Split('.')[0];
                    foreach (var other in all.Where(f => Path.GetFileName(f).Split('.')[0] == baseName))
                        foreach (Match k in Regex.Matches(File.ReadAllText(other), Regex.Escape(list) + @"\.Images(?:\.Item)?\((\d+)\)"))
                            count = Math.Max(count, int.Parse(k.Groups[1].Value) + 1);
                    var il = new ImageList();
                    il.ColorDepth = ColorDepth.Depth32Bit;
                    il.ImageSize = new Size(16, 16);
                    for (int i = 0; i < Math.Max(count, 1); i++) il.Images.Add(Blank(16, 16));
                    var stream = il.ImageStream;
                    // Mono's streamer made from a live ImageList leaves its image size and images unset,
                    // and then cannot serialize itself: give it the list's size and images.
                    var flags = BindingFlags.NonPublic | BindingFlags.Instance;
                    typeof(ImageListStreamer).GetField("image_size", flags).SetValue(stream, il.ImageSize);
                    typeof(ImageListStreamer).GetField("images", flags).SetValue(stream, il.Images.Cast<Image>().ToArray());
                    res[key] = stream;
                    Console.WriteLine("{0}: {1} = {2} images", cls, key, count);
                }
                else if (type.EndsWith("Icon")) res[key] = BlankIcon();
                else if (type.EndsWith("Image") || type.EndsWith("Bitmap")) res[key] = Blank(16, 16);
                else if (type.EndsWith("AxHost.State")) res[key] = new AxHost.State(new MemoryStream(new byte[0]), 1, false, null);
                else if (type.Contains("List(Of System.IO.MemoryStream)")) res[key] = new List<MemoryStream>();
                else if (type.EndsWith("IList")) res[key] = new ArrayList();
                else throw new Exception("unknown resource type " + type + " in " + file);
            }
            foreach (Match m in Regex.Matches(text, @"resources\.GetString\(""([^""]+)""\)"))
                res[m.Groups[1].Value] = string.Empty;
        }
        // The ActiveX state frmMain.InitFormAndMenus loads for its MxPEG control.
        perClass["frmMain"]["ax_MxPEG.OcxState"] = new AxHost.State(new MemoryStream(new byte[0]), 1, false, null);

        foreach (var kv in perClass)
        {
            using (var w = new ResourceWriter(Path.Combine(outDir, "TripCon." + kv.Key + ".resources")))
                foreach (var r in kv.Value) w.AddResource(r.Key, r.Value);
        }

        // My.Resources ("TripCon.Resources"): the bitmaps Resources.Designer.vb reads.
        string designer = File.ReadAllText(Path.Combine(src, "My", "Resources", "Resources.Designer.vb"));
        using (var w = new ResourceWriter(Path.Combine(outDir, "TripCon.Resources.resources")))
            foreach (Match m in Regex.Matches(designer, @"GetObject\(""([^""]+)"""))
                w.AddResource(m.Groups[1].Value, Blank(16, 16));

        // Images the code reads from the assembly by name (Namespace & ".name").
        foreach (var name in new[] { "Error", "Frage", "segelboot", "motorboot", "achtung", "flag_To", "flag_TripOpen" })
            Blank(32, 32).Save(Path.Combine(outDir, name + ".bmp"), ImageFormat.Bmp);
        foreach (var name in new[] { "Autolog", "Between", "LogEntry", "Start", "Ziel" })
            Blank(16, 16).Save(Path.Combine(outDir, name + ".png"), ImageFormat.Png);
    }
}
