// Stand-in for the Scripting Runtime's FileSystemObject (COM scrrun.dll), which can't be had
// here: a file's details read from the file system.
using System;
using System.IO;

namespace Scripting
{
    public class FileSystemObject
    {
        /// <summary>The file at FilePath; throws FileNotFoundException when there is none.</summary>
        public File GetFile(string FilePath)
        {
            if (!System.IO.File.Exists(FilePath))
                throw new FileNotFoundException("File not found", FilePath);
            return new File(FilePath);
        }
    }

    public class FileSystemObjectClass : FileSystemObject
    {
    }

    public class File
    {
        private readonly string path;

        internal File(string path)
        {
            this.path = path;
        }

        public DateTime DateLastModified { get { return System.IO.File.GetLastWriteTime(path); } }
    }
}
