// Stand-in for the host GIS program's SystemUI and CATIDs libraries, which can't be had here.
using Microsoft.Win32;

namespace ESRI.ArcGIS.SystemUI
{
    /// <summary>What the host reads from and calls on a command button.</summary>
    public interface ICommand
    {
        int Bitmap { get; }
        string Caption { get; }
        string Category { get; }
        bool Checked { get; }
        bool Enabled { get; }
        int HelpContextID { get; }
        string HelpFile { get; }
        string Message { get; }
        string Name { get; }
        string Tooltip { get; }
        void OnClick();
        void OnCreate(object hook);
    }
}

namespace ESRI.ArcGIS.Utility.CATIDs
{
    /// <summary>
    /// The host's command component category: registering a class lists it under the category's
    /// "Implemented Categories" key of its CLSID, which is where the host looks for commands.
    /// </summary>
    public static class MxCommands
    {
        public const string CATID = "{8B1C3E4A-6E55-4A8E-9C6B-2C1F0D9E7A31}";

        private static string CategoryKey(string regKey)
        {
            return regKey.Substring(regKey.IndexOf('\\') + 1) + "\\Implemented Categories\\" + CATID;
        }

        public static void Register(string regKey)
        {
            Registry.ClassesRoot.CreateSubKey(CategoryKey(regKey)).Close();
        }

        public static void Unregister(string regKey)
        {
            Registry.ClassesRoot.DeleteSubKey(CategoryKey(regKey), false);
        }
    }
}
