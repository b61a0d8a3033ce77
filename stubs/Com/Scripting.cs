/*
 * Stand-in for the Scripting runtime's FileSystemObject (COM "Scripting.FileSystemObject", scrrun.dll),
 * with the members that 003 calls (kenshin2.vb, kenshin.section7.vb, kenshin_zip.vb,
 * kenshin_xmlcheck.vb, kenshinMessage.vb, kenshin_util.vb, Henrei.vb, Recdn.vb OutputFukuhon, the 副本 step of
 * FDoutSeikyuMonth.vb and FDoutMonths.vb).
 * Paths are Windows paths: backslashes, drive letters and names in any case. Mono's File.Exists,
 * Directory.Exists and Directory.GetFiles take neither backslashes nor other cases, so each path is turned
 * into its Linux form first; a drive letter is a folder "X:" in the current folder, and C: may be a link
 * to /.
 * Text files are written in code page 932, the ANSI code page of Japanese Windows.
 */
using System;
using System.Collections;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text;

namespace Scripting
{
    [ProgId("Scripting.FileSystemObject")]
    public class FileSystemObject
    {
        internal static readonly Encoding Ansi = Encoding.GetEncoding(932);

        /// <summary>The path with '/' for '\\', each name in the case that it has on disk.</summary>
        internal static string Local(string path)
        {
            string local = path.Replace('\\', '/');
            if (local.Length > 1 && local.EndsWith("/"))
                return Local(local.TrimEnd('/')) + "/";
            string name = System.IO.Path.GetFileName(local);
            if (name == "" || System.IO.File.Exists(local) || Directory.Exists(local))
                return local;
            string folder = Local(System.IO.Path.GetDirectoryName(local));
            string search = folder == "" ? "." : folder;
            if (Directory.Exists(search))
                name = Directory.GetFileSystemEntries(search).Select(System.IO.Path.GetFileName)
                    .FirstOrDefault(n => string.Equals(n, name, StringComparison.OrdinalIgnoreCase)) ?? name;
            return System.IO.Path.Combine(folder, name);
        }

        public bool FileExists(string FileSpec) => System.IO.File.Exists(Local(FileSpec));

        public bool FolderExists(string FolderSpec) => Directory.Exists(Local(FolderSpec));

        /// <summary>The full path, without a trailing separator.</summary>
        public string GetAbsolutePathName(string Path)
        {
            string full = System.IO.Path.GetFullPath(Local(Path));
            return full.Length > 1 ? full.TrimEnd('/') : full;
        }

        /// <summary>The last name of the path ("" for a drive or a root).</summary>
        public string GetFileName(string Path)
        {
            string path = Path.TrimEnd('\\', '/');
            return path.Substring(path.LastIndexOfAny(new[] { '\\', '/', ':' }) + 1);
        }

        /// <summary>"X:" for a path on drive X, else "".</summary>
        public string GetDriveName(string Path) =>
            Path.Length >= 2 && Path[1] == ':' && char.IsLetter(Path[0]) ? Path.Substring(0, 2) : "";

        public Drive GetDrive(string DriveSpec)
        {
            string name = DriveSpec.Substring(0, Math.Min(2, DriveSpec.Length)).ToUpperInvariant();
            if (name.Length < 2 || name[1] != ':' || !Directory.Exists(Local(name)))
                throw new DriveNotFoundException("Device unavailable: " + DriveSpec);
            return new Drive(Local(name));
        }

        /// <summary>The drives by name: Drives("A:") is GetDrive("A:").</summary>
        public Drives Drives => new Drives(this);

        public Folder GetFolder(string FolderPath)
        {
            if (!Directory.Exists(Local(FolderPath)))
                throw new DirectoryNotFoundException("Path not found: " + FolderPath);
            return new Folder(GetAbsolutePathName(FolderPath));
        }

        /// <summary>Deletes the folder and everything in it.</summary>
        public void DeleteFolder(string FolderSpec, bool Force = false) => Directory.Delete(Local(FolderSpec), true);

        public void DeleteFile(string FileSpec, bool Force = false)
        {
            if (!System.IO.File.Exists(Local(FileSpec)))
                throw new FileNotFoundException("File not found", FileSpec);
            System.IO.File.Delete(Local(FileSpec));
        }

        public TextStream CreateTextFile(string FileName, bool Overwrite = true, bool Unicode = false) =>
            new TextStream(new FileStream(Local(FileName), Overwrite ? FileMode.Create : FileMode.CreateNew, FileAccess.Write));

        /// <summary>IOMode 8 (ForAppending), as the callers open it: with Create True a missing file is made, without it the file must exist.</summary>
        public TextStream OpenTextFile(string FileName, int IOMode = 1, bool Create = false, int Format = 0) =>
            new TextStream(new FileStream(Local(FileName), Create ? FileMode.Append : FileMode.Open, FileAccess.Write));
    }

    public class Drives
    {
        readonly FileSystemObject fso;

        internal Drives(FileSystemObject fso) { this.fso = fso; }

        public Drive this[string Key] => fso.GetDrive(Key);
    }

    public class Drive
    {
        readonly string name;

        internal Drive(string name) { this.name = name; }

        /// <summary>1 (removable) for a drive-letter folder; 2 (fixed) for a link such as C: -> /.</summary>
        public int DriveType =>
            (new DirectoryInfo(name).Attributes & FileAttributes.ReparsePoint) != 0 ? 2 : 1;
    }

    public class Folder
    {
        readonly string path;

        internal Folder(string path) { this.path = path; }

        public string Name => System.IO.Path.GetFileName(path);

        public string Path => path;

        public Files Files => new Files(path);
    }

    /// <summary>The files of a folder, in name order as NTFS lists them.</summary>
    public class Files : IEnumerable
    {
        readonly File[] files;

        internal Files(string folder)
        {
            files = Directory.GetFiles(folder).OrderBy(f => System.IO.Path.GetFileName(f).ToUpperInvariant(), StringComparer.Ordinal)
                .Select(f => new File(f)).ToArray();
        }

        public int Count => files.Length;

        public IEnumerator GetEnumerator() => files.GetEnumerator();
    }

    public class File
    {
        readonly string path;

        internal File(string path) { this.path = path; }

        public string Name => System.IO.Path.GetFileName(path);

        public string Path => path;
    }

    public class TextStream
    {
        readonly Stream stream;

        internal TextStream(Stream stream) { this.stream = stream; }

        public void Write(string Text)
        {
            byte[] bytes = FileSystemObject.Ansi.GetBytes(Text);
            stream.Write(bytes, 0, bytes.Length);
        }

        public void WriteLine(string Text = "") => Write(Text + "\r\n");

        public void Close() => stream.Close();
    }
}
