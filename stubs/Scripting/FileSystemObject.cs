// Stands in for the Windows Scripting runtime's FileSystemObject (COM ProgId "Scripting.FileSystemObject"; early
// bound through IWshRuntimeLibrary), which this machine lacks. The members the programs call, doing the real work
// with System.IO on this machine's files. Paths may use "\" or "/"; where the file system has no drive letters its
// root "/" is the one drive, drive "C", and a path "C:\..." means "/...".
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;

namespace IWshRuntimeLibrary
{
    public class FileSystemObject
    {
        internal static readonly bool HasDriveLetters = System.IO.Path.DirectorySeparatorChar == '\\';
        private static readonly char[] Separators = { '\\', '/' };

        /// <summary>A path as this machine names it: "C:\a\b" becomes "/a/b" where there are no drive letters.</summary>
        internal static string Local(string path)
        {
            if (HasDriveLetters || string.IsNullOrEmpty(path))
                return path;
            // Any drive letter maps to the root, so "D:\data" becomes "/data" just as "C:\data"
            // does; a relative path such as "a\b" only has its separators turned, giving "a/b".
            if (path.Length >= 2 && path[1] == ':' && char.IsLetter(path[0]))
                path = "/" + path.Substring(2).TrimStart(Separators);
            return path.Replace('\\', '/');
        }

        private static string TrimEnd(string path)
        {
            string trimmed = path.TrimEnd(Separators);
            return trimmed.Length == 0 || trimmed.EndsWith(":") ? path : trimmed;
        }

        private static bool HasWildcards(string path)
        {
            return System.IO.Path.GetFileName(path).IndexOfAny(new[] { '*', '?' }) >= 0;
        }

        /// <summary>The files (or folders) that a spec with wildcards in its last part names.</summary>
        private static string[] Matches(string spec, bool folders)
        {
            string dir = System.IO.Path.GetDirectoryName(spec);
            if (string.IsNullOrEmpty(dir)) dir = ".";
            if (!Directory.Exists(dir))
                throw new DirectoryNotFoundException("Path not found");
            string pattern = System.IO.Path.GetFileName(spec);
            string[] found = folders ? Directory.GetDirectories(dir, pattern) : Directory.GetFiles(dir, pattern);
            if (found.Length == 0)
                throw new FileNotFoundException(folders ? "Path not found" : "File not found", spec);
            return found;
        }

        public bool FolderExists(string FolderSpec)
        {
            return Directory.Exists(Local(FolderSpec));
        }

        public bool FileExists(string FileSpec)
        {
            return System.IO.File.Exists(Local(FileSpec));
        }

        public bool DriveExists(string DriveSpec)
        {
            return Drive.Find(DriveSpec) != null;
        }

        public Drives Drives
        {
            get { return new Drives(); }
        }

        public Drive GetDrive(string DriveSpec)
        {
            Drive drive = Drive.Find(DriveSpec);
            if (drive == null)
                throw new IOException("Device unavailable");
            return drive;
        }

        public Folder GetFolder(string FolderPath)
        {
            string path = Local(FolderPath);
            if (!Directory.Exists(path))
                throw new DirectoryNotFoundException("Path not found");
            return new Folder(System.IO.Path.GetFullPath(path));
        }

        public File GetFile(string FilePath)
        {
            string path = Local(FilePath);
            if (!System.IO.File.Exists(path))
                throw new FileNotFoundException("File not found", FilePath);
            return new File(System.IO.Path.GetFullPath(path));
        }

        /// <summary>Creates one folder; its parent must exist and the folder must not.</summary>
        public Folder CreateFolder(string Path)
        {
            string path = TrimEnd(Local(Path));
            if (Directory.Exists(path) || System.IO.File.Exists(path))
                throw new IOException("File already exists");
            string parent = System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath(path));
            if (parent != null && !Directory.Exists(parent))
                throw new DirectoryNotFoundException("Path not found");
            Directory.CreateDirectory(path);
            return new Folder(System.IO.Path.GetFullPath(path));
        }

