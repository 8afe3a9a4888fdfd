// Example for ESRI.ArcGIS.GeoDatabaseUI: what a caller of this library does. It implements the
// table view's data callbacks (ITableDataCallback2.TableSearch/TableUpdate and
// ITableViewCallback.Search) over a table, here the stubs' in-memory Geodatabase stand-in, then
// calls them through the interfaces as the host's grid would, with a null query filter, and prints
// the rows each returns. It exits 1 when a call returns no rows. The host's grid and
// NewVersionDialogClass (a COM class) can't be had here, so it creates neither.
using System;
using ESRI.ArcGIS.Geodatabase;
using ESRI.ArcGIS.GeoDatabaseUI;
using ESRI.ArcGIS.Geometry;

class TableCallback : ITableDataCallback2, ITableViewCallback
{
    private readonly ITable table;

    public TableCallback(ITable table) { this.table = table; }

    // The grid reads rows through TableSearch or Search, and edits them through TableUpdate.
    public ICursor TableSearch(IQueryFilter pQueryFilter, bool recycling) { return table.Search(pQueryFilter, recycling); }
    public ICursor TableUpdate(IQueryFilter pQueryFilter, bool recycling) { return table.Search(pQueryFilter, recycling); }
    public ICursor Search(IQueryFilter pQueryFilter, bool recycling) { return table.Search(pQueryFilter, recycling); }

    // The rest of ITableViewCallback: nothing to draw or edit here.
    public ISpatialReference SpatialReference { get { return null; } }
    public void SelectionChange(ISelectionSet pSelection, bool newSelectionSet) { }
    public void RefreshSelection(IEnvelope pRedrawArea) { }
    public void RefreshDisplay(IEnvelope pRedrawArea) { }
    public void RedrawFeatureLayer(IEnvelope pRedrawArea) { }
    public void StartEditOperation() { }
    public void StopEditOperation(string operationName) { }
    public void EnableEditUndoRedo(bool Enable) { }
    public void AbortEditOperation() { }
    public void ShowRelationshipTable(IRelationshipClass pRelationshipClass, bool showSource, ISelectionSet pOriginSelectionSet) { }
}

static class Program
{
    static int Main()
    {
        Table table = new Table();
        table.AddField(new Field("OBJECTID", esriFieldType.esriFieldTypeOID));
        table.AddField(new Field("NAME", esriFieldType.esriFieldTypeString));
        table.AddRow(1, "Main Street");
        table.AddRow(2, "Harbour Road");

        TableCallback callback = new TableCallback(table);
        ITableDataCallback2 data = callback;
        ITableViewCallback view = callback;

        int empty = 0;
        empty += Print("ITableDataCallback2.TableSearch", data.TableSearch(null, false));
        empty += Print("ITableDataCallback2.TableUpdate", data.TableUpdate(null, false));
        empty += Print("ITableViewCallback.Search", view.Search(null, true));
        return empty == 0 ? 0 : 1;
    }

    // Prints each row's values; returns 1 when the cursor gave no rows.
    static int Print(string call, ICursor cursor)
    {
        Console.WriteLine(call + ":");
        int count = 0;
        for (IRow row = cursor.NextRow(); row != null; row = cursor.NextRow(), count++)
        {
            string[] values = new string[row.Fields.FieldCount];
            for (int i = 0; i < values.Length; i++)
                values[i] = row.Fields.Field(i).Name + "=" + row.Value(i);
            Console.WriteLine("  " + string.Join(", ", values));
        }
        Console.WriteLine("  " + count + " row(s)");
        return count == 0 ? 1 : 0;
    }
}
