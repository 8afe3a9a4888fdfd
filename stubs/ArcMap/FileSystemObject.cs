// Stand-in for Scripting.FileSystemObject, the Windows scripting runtime's COM class, which can't
// be had here: CreateObject("Scripting.FileSystemObject") finds this class by its ProgId.
using System.IO;
using System.Runtime.InteropServices;

namespace ArcMap
{
    [ProgId("Scripting.FileSystemObject")]
    [ComVisible(true)]
    public class FileSystemObject
    {
        public bool FolderExists(string folderSpec)
        {
            return Directory.Exists(folderSpec);
        }

        public void CreateFolder(string path)
        {
            Directory.CreateDirectory(path);
        }
    }
}
