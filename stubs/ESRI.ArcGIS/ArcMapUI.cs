// Stand-in for the host GIS program's Framework and ArcMapUI object libraries, which can't be had
// here: the application and its document, which the host program builds.
using System;
using System.Collections.Generic;
using ESRI.ArcGIS.Carto;
using ESRI.ArcGIS.esriSystem;

namespace ESRI.ArcGIS.Framework
{
    public interface ICommandItem
    {
        void Execute();
    }

    /// <summary>A command of the host, run by Execute.</summary>
    public class CommandItem : ICommandItem
    {
        private readonly Action action;

        public CommandItem(Action action) { this.action = action; }
        public void Execute() { action(); }
    }

    public interface ICommandBars
    {
        ICommandItem Find(object identifier, bool noRecurse, bool noCreate);
    }

    /// <summary>The host's commands by their UID value; Find gives Nothing for one it doesn't have.</summary>
    public class CommandBars : ICommandBars
    {
        private readonly Dictionary<string, ICommandItem> commands = new Dictionary<string, ICommandItem>();

        public void Add(string uidValue, ICommandItem item) { commands[uidValue] = item; }

        public ICommandItem Find(object identifier, bool noRecurse, bool noCreate)
        {
            IUID uid = identifier as IUID;
            ICommandItem item;
            commands.TryGetValue(Convert.ToString(uid != null ? uid.Value : identifier), out item);
            return item;
        }
    }

    public interface IDocument
    {
        ICommandBars CommandBars { get; }
    }

    public interface IApplication
    {
        IDocument Document { get; }
        int hWnd { get; }
    }
}

namespace ESRI.ArcGIS.ArcMapUI
{
    using ESRI.ArcGIS.Framework;

    public interface IMxApplication
    {
    }

    public interface IContentsView
    {
        object SelectedItem { get; set; }
    }

    public class ContentsView : IContentsView
    {
        public object SelectedItem { get; set; }
    }

    public interface IMxDocument : IDocument
    {
        IMaps Maps { get; }
        IContentsView CurrentContentsView { get; }
        IActiveView ActiveView { get; }
        IPageLayout PageLayout { get; }
        void UpdateContents();
    }

    /// <summary>The document: its maps, the table of contents, the data view and the page layout.</summary>
    public class MxDocument : IMxDocument
    {
        private readonly Maps maps = new Maps();
        private readonly ContentsView contents = new ContentsView();
        private readonly ActiveView dataView = new ActiveView();
        private readonly ActiveView pageLayout = new ActiveView();
        private readonly CommandBars commandBars = new CommandBars();

        public IMaps Maps { get { return maps; } }
        public IContentsView CurrentContentsView { get { return contents; } }
        public IActiveView ActiveView { get { return dataView; } }
        public IPageLayout PageLayout { get { return pageLayout; } }
        public ICommandBars CommandBars { get { return commandBars; } }
        // The table of contents reads the layers as they are, so there is nothing to update.
        public void UpdateContents() { }
    }
}
