/*
 * Declares managed views of COM interfaces for a table view widget and a version manager, so .NET
 * code can call or implement them through COM interop, matched by GUID. Each interface is bound as
 * IUnknown-based, so the order of members in each declaration fixes the vtable slot each call
 * reaches, and reordering members would invoke the wrong native method. Event interfaces are
 * paired with ComVisible(false) delegates whose signatures copy the event methods. Interface-typed
 * values cross as COM interface pointers and strings as BSTRs.
 */
namespace ESRI.ArcGIS.GeoDatabaseUI
{
	using System.Runtime.CompilerServices;
	using System.Runtime.InteropServices;


	/// <summary>
	/// Callback interface for TableView.
	/// </summary>
	[ComImport]
	[Guid("22488807-BC7B-11D2-9F23-00C04F6BC886")]
	[InterfaceType(ComInterfaceType.InterfaceIsIUnknown)]
    [TypeLibType(TypeLibTypeFlags.FOleAutomation)]
	public interface ITableViewCallback
	{
		/// <summary>
		/// Because the interface is IUnknown-only, calls go through vtable slots rather than
		/// through these DispId values.
		/// </summary>
		[DispId(1610678272)]
		ESRI.ArcGIS.Geometry.ISpatialReference SpatialReference
		{
			[return: MarshalAs(UnmanagedType.Interface)]
			get;
		}

		/// <summary>
		/// The selection set arrives as a COM interface pointer, and the bool is passed in beside
		/// it unchanged.
		/// </summary>
		void SelectionChange([In, MarshalAs(UnmanagedType.Interface)] ESRI.ArcGIS.Geodatabase.ISelectionSet pSelection, [In] bool newSelectionSet);

		void RefreshSelection([In, MarshalAs(UnmanagedType.Interface)] ESRI.ArcGIS.Geometry.IEnvelope pRedrawArea);

		void RefreshDisplay([In, MarshalAs(UnmanagedType.Interface)] ESRI.ArcGIS.Geometry.IEnvelope pRedrawArea);

		void RedrawFeatureLayer([In, MarshalAs(UnmanagedType.Interface)] ESRI.ArcGIS.Geometry.IEnvelope pRedrawArea);

		void StartEditOperation();

		void StopEditOperation([MarshalAs(UnmanagedType.BStr)] string operationName);

		void EnableEditUndoRedo(bool Enable);

		void AbortEditOperation();

		void ShowRelationshipTable([In, MarshalAs(UnmanagedType.Interface)] ESRI.ArcGIS.Geodatabase.IRelationshipClass pRelationshipClass, [In] bool showSource, [In, MarshalAs(UnmanagedType.Interface)] ESRI.ArcGIS.Geodatabase.ISelectionSet pOriginSelectionSet);

		/// <summary>
		/// The returned cursor is marshaled back as a COM interface pointer, and recycling is
		/// passed through as a plain bool.
		/// </summary>
		[return: MarshalAs(UnmanagedType.Interface)]
		ESRI.ArcGIS.Geodatabase.ICursor Search([In, MarshalAs(UnmanagedType.Interface)] ESRI.ArcGIS.Geodatabase.IQueryFilter pQueryFilter, [In] bool recycling);
	}
	/// <summary>
	/// Context menu interface for TableView.
	/// </summary>
	[ComImport]
	[Guid("488B6554-E351-4648-A8F4-2BDEFF20CD99")]
	[InterfaceType(ComInterfaceType.InterfaceIsIUnknown)]
    [TypeLibType(TypeLibTypeFlags.FOleAutomation)]
	public interface ITableViewContextMenus
	{
		bool ColumnMenu();

		bool RowMenu();

		bool CellMenu();

		bool OptionMenu();
	}
	/// <summary>
	/// Provide hook for event handling for TableView.
	/// </summary>
	[ComImport]
	[Guid("EAFDE0DF-251D-4936-AAA7-0AF6D4DBD685")]
	[InterfaceType(ComInterfaceType.InterfaceIsIUnknown)]
	[TypeLibType(TypeLibTypeFlags.FOleAutomation)]
	public interface ITableViewEvents
	{
		/// <summary>
		/// fieldPos is a plain int passed by value next to the row pointer.
		/// </summary>
		void OnCellMove([In, MarshalAs(UnmanagedType.Interface)] ESRI.ArcGIS.Geodatabase.IRow pRow, [In] int fieldPos);

		void OnSelectToggle();
	}
	/// <summary>
	/// Delegates for Event Handling for TableView.
	/// </summary>
	[ComVisible(false)]
	public delegate void ITableViewEvents_OnCellMoveEventHandler([In, MarshalAs(UnmanagedType.Interface)] ESRI.ArcGIS.Geodatabase.IRow pRow, [In] int fieldPos);

	/// <summary>
	/// Takes no arguments, matching OnSelectToggle, so handlers receive no event data.
	/// </summary>
	[ComVisible(false)]
	public delegate void ITableViewEvents_OnSelectToggleEventHandler();

	/// <summary>
	/// Interface to access and set infomation about the layout of the TableView widget
	/// </summary>
	[ComImport]
	[Guid("0F25F47C-657A-11D3-9F6C-00C04F6BC886")]
	[InterfaceType(ComInterfaceType.InterfaceIsIUnknown)]
	[TypeLibType(TypeLibTypeFlags.FOleAutomation)]
	public interface ITableViewInfo
	{
		void PutPosition([In] int x1, [In] int y1, [In] int x2, [In] int y2);