        /// <summary>Deletes folders with all they hold; the last part may hold wildcards.</summary>
        public void DeleteFolder(string FolderSpec, bool Force = false)
        {
            string spec = TrimEnd(Local(FolderSpec));
            if (HasWildcards(spec))
            {
                foreach (string folder in Matches(spec, true))
                    DeleteTree(folder, Force);
                return;
            }
            if (!Directory.Exists(spec))
                throw new DirectoryNotFoundException("Path not found");
            DeleteTree(spec, Force);
        }

        private static void DeleteTree(string folder, bool force)
        {
            if (force)
            {
                foreach (string file in Directory.GetFiles(folder, "*", SearchOption.AllDirectories))
                    System.IO.File.SetAttributes(file, FileAttributes.Normal);
            }
            Directory.Delete(folder, true);
        }

        /// <summary>Deletes files; the last part may hold wildcards. Read-only files go only with Force.</summary>
        public void DeleteFile(string FileSpec, bool Force = false)
        {
            string spec = Local(FileSpec);
            string[] files;
            if (HasWildcards(spec))
                files = Matches(spec, false);
            else if (System.IO.File.Exists(spec))
                files = new[] { spec };
            else
                throw new FileNotFoundException("File not found", FileSpec);
            foreach (string file in files)
            {
                if ((System.IO.File.GetAttributes(file) & FileAttributes.ReadOnly) != 0)
                {
                    if (!Force)
                        throw new UnauthorizedAccessException("Permission denied");
                    System.IO.File.SetAttributes(file, FileAttributes.Normal);
                }
                System.IO.File.Delete(file);
            }
        }

        /// <summary>Where Destination ends with a separator, the files go into that folder; else it names the new file.</summary>
        private static string Target(string source, string destination)
        {
            if (destination.EndsWith("/") || destination.EndsWith("\\"))
                return System.IO.Path.Combine(destination, System.IO.Path.GetFileName(source));
            if (Directory.Exists(destination))
                throw new UnauthorizedAccessException("Permission denied");
            return destination;
        }

        public void CopyFile(string Source, string Destination, bool OverWriteFiles = true)
        {
            string source = Local(Source), destination = Local(Destination);
            string[] files = HasWildcards(source) ? Matches(source, false) : new[] { source };
            if (files.Length == 1 && !System.IO.File.Exists(files[0]))
                throw new FileNotFoundException("File not found", Source);
            foreach (string file in files)
            {
                // With wildcards in Source and a Destination that has no trailing separator, each
                // match is copied in turn to the one file Destination here, whereas the Scripting
                // runtime takes Destination as a folder whenever Source holds wildcards.
                string target = Target(file, destination);
                if (!OverWriteFiles && System.IO.File.Exists(target))
                    throw new IOException("File already exists");
                System.IO.File.Copy(file, target, true);
            }
        }

        public void MoveFile(string Source, string Destination)
        {
            string source = Local(Source), destination = Local(Destination);
            string[] files = HasWildcards(source) ? Matches(source, false) : new[] { source };
            if (files.Length == 1 && !System.IO.File.Exists(files[0]))
                throw new FileNotFoundException("File not found", Source);
            foreach (string file in files)
            {
                // As in CopyFile, a Destination without a trailing separator names one file here
                // even when Source holds wildcards, so the second match finds it taken and raises
                // "File already exists"; the Scripting runtime takes Destination as a folder in
                // that case.
                string target = Target(file, destination);
                if (System.IO.File.Exists(target) || Directory.Exists(target))
                    throw new IOException("File already exists");
                System.IO.File.Move(file, target);
            }
        }

