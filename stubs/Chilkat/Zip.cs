// Stand-in for the component's Zip class, handed to SharpZipLib (it writes comments and
// password-protected archives, which System.IO.Compression on .NET Framework does not).
using System;
using System.Collections.Generic;
using System.IO;
using ICSharpCode.SharpZipLib.Zip;

namespace Chilkat
{
    public class Zip : ComponentBase
    {
        private string _zipPath;
        private int _level = 6;
        // Entries to write: name in the archive and file on disk (null for a folder).
        private readonly List<KeyValuePair<string, string>> _entries = new List<KeyValuePair<string, string>>();

        public string Comment { get; set; }
        public string PathPrefix { get; set; }
        public string EncryptPassword { get; set; }
        public bool PasswordProtect { get; set; }

        public void SetCompressionLevel(int level)
        {
            _level = Math.Max(0, Math.Min(9, level));
        }

        public bool NewZip(string zipPath)
        {
            return Run("NewZip", () =>
            {
                _zipPath = zipPath;
                _entries.Clear();
            });
        }

        public bool OpenZip(string zipPath)
        {
            return Run("OpenZip", () =>
            {
                using (ZipFile zip = new ZipFile(zipPath))
                {
                    if (!zip.TestArchive(false))
                        throw new InvalidDataException(zipPath + " is not a valid zip");
                }
                // Only the path is kept and the archive's entries are not loaded into _entries. A
                // later WriteZipAndClose therefore rewrites the file with just the entries
                // appended since. The component keeps the opened entries and writes them out again
                // with the new ones.
                _zipPath = zipPath;
            });
        }

        private static string Local(string path)
        {
            return path.Replace('\\', Path.DirectorySeparatorChar);
        }

        private string EntryName(string relative)
        {
            string prefix = string.IsNullOrEmpty(PathPrefix) ? "" : PathPrefix.Replace('\\', '/').TrimEnd('/') + "/";
            return prefix + relative.Replace('\\', '/');
        }

        /// <summary>A file, or a pattern such as "folder\*" (names kept relative to the folder).</summary>
        public bool AppendFiles(string filePattern, bool recurse)
        {
            return Run("AppendFiles", () =>
            {
                string pattern = Local(filePattern);
                if (File.Exists(pattern))
                {
                    _entries.Add(new KeyValuePair<string, string>(EntryName(Path.GetFileName(pattern)), pattern));
                    return;
                }
                string dir = Path.GetDirectoryName(pattern);
                if (!Directory.Exists(dir))
                    throw new DirectoryNotFoundException(dir);
                string baseDir = Path.GetFullPath(dir).TrimEnd(Path.DirectorySeparatorChar) + Path.DirectorySeparatorChar;
                foreach (string file in Directory.GetFiles(dir, Path.GetFileName(pattern), recurse ? SearchOption.AllDirectories : SearchOption.TopDirectoryOnly))
                    _entries.Add(new KeyValuePair<string, string>(EntryName(Path.GetFullPath(file).Substring(baseDir.Length)), file));
            });
        }

        public void AppendNewDir(string dirName)
        {
            _entries.Add(new KeyValuePair<string, string>(dirName.Replace('\\', '/').TrimEnd('/') + "/", null));
        }

        public bool WriteZipAndClose()
        {
            return Run("WriteZipAndClose", () =>
            {
                using (ZipOutputStream zip = new ZipOutputStream(File.Create(Local(_zipPath))))
                {
                    zip.SetLevel(_level);
                    if (PasswordProtect && !string.IsNullOrEmpty(EncryptPassword))
                        zip.Password = EncryptPassword;
                    if (!string.IsNullOrEmpty(Comment))
                        zip.SetComment(Comment);
                    foreach (KeyValuePair<string, string> entry in _entries)
                    {
                        zip.PutNextEntry(new ZipEntry(entry.Key) { DateTime = entry.Value != null ? File.GetLastWriteTime(entry.Value) : DateTime.Now });
                        if (entry.Value != null)
                        {
                            using (FileStream file = File.OpenRead(entry.Value))
                                file.CopyTo(zip);
                        }
                        zip.CloseEntry();
                    }
                }
                _entries.Clear();
            });
        }

        public bool Extract(string dirPath)
        {
            return Run("Extract", () => ExtractTo(dirPath, false));
        }

        /// <summary>Like Extract, with every file directly in dirPath.</summary>
        public bool UnzipInto(string dirPath)
        {
            return Run("UnzipInto", () => ExtractTo(dirPath, true));
        }

        private void ExtractTo(string dirPath, bool flat)
        {
            string root = Path.GetFullPath(Local(dirPath));
            using (ZipFile zip = new ZipFile(Local(_zipPath)))
            {
                if (!string.IsNullOrEmpty(EncryptPassword))
                    zip.Password = EncryptPassword;
                foreach (ZipEntry entry in zip)
                {
                    string name = flat ? Path.GetFileName(entry.Name) : entry.Name;
                    string target = Path.GetFullPath(Path.Combine(root, Local(name)));
                    if (!target.StartsWith(root))
                        throw new InvalidDataException("entry outside the folder: " + entry.Name);
                    if (entry.IsDirectory)
                    {
                        if (!flat)
                            Directory.CreateDirectory(target);
                        continue;
                    }
                    Directory.CreateDirectory(Path.GetDirectoryName(target));
                    using (Stream input = zip.GetInputStream(entry))
                    using (FileStream output = File.Create(target))
                        input.CopyTo(output);
                }
            }
        }

        public void CloseZip()
        {
            _zipPath = null;
            _entries.Clear();
        }
    }
}