		/// <summary>
		/// Returns the four coordinates through out parameters in the same order that PutPosition
		/// takes them.
		/// </summary>
		void QueryPosition(out int pX1, out int pY1, out int pX2, out int pY2);

		[DispId(1610678274)]
		ESRI.ArcGIS.Display.IColor SelectionColor
		{
			[return: MarshalAs(UnmanagedType.Interface)]
			get;
			[param: In]
			[param: MarshalAs(UnmanagedType.Interface)]
			set;
		}

		/// <summary>
		/// The getter and setter both marshal the value as a BSTR.
		/// </summary>
		[DispId(1610678276)]
		string FieldOrder
		{
			[return: MarshalAs(UnmanagedType.BStr)]
			get;
			[param: In]
			[param: MarshalAs(UnmanagedType.BStr)]
			set;
		}

		/// <summary>
		/// IndexerName exposes this indexer under the name FieldWidth, so it appears as a property
		/// keyed by a field name that is marshaled as a BSTR.
		/// </summary>
		[DispId(1610678278)]
		[IndexerName("FieldWidth")]
		int this[[In, MarshalAs(UnmanagedType.BStr)] string fieldName] { get; [param: In]set; }

		[DispId(1610678280)]
		int FrozenFields
		{
			// No marshaling attributes are needed here because an int crosses COM unchanged.
			get;
			[param: In]set;
		}
	}
	/// <summary>
	/// viewer interface.
	/// </summary>
	[ComImport]
	[Guid("2DAF7BFC-0D1F-47CD-B9D5-D334D300CCA6")]
	[InterfaceType(ComInterfaceType.InterfaceIsIUnknown)]
    [TypeLibType(TypeLibTypeFlags.FOleAutomation)]
	public interface ITableViewOutput
	{
		void SetPosition([In] int left, [In] int top, [In] int width, [In] int height);

        /// <summary>
        /// ComAliasName tags the return value and hDC with the OLE_HANDLE alias, but both are still
        /// passed as 32-bit ints. The call also takes the dpi, the target rectangle and a starting
        /// row and column.
        /// </summary>
        [return: ComAliasName("ESRI.ArcGIS.esriSystem.OLE_HANDLE")]
		int Output([In, ComAliasName("ESRI.ArcGIS.esriSystem.OLE_HANDLE")] int hDC, [In] int dpi, [In] int left, [In] int top, [In] int width, [In] int height, [In] int startRow, [In] int startCol);
	}
	/// <summary>
	/// versioning interface for versionmanager
	/// </summary>
	[ComImport]
	[Guid("FB895241-121E-11D3-80BA-0080C7625171")]
	[InterfaceType(ComInterfaceType.InterfaceIsIUnknown)]
    [TypeLibType(TypeLibTypeFlags.FOleAutomation)]
	public interface IVersionManager
	{
		/// <summary>
		/// The versioned workspace is passed in as a COM interface pointer.
		/// </summary>
		void DoModal([In, MarshalAs(UnmanagedType.Interface)] ESRI.ArcGIS.Geodatabase.IVersionedWorkspace vw);
	}
	/// <summary>
	/// events interface for versionmanager
	/// </summary>
	[ComImport]
	[Guid("2F6252B5-9401-492E-81F8-47B795A3F5CF")]
	[InterfaceType(ComInterfaceType.InterfaceIsIUnknown)]
	[TypeLibType(TypeLibTypeFlags.FOleAutomation)]
	public interface IVersionManagerEvents
	{
		/// <summary>
		/// Each event method receives the affected version as an interface pointer, and the three
		/// delegates below copy these signatures.
		/// </summary>
		void OnVersionRenamed([In, MarshalAs(UnmanagedType.Interface)] ESRI.ArcGIS.Geodatabase.IVersion vers);

		void OnVersionDeleted([In, MarshalAs(UnmanagedType.Interface)] ESRI.ArcGIS.Geodatabase.IVersion vers);

		void OnVersionCreated([In, MarshalAs(UnmanagedType.Interface)] ESRI.ArcGIS.Geodatabase.IVersion vers);
	}
	/// <summary>
	/// Delegates for Event Handling for VersionManager.
	/// </summary>
    [ComVisible(false)]
	public delegate void IVersionManagerEvents_OnVersionCreatedEventHandler([In, MarshalAs(UnmanagedType.Interface)] ESRI.ArcGIS.Geodatabase.IVersion vers);

	[ComVisible(false)]
	public delegate void IVersionManagerEvents_OnVersionDeletedEventHandler([In, MarshalAs(UnmanagedType.Interface)] ESRI.ArcGIS.Geodatabase.IVersion vers);

	[ComVisible(false)]
	public delegate void IVersionManagerEvents_OnVersionRenamedEventHandler([In, MarshalAs(UnmanagedType.Interface)] ESRI.ArcGIS.Geodatabase.IVersion vers);

	/// <summary>
	/// Coclass of NewVersionDialog.
	/// </summary>
	[Guid("FB895242-121E-11D3-80BA-0080C7625171")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ClassInterface(ClassInterfaceType.None)]
	[ComImport]
	public class NewVersionDialogClass : NewVersionDialog, INewVersionDialog
	{
		/// <summary>
		/// The method is extern and has no body, so the runtime forwards the call to the COM object
		/// created from the class GUID; FCanCreate lets that object be created directly, and
		/// ClassInterface None means no class interface is exposed.
		/// </summary>
		public virtual extern bool DoModal();
	}

}
