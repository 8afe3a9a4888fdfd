/*
 * Declares managed views of COM interfaces for a table grid control, its view, its data callbacks
 * and its display settings, so .NET code can call native objects through the runtime's COM interop
 * instead of through any managed body. Each interface carries a Guid that the runtime passes to
 * QueryInterface when an object is cast to it. Each is also marked InterfaceIsIUnknown, so each
 * call goes through the vtable slot that matches the member's declaration position. None of the
 * interfaces inherits from another: each numbered variant redeclares the earlier members in the
 * same order and appends new ones, so a caller holding one variant reaches the others only by
 * casting the same object. Interface pointers, BSTR strings, VARIANT_BOOL flags and enum integers
 * cross the boundary as the MarshalAs, ComAliasName and default interop rules direct.
 */
namespace ESRI.ArcGIS.GeoDatabaseUI
{
    using System;
    using System.Runtime;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using ESRI.ArcGIS.Display;
    using ESRI.ArcGIS.Geodatabase;

    /// <summary>
    /// The member order below mirrors the native vtable. Inserting, removing or reordering a member
    /// shifts every later slot, and calls would then land on a different native method without any
    /// compile-time error.
    /// </summary>
    [ComImport, Guid("38CDB63F-BFAD-11D2-9F23-00C04F6BC886"), TypeLibType(TypeLibTypeFlags.FOleAutomation), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)]
    public interface ITableControl
    {
        /// <summary>
        /// InternalCall with MethodCodeType.Runtime marks the body as supplied by the runtime.
        /// Because PreserveSig is absent, a failing HRESULT from the native side surfaces as a .NET
        /// exception rather than as a return code.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void EditChanged();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void RemoveAndReloadCache();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void UpdateSelection([MarshalAs(UnmanagedType.Interface)] ISelectionSet pSelection);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void DrawSelectedShapes([In] [MarshalAs(UnmanagedType.Interface)] IDisplay pDisplay);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void RereadFIDs([MarshalAs(UnmanagedType.Interface)] ISelectionSet pSelection);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void SetCurrentRow([In] bool isOid, [In] int rowNumber);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int GetCurrentRow([In] bool isOid);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Redraw();
    }

    /// <summary>
    /// Repeats the eight ITableControl members in the same order and adds ReadToEndOfTable as the
    /// ninth slot. Its separate Guid means an object that supports only the first interface fails
    /// this cast with InvalidCastException.
    /// </summary>
    [ComImport, Guid("6831ECBD-4264-4BEF-82E6-A6311A0B4FA0"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown), TypeLibType(TypeLibTypeFlags.FOleAutomation)]
    public interface ITableControl2
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void EditChanged();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void RemoveAndReloadCache();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void UpdateSelection([MarshalAs(UnmanagedType.Interface)] ISelectionSet pSelection);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void DrawSelectedShapes([In, MarshalAs(UnmanagedType.Interface)] IDisplay pDisplay);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void RereadFIDs([MarshalAs(UnmanagedType.Interface)] ISelectionSet pSelection);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void SetCurrentRow([In] bool isOid, [In] int rowNumber);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int GetCurrentRow([In] bool isOid);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Redraw();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ReadToEndOfTable();
    }

    /// <summary>
    /// Keeps the nine ITableControl2 slots in order and appends three more, so the vtable ends with
    /// SetCellFont, InsertNextRowAt and ExecuteOptionCommand.
    /// </summary>
    [ComImport, Guid("1E5471D9-7F04-4479-97AB-576A12A7CB9C"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown), TypeLibType(TypeLibTypeFlags.FOleAutomation)]
    public interface ITableControl3
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void EditChanged();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void RemoveAndReloadCache();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void UpdateSelection([MarshalAs(UnmanagedType.Interface)] ISelectionSet pSelection);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void DrawSelectedShapes([MarshalAs(UnmanagedType.Interface), In] IDisplay pDisplay);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void RereadFIDs([MarshalAs(UnmanagedType.Interface)] ISelectionSet pSelection);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void SetCurrentRow([In] bool isOid, [In] int rowNumber);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int GetCurrentRow([In] bool isOid);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Redraw();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ReadToEndOfTable();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void SetCellFont([In] int oid, [In, MarshalAs(UnmanagedType.BStr)] string fieldName, [In, MarshalAs(UnmanagedType.Interface)] IColor pCellColor, [MarshalAs(UnmanagedType.Interface), In] stdole.IFont pTextFont, [In, MarshalAs(UnmanagedType.Interface)] IColor pTextColor);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void InsertNextRowAt([In, ComAliasName("ESRI.ArcGIS.GeoDatabaseUI.esriTVRowInsertPlacement")] esriTVRowInsertPlacement placement, [In] int oid);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ExecuteOptionCommand([In] esriTableViewOptions option);
    }

    /// <summary>
    /// Exposes four read-only queries as methods. GetCurrentRow keeps the same signature as in the
    /// control interfaces, but here it sits in the first slot, so this interface's vtable does not
    /// line up with theirs.
    /// </summary>
    [ComImport, Guid("071B47F3-293E-4868-BAC9-986B55F4C0D8"), TypeLibType(TypeLibTypeFlags.FOleAutomation), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)]
    public interface ITableControlInfo
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int GetCurrentRow([In] bool isOid);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int GetTopRow();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int GetLeftCol();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int GetCurrentCol();
    }

    /// <summary>
    /// Has a single slot returning a cursor. A managed class may implement this interface so that
    /// native code can call into it, and then this Guid and slot order define what native callers
    /// see.
    /// </summary>
    [Guid("DF4FB24A-FD07-11D2-9F4C-00C04F6BC886"), ComImport, InterfaceType(ComInterfaceType.InterfaceIsIUnknown), TypeLibType(TypeLibTypeFlags.FOleAutomation)]
    public interface ITableDataCallback
    {
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        ICursor TableSearch([MarshalAs(UnmanagedType.Interface), In] IQueryFilter pQueryFilter, [In] bool recycling);
    }

    /// <summary>
    /// Keeps TableSearch as its first slot with the same signature and adds TableUpdate second. An
    /// implementer therefore has to supply both methods, and native callers reach them in that
    /// order.
    /// </summary>
    [Guid("F3001283-847B-44F4-A14A-22CD0017D79A"), TypeLibType(TypeLibTypeFlags.FOleAutomation), InterfaceType(ComInterfaceType.InterfaceIsIUnknown), ComImport]
    public interface ITableDataCallback2
    {
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        ICursor TableSearch([In, MarshalAs(UnmanagedType.Interface)] IQueryFilter pQueryFilter, [In] bool recycling);
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        ICursor TableUpdate([In, MarshalAs(UnmanagedType.Interface)] IQueryFilter pQueryFilter, [In] bool recycling);
    }

    /// <summary>
    /// Each property compiles to a get slot followed by a set slot, giving four vtable entries in
    /// declaration order. On an IUnknown-based interface the DispIds do not choose slots.
    /// </summary>
    [Guid("B1D2FCEC-F7B9-4B77-B8FD-3425772F6AD8"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown), TypeLibType(TypeLibTypeFlags.FOleAutomation), ComImport]
    public interface ITableSelectionColor
    {
        [DispId(0x60010000)]
        IColor SelectedTableSelectionColor { 
            [return: MarshalAs(UnmanagedType.Interface)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
            [param: In, MarshalAs(UnmanagedType.Interface)]
            set;
        }
        [DispId(0x60010002)]
        IColor SelectionColor { 
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
            [param: In, MarshalAs(UnmanagedType.Interface)]
            set;
        }
    }

    /// <summary>
    /// Holds only Show, which takes three arguments. The parent window handle is declared as a
    /// 32-bit OLE_HANDLE, the rectangle is passed by reference so native code receives a pointer to
    /// the caller's struct, and the visibility flag crosses as a VARIANT_BOOL.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FOleAutomation), InterfaceType(ComInterfaceType.InterfaceIsIUnknown), Guid("11B27696-AC0E-11D2-A08C-0000F8775BF9")]
    public interface ITableView
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Show([In, ComAliasName("ESRI.ArcGIS.esriSystem.OLE_HANDLE")] int parentHWnd, [In] ref tagRECT initialExtent, [In] bool initiallyVisible);
    }

    /// <summary>
    /// QueryFilter, TableSelectionAction and Callback declare only setters, so they cannot be read
    /// back through this interface and each adds one slot. Counted with SelectionSet's two slots
    /// and Show, that gives six slots in this order.
    /// </summary>
    [ComImport, Guid("B68CFFCB-A325-4BD0-BA35-33A51012B025"), TypeLibType(TypeLibTypeFlags.FOleAutomation), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)]
    public interface ITableView2
    {
        [DispId(0x60010001)]
        IQueryFilter QueryFilter {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
            [param: In, MarshalAs(UnmanagedType.Interface)]
            set;
        }
        [DispId(0x60010002)]
        ISelectionSet SelectionSet {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
            [param: In, MarshalAs(UnmanagedType.Interface)]
            set;
        }
        [DispId(0x60010004)]
        esriTableSelectionActions TableSelectionAction {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
            [param: In]
            set;
        }
        [DispId(0x60010007)]
        ITableViewCallback Callback {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
            [param: In, MarshalAs(UnmanagedType.Interface)]
            set;
        }
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Show([ComAliasName("ESRI.ArcGIS.esriSystem.OLE_HANDLE"), In] int parentHWnd, [In] ref tagRECT initialExtent, [In] bool initiallyVisible);
    }

    /// <summary>
    /// Starts with a read-write Table property and inserts ShowSelected and
    /// ShowAliasNamesInColumnHeadings before Callback. Its slot layout therefore differs from
    /// ITableView2 even where member names match.
    /// </summary>
    [ComImport, Guid("EEDBF036-7E29-4C42-881E-B8E7ADDC727A"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown), TypeLibType(TypeLibTypeFlags.FOleAutomation)]
    public interface ITableView3
    {
        [DispId(0x60010000)]
        ITable Table {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
            [param: In, MarshalAs(UnmanagedType.Interface)]
            set;
        }
        [DispId(0x60010001)]
        IQueryFilter QueryFilter {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
            [param: In, MarshalAs(UnmanagedType.Interface)]
            set;
        }
        [DispId(0x60010002)]
        ISelectionSet SelectionSet {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
            [param: In, MarshalAs(UnmanagedType.Interface)]
            set;
        }
        [DispId(0x60010004)]
        esriTableSelectionActions TableSelectionAction {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
            [param: In]
            set;
        }
        [DispId(0x60010005)]
        bool ShowSelected {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
            [param: In]
            set;
        }
        [DispId(0x60010006)]
        bool ShowAliasNamesInColumnHeadings {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
            [param: In]
            set;
        }
        [DispId(0x60010007)]
        ITableViewCallback Callback {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
            [param: In, MarshalAs(UnmanagedType.Interface)]
            set;
        }
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Show([In, ComAliasName("ESRI.ArcGIS.esriSystem.OLE_HANDLE")] int parentHWnd, [In] ref tagRECT initialExtent, [In] bool initiallyVisible);
        /// <summary>
        /// AllowEditing is write-only and is declared after Show, so it occupies the final slot. It
        /// has to stay last for the vtable to line up.
        /// </summary>
        [DispId(0x6001000c)]
        bool AllowEditing {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
            [param: In]
            set;
        }
    }

    /// <summary>
    /// Declares eight read-write properties, sixteen slots, with each getter placed before its
    /// setter. Every value crosses as an interface pointer, a BSTR or a VARIANT_BOOL.
    /// </summary>
    [ComImport, Guid("BB16FF23-F083-4191-B921-6291CA3B512F"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown), TypeLibType(TypeLibTypeFlags.FOleAutomation)]
    public interface ITableCharacteristics
    {
        [DispId(0x60010000), ComAliasName("stdole.IFontDisp")]
        stdole.IFontDisp HeadingFont { [return: MarshalAs(UnmanagedType.Interface), ComAliasName("stdole.IFontDisp")] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Interface), ComAliasName("stdole.IFontDisp")] set; }
        [DispId(0x60010001), ComAliasName("stdole.IFontDisp")]
        stdole.IFontDisp CellFont { [return: MarshalAs(UnmanagedType.Interface), ComAliasName("stdole.IFontDisp")] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Interface), ComAliasName("stdole.IFontDisp")] set; }
        [DispId(0x60010002)]
        IColor HeadingTextColor { [return: MarshalAs(UnmanagedType.Interface)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Interface)] set; }
        [DispId(0x60010003)]
        IColor CellTextColor { [return: MarshalAs(UnmanagedType.Interface)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Interface)] set; }
        [DispId(0x60010004)]
        string IndexFieldCharacter { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [param: MarshalAs(UnmanagedType.BStr), In] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] set; }
        [DispId(0x60010005)]
        bool ShowIndexFieldCharacter { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        [DispId(0x6001000c)]
        bool AutoValidateEdits { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        [DispId(0x6001000e)]
        bool ShowCodedValueDomainDescriptions { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
    }
}
