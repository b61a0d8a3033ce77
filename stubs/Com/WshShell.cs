/*
 * Stand-in for the Windows Script Host shell object (COM "WScript.Shell", wshom.ocx, used through the
 * IWshRuntimeLibrary interop as WshShellClass / WshShortcut). Called members only:
 * CreateShortcut(path) gives the shortcut (.lnk) at that path, read when the file exists, with TargetPath and
 * WorkingDirectory to read and set, and Save to write it back.
 * The .lnk is the Shell Link binary format (MS-SHLLINK): the target comes from its LinkInfo (local base path,
 * or network share name, plus the common path suffix), the working folder from its string data. Save writes a
 * link without an item-ID list: LinkInfo with the target as its local base path (code page 932, as on Japanese
 * Windows), the working folder, and the description, arguments, icon, show command and hot key read before.
 */
using System;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;

namespace IWshRuntimeLibrary
{
    [ProgId("WScript.Shell")]
    public class WshShellClass
    {
        public object CreateShortcut(string PathLink)
        {
            return new WshShortcut(PathLink);
        }
    }

    public class WshShortcut
    {
        const uint HasLinkTargetIDList = 0x1, HasLinkInfo = 0x2, HasName = 0x4, HasRelativePath = 0x8,
            HasWorkingDir = 0x10, HasArguments = 0x20, HasIconLocation = 0x40, IsUnicode = 0x80;
        static readonly Guid LinkClsid = new Guid("00021401-0000-0000-C000-000000000046");
        static readonly Encoding Ansi = Encoding.GetEncoding(932);

        readonly string path;
        uint fileAttributes, showCommand = 1;
        int iconIndex;
        ushort hotKey;
        string description = "", arguments = "", iconLocation = "";

        public string TargetPath { get; set; } = "";
        public string WorkingDirectory { get; set; } = "";

        internal WshShortcut(string path)
        {
            this.path = path;
            if (File.Exists(path))
                Read(File.ReadAllBytes(path));
        }

        void Read(byte[] data)
        {
            using (var r = new BinaryReader(new MemoryStream(data)))
            {
                if (r.ReadUInt32() != 0x4C || new Guid(r.ReadBytes(16)) != LinkClsid)
                    throw new IOException("not a shell link: " + path);
                uint flags = r.ReadUInt32();
                fileAttributes = r.ReadUInt32();
                r.ReadBytes(24 + 4); // creation, access, write times; file size
                iconIndex = r.ReadInt32();
                showCommand = r.ReadUInt32();
                hotKey = r.ReadUInt16();
                r.ReadBytes(10);
                if ((flags & HasLinkTargetIDList) != 0)
                    r.ReadBytes(r.ReadUInt16());
                if ((flags & HasLinkInfo) != 0)
                {
                    long start = r.BaseStream.Position;
                    uint size = r.ReadUInt32();
                    TargetPath = LinkInfoTarget(data, (int)start);
                    r.BaseStream.Position = start + size;
                }
                bool unicode = (flags & IsUnicode) != 0;
                if ((flags & HasName) != 0) description = ReadString(r, unicode);
                if ((flags & HasRelativePath) != 0) ReadString(r, unicode);
                if ((flags & HasWorkingDir) != 0) WorkingDirectory = ReadString(r, unicode);
                if ((flags & HasArguments) != 0) arguments = ReadString(r, unicode);
                if ((flags & HasIconLocation) != 0) iconLocation = ReadString(r, unicode);
            }
        }

        static string LinkInfoTarget(byte[] data, int start)
        {
            uint linkInfoFlags = BitConverter.ToUInt32(data, start + 8);
            int localBasePath = BitConverter.ToInt32(data, start + 16);
            int networkLink = BitConverter.ToInt32(data, start + 20);
            int suffix = BitConverter.ToInt32(data, start + 24);
            string basePath = "";
            if ((linkInfoFlags & 1) != 0)
                basePath = AnsiZ(data, start + localBasePath);
            else if ((linkInfoFlags & 2) != 0)
                basePath = AnsiZ(data, start + networkLink + BitConverter.ToInt32(data, start + networkLink + 8));
            string rest = AnsiZ(data, start + suffix);
            if (rest != "" && basePath != "" && !basePath.EndsWith("\\"))
                basePath += "\\";
            return basePath + rest;
        }

        static string AnsiZ(byte[] data, int at)
        {
            int end = at;
            while (end < data.Length && data[end] != 0)
                end++;
            return Ansi.GetString(data, at, end - at);
        }

        static string ReadString(BinaryReader r, bool unicode)
        {
            int count = r.ReadUInt16();
            return unicode ? Encoding.Unicode.GetString(r.ReadBytes(count * 2)) : Ansi.GetString(r.ReadBytes(count));
        }

        public void Save()
        {
            uint flags = HasLinkInfo | IsUnicode;
            if (description != "") flags |= HasName;
            if (WorkingDirectory != "") flags |= HasWorkingDir;
            if (arguments != "") flags |= HasArguments;
            if (iconLocation != "") flags |= HasIconLocation;
            var ms = new MemoryStream();
            using (var w = new BinaryWriter(ms))
            {
                w.Write(0x4Cu);
                w.Write(LinkClsid.ToByteArray());
                w.Write(flags);
                w.Write(fileAttributes);
                w.Write(new byte[24]);
                w.Write(0u);
                w.Write(iconIndex);
                w.Write(showCommand);
                w.Write(hotKey);
                w.Write(new byte[10]);

                // LinkInfo: header, VolumeID (fixed disk, no label), local base path, empty suffix
                byte[] target = Ansi.GetBytes(TargetPath ?? "");
                const int headerSize = 0x1C, volumeIdSize = 0x11;
                int localBasePath = headerSize + volumeIdSize, suffix = localBasePath + target.Length + 1;
                w.Write(suffix + 1);
                w.Write(headerSize);
                w.Write(1u);
                w.Write(headerSize);
                w.Write(localBasePath);
                w.Write(0);
                w.Write(suffix);
                w.Write(volumeIdSize);
                w.Write(3u);
                w.Write(0u);
                w.Write(0x10u);
                w.Write((byte)0);
                w.Write(target);
                w.Write((byte)0);
                w.Write((byte)0);

                if (description != "") WriteString(w, description);
                if (WorkingDirectory != "") WriteString(w, WorkingDirectory);
                if (arguments != "") WriteString(w, arguments);
                if (iconLocation != "") WriteString(w, iconLocation);
                w.Write(0u);
            }
            File.WriteAllBytes(path, ms.ToArray());
        }

        static void WriteString(BinaryWriter w, string s)
        {
            w.Write((ushort)s.Length);
            w.Write(Encoding.Unicode.GetBytes(s));
        }
    }
}
