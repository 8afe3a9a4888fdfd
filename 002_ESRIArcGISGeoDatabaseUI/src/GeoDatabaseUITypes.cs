namespace ESRI.ArcGIS.GeoDatabaseUI
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// Where ITableControl3.InsertNextRowAt puts the next new row, relative to the given object ID.
    /// </summary>
    public enum esriTVRowInsertPlacement
    {
        esriTVRowInsertBefore = 0,
        esriTVRowInsertAfter = 1
    }

    /// <summary>
    /// The commands of the table view's options menu that ITableControl3.ExecuteOptionCommand runs.
    /// </summary>
    public enum esriTableViewOptions
    {
        esriTVOptionFind = 0,
        esriTVOptionSelectAll = 1,
        esriTVOptionClearSelection = 2,
        esriTVOptionSwitchSelection = 3
    }

    /// <summary>
    /// What a selection made in the table view does to the layer's selection.
    /// </summary>
    public enum esriTableSelectionActions
    {
        esriSelectFeatures = 0,
        esriSelectRows = 1
    }

    /// <summary>
    /// The dialog that asks for a new version; DoModal is true when the user confirmed it.
    /// </summary>
    [ComImport]
    [Guid("54AC0C27-4F2A-46BA-8E4E-D31BC1766AD9")]
    [InterfaceType(ComInterfaceType.InterfaceIsIUnknown)]
    [TypeLibType(TypeLibTypeFlags.FOleAutomation)]
    public interface INewVersionDialog
    {
        bool DoModal();
    }

    /// <summary>
    /// The coclass interface of NewVersionDialogClass, as interop declares one for each coclass.
    /// </summary>
    [ComImport]
    [Guid("D07AD676-C218-4D6A-A3C7-FC00E2EB2374")]
    [CoClass(typeof(NewVersionDialogClass))]
    public interface NewVersionDialog : INewVersionDialog
    {
    }
}
