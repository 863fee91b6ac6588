// Part of the Revit stand-in (RevitAPI.dll): members 014/020 (Gravity.API.ExternalFilesUpgrader) and
// 022 (Gravity.API.FileUpgrader) call to open, purge and save Revit files.
using System;
using System.IO;
using System.Text;

namespace Autodesk.Revit.ApplicationServices
{
    public partial class Application
    {
        private static readonly byte[] CompoundFileSignature = { 0xD0, 0xCF, 0x11, 0xE0, 0xA1, 0xB1, 0x1A, 0xE1 };

        /// <summary>
        /// Opens a Revit file: the document keeps the file's path and bytes. A missing file, a file in use
        /// and a file that is no compound file (Revit files are) fail as in Revit.
        /// </summary>
        public DB.Document OpenDocumentFile(string modelPath)
        {
            if (string.IsNullOrEmpty(modelPath)) throw new Exceptions.ArgumentNullException("modelPath");
            if (!File.Exists(modelPath)) throw new Exceptions.FileNotFoundException("The file " + modelPath + " does not exist.");
            byte[] data;
            try { using (var fs = new FileStream(modelPath, FileMode.Open, FileAccess.Read, FileShare.Read)) { data = new byte[fs.Length]; fs.Read(data, 0, data.Length); } }
            catch (IOException e) { throw new Exceptions.FileAccessException(e.Message); }
            catch (UnauthorizedAccessException e) { throw new Exceptions.FileAccessException(e.Message); }
            for (int i = 0; i < CompoundFileSignature.Length; i++)
                if (i >= data.Length || data[i] != CompoundFileSignature[i]) throw new Exceptions.CorruptModelException("The file " + modelPath + " is not a Revit file.");
            string ext = Path.GetExtension(modelPath).ToLowerInvariant();
            return new DB.Document(this) { PathName = modelPath, Title = Path.GetFileName(modelPath), IsFamilyDocument = ext == ".rfa", FileData = data };
        }
    }
}

namespace Autodesk.Revit.DB
{
    public partial class SaveAsOptions
    {
        public int MaximumBackups { get; set; } = 20;
        public bool OverwriteExistingFile { get; set; }
        public bool Compact { get; set; }
    }

    public partial class Document
    {
        public string PathName { get; set; } = string.Empty;
        public bool IsWorkshared { get; set; }
        /// <summary>The bytes of the file the document was opened from (stand-in only).</summary>
        internal byte[] FileData { get; set; }
        public bool IsValidObject { get; private set; } = true;

        /// <summary>
        /// Writes the document to a file in the running version's format: the opened file's bytes with
        /// the "Format: yyyy" field of its BasicFileInfo stream (UTF-16) set to the application's version.
        /// The header before that text may have an odd length, so the field is found at any byte offset.
        /// </summary>
        public void SaveAs(string filepath, SaveAsOptions options)
        {
            if (string.IsNullOrEmpty(filepath)) throw new Exceptions.ArgumentNullException("filepath");
            if (File.Exists(filepath) && (options == null || !options.OverwriteExistingFile))
                throw new Exceptions.InvalidOperationException("The file " + filepath + " already exists.");
            byte[] data = (byte[])(FileData ?? new byte[0]).Clone();
            string year = (Application.VersionNumber ?? "").PadRight(4).Substring(0, 4);
            byte[] key = Encoding.Unicode.GetBytes("Format: "), newYear = Encoding.Unicode.GetBytes(year);
            for (int i = 0; i + key.Length + newYear.Length <= data.Length; i++)
            {
                int k = 0, at = i + key.Length;
                while (k < key.Length && data[i + k] == key[k]) k++;
                bool digits = k == key.Length;
                for (int d = 0; d < 8 && digits; d += 2) digits = data[at + d] >= '0' && data[at + d] <= '9' && data[at + d + 1] == 0;
                if (digits) Array.Copy(newYear, 0, data, at, newYear.Length);
            }
            try { File.WriteAllBytes(filepath, data); }
            catch (IOException e) { throw new Exceptions.FileAccessException(e.Message); }
            FileData = data;
            PathName = filepath;
            Title = Path.GetFileName(filepath);
        }
        public void SaveAs(string filepath) => SaveAs(filepath, new SaveAsOptions());

        /// <summary>Closes the document; nothing is kept open by the stand-in.</summary>
        public bool Close() => Close(true);
        public bool Close(bool saveModified) { IsValidObject = false; return true; }
    }
}

namespace Autodesk.Revit.Exceptions
{
    public class CorruptModelException : ApplicationException
    {
        public CorruptModelException() { }
        public CorruptModelException(string message) : base(message) { }
    }
    public class FileAccessException : ApplicationException
    {
        public FileAccessException() { }
        public FileAccessException(string message) : base(message) { }
    }
    public class FileNotFoundException : ApplicationException
    {
        public FileNotFoundException() { }
        public FileNotFoundException(string message) : base(message) { }
    }
}
