/*
 * Stand-in for the Windows shell's COM object "Shell.Application" (shell32.dll) as
 * 003 uses it to zip a folder (kenshin_zip.vb MakeKenshinZipArchive): NameSpace(path) gives the folder, or
 * the zip file as a folder (Nothing when neither exists); Items.Count counts what the zip holds; CopyHere puts
 * a folder (with everything in it, under its own name) into the zip. A zip file is read and written
 * through System.IO.Compression; the caller first writes an empty zip (its 22-byte end record) and then
 * copies the folder into it. The copy is done when CopyHere returns.
 */
using System;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Runtime.InteropServices;

namespace Shell32
{
    [ProgId("Shell.Application")]
    public class Shell
    {
        public Folder NameSpace(object vDir)
        {
            string path = Scripting.FileSystemObject.Local(Convert.ToString(vDir));
            if (Directory.Exists(path)) return new Folder(Path.GetFullPath(path), false);
            if (File.Exists(path) && path.EndsWith(".zip", StringComparison.OrdinalIgnoreCase))
                return new Folder(Path.GetFullPath(path), true);
            return null;
        }
    }

    /// <summary>A folder of the file system, or a zip file seen as a folder.</summary>
    public class Folder
    {
        readonly string path;
        readonly bool zip;

        internal Folder(string path, bool zip)
        {
            this.path = path.TrimEnd('/');
            this.zip = zip;
        }

        /// <summary>What the zip holds at its top.</summary>
        public FolderItems Items()
        {
            using (ZipArchive archive = ZipFile.OpenRead(path))
                return new FolderItems(archive.Entries.Select(e => e.FullName.Split('/')[0]).Distinct().Count());
        }

        /// <summary>Puts the folder vItem (from NameSpace), with everything in it, into this zip under its name.</summary>
        public void CopyHere(object vItem)
        {
            if (!zip) throw new NotSupportedException("CopyHere copies into a zip file only");
            string source = ((Folder)vItem).path;
            string parent = Path.GetDirectoryName(source);
            using (ZipArchive archive = ZipFile.Open(path, ZipArchiveMode.Update))
            {
                foreach (string dir in new[] { source }.Concat(Directory.GetDirectories(source, "*", SearchOption.AllDirectories)))
                    archive.CreateEntry(dir.Substring(parent.Length + 1) + "/");
                foreach (string file in Directory.GetFiles(source, "*", SearchOption.AllDirectories))
                    archive.CreateEntryFromFile(file, file.Substring(parent.Length + 1), CompressionLevel.Optimal);
            }
        }
    }

    public class FolderItems
    {
        internal FolderItems(int count) { Count = count; }

        public int Count { get; }
    }
}