        /// <summary>The path without its last part, e.g. "C:\a\b" gives "C:\a"; "" where there is none.</summary>
        public string GetParentFolderName(string Path)
        {
            string path = TrimEnd(Path ?? "");
            int last = path.LastIndexOfAny(Separators);
            if (last < 0)
                return path.Length > 2 && path[1] == ':' ? path.Substring(0, 2) : "";
            if (last == path.Length - 1)
                return "";
            string parent = path.Substring(0, last);
            return parent.Length == 0 || parent.EndsWith(":") ? path.Substring(0, last + 1) : parent;
        }

        /// <summary>The last part of a path, e.g. "C:\a\b.txt" gives "b.txt".</summary>
        public string GetFileName(string Path)
        {
            string path = TrimEnd(Path ?? "");
            int last = path.LastIndexOfAny(Separators);
            if (last == path.Length - 1)
                return "";
            string name = path.Substring(last + 1);
            return name.Length == 2 && name[1] == ':' ? "" : name;
        }

        /// <summary>The last part of a path without its extension, e.g. "C:\a\b.c.txt" gives "b.c".</summary>
        public string GetBaseName(string Path)
        {
            string name = GetFileName(Path);
            int dot = name.LastIndexOf('.');
            return dot < 0 ? name : name.Substring(0, dot);
        }

        /// <summary>The extension of the last part of a path, without its dot; "" where there is none.</summary>
        public string GetExtensionName(string Path)
        {
            string name = GetFileName(Path);
            int dot = name.LastIndexOf('.');
            return dot < 0 ? "" : name.Substring(dot + 1);
        }

        public string GetAbsolutePathName(string Path)
        {
            // The result is in this machine's form, e.g. "C:\a\b" gives "/a/b" where there are no
            // drive letters, while the Scripting runtime always answers with a drive-letter path
            // such as "C:\a\b".
            return System.IO.Path.GetFullPath(Local(string.IsNullOrEmpty(Path) ? "." : Path));
        }

        /// <summary>The drive of a path, e.g. "C:"; where there are no drive letters every rooted path is on drive "C:".</summary>
        public string GetDriveName(string Path)
        {
            if (string.IsNullOrEmpty(Path))
                return "";
            if (Path.Length >= 2 && Path[1] == ':')
                return Path.Substring(0, 2);
            // A UNC path such as "\\server\share\x" gives "" here, where the Scripting runtime
            // returns its "\\server\share" part as the drive name.
            if (!HasDriveLetters && (Path[0] == '/' || Path[0] == '\\') && !Path.StartsWith("\\\\"))
                return "C:";
            return "";
        }

        /// <summary>Opens a text file: IOMode 1 reading, 2 writing, 8 appending; Create makes a missing file.</summary>
        public TextStream OpenTextFile(string FileName, int IOMode = 1, bool Create = false, int Format = 0)
        {
            string path = Local(FileName);
            bool exists = System.IO.File.Exists(path);
            if (!exists && (IOMode == 1 || !Create))
                throw new FileNotFoundException("File not found", FileName);
            // Reading honours a byte order mark whatever Format says, so a Unicode file opened
            // with Format 0 still reads as text here, while the Scripting runtime reads its bytes
            // in the ANSI code page.
            Encoding encoding = Format == -1 ? Encoding.Unicode : TextStream.Ansi;
            if (IOMode == 1)
                return new TextStream(new StreamReader(path, encoding, true));
            if (IOMode != 2 && IOMode != 8)
                throw new ArgumentException("Invalid procedure call or argument");
            return new TextStream(new StreamWriter(path, IOMode == 8, encoding));
        }

