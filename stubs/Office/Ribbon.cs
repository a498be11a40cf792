// Stands in for the Visual Studio Tools for Office runtime of an Outlook add-in
// (Microsoft.Office.Tools.Ribbon, Microsoft.Office.Tools.Outlook), whose host is Outlook and not to be
// had here: the ribbon types the 043 add-in's designer code builds. The program playing Outlook's part
// (stubs/Office/OutlookHost) walks Tabs/Groups/Items and presses a button with PerformClick().
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using Microsoft.Office.Tools.Ribbon;

namespace Microsoft.Office.Tools.Outlook
{
    public class Factory
    {
        private readonly RibbonFactory ribbonFactory = new RibbonFactory();

        public RibbonFactory GetRibbonFactory() { return ribbonFactory; }
    }
}

namespace Microsoft.Office.Tools.Ribbon
{
    public enum RibbonControlIdType { Custom = 0, Office = 1 }

    public class RibbonControlId
    {
        public RibbonControlIdType ControlIdType { get; set; }

        public string OfficeId { get; set; }
    }

    public class RibbonControlEventArgs : EventArgs
    {
        public RibbonControlEventArgs(RibbonControl control) { Control = control; }

        public RibbonControl Control { get; }
    }

    public delegate void RibbonControlEventHandler(object sender, RibbonControlEventArgs e);

    public class RibbonUIEventArgs : EventArgs
    {
    }

    public delegate void RibbonUIEventHandler(object sender, RibbonUIEventArgs e);

    public class RibbonFactory
    {
        internal readonly List<RibbonBase> Ribbons = new List<RibbonBase>();

        public RibbonTab CreateRibbonTab() { return new RibbonTab(); }

        public RibbonGroup CreateRibbonGroup() { return new RibbonGroup(); }

        public RibbonButton CreateRibbonButton() { return new RibbonButton(); }

        public RibbonDialogLauncher CreateRibbonDialogLauncher() { return new RibbonDialogLauncher(); }
    }

    public class RibbonComponent : Component
    {
        public string Name { get; set; }

        public object Tag { get; set; }

        /// <summary>
        /// SuspendLayout, ResumeLayout and PerformLayout do nothing in this stub; no layout is
        /// computed or deferred.
        /// </summary>
        public void SuspendLayout() { }

        public void ResumeLayout(bool performLayout = true) { }

        public void PerformLayout() { }
    }

    public class RibbonControl : RibbonComponent
    {
        public string Label { get; set; }

        public bool Enabled { get; set; } = true;

        public bool Visible { get; set; } = true;
    }

    public class RibbonTab : RibbonControl
    {
        public RibbonControlId ControlId { get; } = new RibbonControlId();

        public IList<RibbonGroup> Groups { get; } = new List<RibbonGroup>();
    }

    public class RibbonGroup : RibbonControl
    {
        public RibbonDialogLauncher DialogLauncher { get; set; }

        public IList<RibbonControl> Items { get; } = new List<RibbonControl>();
    }

    public class RibbonDialogLauncher : RibbonComponent
    {
    }

    public class RibbonButton : RibbonControl
    {
        public Image Image { get; set; }

        public bool ShowImage { get; set; }

        public string SuperTip { get; set; }

        public string ScreenTip { get; set; }

        public event RibbonControlEventHandler Click;

        /// <summary>The user presses the button (the host's part).</summary>
        public void PerformClick()
        {
            if (Enabled) Click?.Invoke(this, new RibbonControlEventArgs(this));
        }
    }

    public class RibbonBase : RibbonComponent
    {
        public RibbonBase(RibbonFactory factory)
        {
            Factory = factory;
            factory.Ribbons.Add(this);
        }

        public RibbonFactory Factory { get; }

        public string RibbonType { get; set; }

        public IList<RibbonTab> Tabs { get; } = new List<RibbonTab>();

        public event RibbonUIEventHandler Load;

        /// <summary>Outlook shows the ribbon (the host's part).</summary>
        public void PerformLoad() { Load?.Invoke(this, new RibbonUIEventArgs()); }

        /// <summary>The ribbon's buttons, as the host lists them.</summary>
        public IEnumerable<RibbonButton> Buttons
        {
            get { return Tabs.SelectMany(t => t.Groups).SelectMany(g => g.Items).OfType<RibbonButton>(); }
        }
    }

    public abstract class RibbonCollectionBase
    {
        private readonly RibbonFactory factory;

        protected RibbonCollectionBase(RibbonFactory factory) { this.factory = factory; }

        /// <summary>
        /// Returns the first ribbon of type T that the factory has seen built, since each
        /// RibbonBase adds itself to the factory's list in its constructor.
        /// </summary>
        protected T GetRibbon<T>() where T : RibbonBase { return factory.Ribbons.OfType<T>().FirstOrDefault(); }

        /// <summary>
        /// The context argument is ignored here and this same collection is returned, whereas the
        /// real runtime picks the collection for the Outlook window given as context.
        /// </summary>
        protected T GetRibbonContextCollection<T>(object context) where T : RibbonCollectionBase { return this as T; }
    }
}