        public TextStream CreateTextFile(string FileName, bool Overwrite = true, bool Unicode = false)
        {
            string path = Local(FileName);
            if (!Overwrite && System.IO.File.Exists(path))
                throw new IOException("File already exists");
            return new TextStream(new StreamWriter(path, false, Unicode ? Encoding.Unicode : TextStream.Ansi));
        }
    }

    [ProgId("Scripting.FileSystemObject")]
    public class FileSystemObjectClass : FileSystemObject
    {
    }

    public class TextStream
    {
        /// <summary>
        /// ASCII mode reads and writes UTF-8 without a byte order mark here, where the Scripting
        /// runtime uses the system's ANSI code page, so characters outside ASCII are stored as two
        /// or more bytes each.
        /// </summary>
        internal static readonly Encoding Ansi = new UTF8Encoding(false);
        private readonly StreamReader reader;
        private readonly StreamWriter writer;

        internal TextStream(StreamReader reader)
        {
            this.reader = reader;
        }

        internal TextStream(StreamWriter writer)
        {
            this.writer = writer;
            writer.NewLine = "\r\n";
        }

        private StreamReader Reader
        {
            get
            {
                if (reader == null)
                    throw new IOException("Bad file mode");
                return reader;
            }
        }

        public bool AtEndOfStream
        {
            get { return Reader.Peek() < 0; }
        }

        public string ReadLine()
        {
            string line = Reader.ReadLine();
            if (line == null)
                throw new EndOfStreamException("Input past end of file");
            return line;
        }

        public void SkipLine()
        {
            ReadLine();
        }

        public void WriteLine(string Text = "")
        {
            if (writer == null)
                throw new IOException("Bad file mode");
            writer.WriteLine(Text);
        }

        public void Close()
        {
            if (reader != null) reader.Dispose();
            if (writer != null) writer.Dispose();
        }
    }

    /// <summary>A folder; its default value, as text, is its Path.</summary>
    [System.Reflection.DefaultMember("Path")]
    public class Folder : IConvertible
    {
        private readonly DirectoryInfo info;

        internal Folder(string path)
        {
            info = new DirectoryInfo(path);
        }

        public string Path { get { return info.FullName; } }
        public string Name { get { return info.Name; } }
        public DateTime DateCreated { get { return info.CreationTime; } }
        public DateTime DateLastModified { get { return info.LastWriteTime; } }
        public int Attributes { get { return (int)info.Attributes & 0x37; } }
        public Drive Drive { get { return Drive.Find(info.FullName); } }

        public Folder ParentFolder
        {
            get { return info.Parent == null ? null : new Folder(info.Parent.FullName); }
        }

        /// <summary>Bytes of all files in the folder and below it.</summary>
        public long Size
        {
            get
            {
                long size = 0;
                foreach (FileInfo file in info.GetFiles("*", SearchOption.AllDirectories))
                    size += file.Length;
                return size;
            }
        }

        public Files Files { get { return new Files(info.GetFiles()); } }
        public Folders SubFolders { get { return new Folders(info.GetDirectories()); } }

        public override string ToString() { return Path; }

        TypeCode IConvertible.GetTypeCode() { return TypeCode.String; }
        string IConvertible.ToString(IFormatProvider provider) { return Path; }
        object IConvertible.ToType(Type conversionType, IFormatProvider provider) { return Convert.ChangeType(Path, conversionType, provider); }
        bool IConvertible.ToBoolean(IFormatProvider provider) { throw new InvalidCastException(); }
        char IConvertible.ToChar(IFormatProvider provider) { throw new InvalidCastException(); }
        sbyte IConvertible.ToSByte(IFormatProvider provider) { throw new InvalidCastException(); }
        byte IConvertible.ToByte(IFormatProvider provider) { throw new InvalidCastException(); }
        short IConvertible.ToInt16(IFormatProvider provider) { throw new InvalidCastException(); }
        ushort IConvertible.ToUInt16(IFormatProvider provider) { throw new InvalidCastException(); }
        int IConvertible.ToInt32(IFormatProvider provider) { throw new InvalidCastException(); }
        uint IConvertible.ToUInt32(IFormatProvider provider) { throw new InvalidCastException(); }
        long IConvertible.ToInt64(IFormatProvider provider) { throw new InvalidCastException(); }
        ulong IConvertible.ToUInt64(IFormatProvider provider) { throw new InvalidCastException(); }
        float IConvertible.ToSingle(IFormatProvider provider) { throw new InvalidCastException(); }
        double IConvertible.ToDouble(IFormatProvider provider) { throw new InvalidCastException(); }
        decimal IConvertible.ToDecimal(IFormatProvider provider) { throw new InvalidCastException(); }
        DateTime IConvertible.ToDateTime(IFormatProvider provider) { throw new InvalidCastException(); }
    }

    public class File
    {
        private readonly FileInfo info;

        internal File(string path)
        {
            info = new FileInfo(path);
        }

        public string Path { get { return info.FullName; } }
        public string Name { get { return info.Name; } }
        public long Size { get { return info.Length; } }
        public DateTime DateLastModified { get { return info.LastWriteTime; } }

        public override string ToString() { return Path; }
    }

    public class Files : IEnumerable
    {
        private readonly List<File> items = new List<File>();

        internal Files(FileInfo[] files)
        {
            // In name order, as Windows' file system lists them.
            Array.Sort(files, (a, b) => string.Compare(a.Name, b.Name, StringComparison.OrdinalIgnoreCase));
            foreach (FileInfo file in files)
                items.Add(new File(file.FullName));
        }

        public int Count { get { return items.Count; } }
        public IEnumerator GetEnumerator() { return items.GetEnumerator(); }
    }

    public class Folders : IEnumerable
    {
        private readonly List<Folder> items = new List<Folder>();

        internal Folders(DirectoryInfo[] folders)
        {
            Array.Sort(folders, (a, b) => string.Compare(a.Name, b.Name, StringComparison.OrdinalIgnoreCase));
            foreach (DirectoryInfo folder in folders)
                items.Add(new Folder(folder.FullName));
        }

        public int Count { get { return items.Count; } }
        public IEnumerator GetEnumerator() { return items.GetEnumerator(); }
    }

    /// <summary>A drive; where there are no drive letters, the root "/" is the one drive, drive "C".</summary>
    public class Drive
    {
        private readonly DriveInfo info;

        private Drive(DriveInfo info)
        {
            this.info = info;
        }

        /// <summary>The drive a spec names ("C", "c:", "C:\", or where there are no letters "/" or a rooted path); null if none.</summary>
        internal static Drive Find(string spec)
        {
            if (string.IsNullOrEmpty(spec))
                return null;
            if (!FileSystemObject.HasDriveLetters)
            {
                bool root = spec[0] == '/' || spec[0] == '\\' && !spec.StartsWith("\\\\")
                    || char.ToUpper(spec[0]) == 'C' && (spec.Length == 1 || spec[1] == ':');
                return root ? new Drive(new DriveInfo("/")) : null;
            }
            // A UNC share such as "\\server\share" names no drive here, while the Scripting
            // runtime's DriveExists and GetDrive accept one.
            if (!char.IsLetter(spec[0]) || spec.Length > 1 && spec[1] != ':')
                return null;
            DriveInfo info = new DriveInfo(spec.Substring(0, 1));
            return info.DriveType == DriveType.NoRootDirectory ? null : new Drive(info);
        }

        public string DriveLetter
        {
            get { return FileSystemObject.HasDriveLetters ? info.Name.Substring(0, 1) : "C"; }
        }

        public long FreeSpace { get { return info.TotalFreeSpace; } }
        public long AvailableSpace { get { return info.AvailableFreeSpace; } }
        public long TotalSize { get { return info.TotalSize; } }
    }

    public class Drives : IEnumerable
    {
        private readonly List<Drive> items = new List<Drive>();

        internal Drives()
        {
            if (!FileSystemObject.HasDriveLetters)
            {
                items.Add(Drive.Find("/"));
                return;
            }
            foreach (DriveInfo info in DriveInfo.GetDrives())
                items.Add(Drive.Find(info.Name));
        }

        public int Count { get { return items.Count; } }
        public IEnumerator GetEnumerator() { return items.GetEnumerator(); }
    }
}
