// Stand-in for the VSTO runtime (Microsoft.Office.Tools, .Ribbon, .Outlook): the add-in base, the
// factories, the ribbon designer's objects (tabs, groups, buttons and their Load and Click events)
// and the Outlook form-region collections. There is no Office host: a host program creates the
// add-in, its ribbons and the application object, and raises Load and Click itself
// (RibbonBase.PerformLoad, RibbonButton.PerformClick).
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Reflection;
using Microsoft.Office.Core;
using Microsoft.Office.Tools.Ribbon;

namespace Microsoft.Office.Tools
{
    /// <summary>Hands out the ribbon factory of the add-in.</summary>
    public class Factory
    {
        private readonly RibbonFactory ribbonFactory = new RibbonFactory();
        public virtual RibbonFactory GetRibbonFactory() => ribbonFactory;
    }

    /// <summary>The add-in: Startup and Shutdown, and the ribbons it creates.</summary>
    public abstract class AddInBase : Component
    {
        private IRibbonExtension[] ribbons;

        public event EventHandler Startup;
        public event EventHandler Shutdown;

        /// <summary>The host starts the add-in: Initialize, then Startup.</summary>
        public virtual void OnStartup()
        {
            Initialize();
            Startup?.Invoke(this, EventArgs.Empty);
        }

        public virtual void OnShutdown()
        {
            Shutdown?.Invoke(this, EventArgs.Empty);
        }

        protected virtual void Initialize() { }

        /// <summary>The ribbons of the add-in, asked for once through CreateRibbonExtensibilityObject.</summary>
        public IRibbonExtension[] Ribbons => ribbons ?? (ribbons = (CreateRibbonExtensibilityObject() as RibbonManager)?.Ribbons ?? new IRibbonExtension[0]);

        protected virtual IRibbonExtension[] CreateRibbonObjects() => new IRibbonExtension[0];

        /// <summary>What the add-in hands the host for its ribbons: by default those of CreateRibbonObjects.</summary>
        protected virtual IRibbonExtensibility CreateRibbonExtensibilityObject() => new RibbonManager(CreateRibbonObjects());

        protected virtual object RequestService(Guid serviceGuid) => null;
    }
}

namespace Microsoft.Office.Tools.Outlook
{
    public class Factory : Microsoft.Office.Tools.Factory
    {
    }

    public interface IFormRegion
    {
    }

    /// <summary>The add-in base of Outlook add-ins: its form regions, all or those of one window.</summary>
    public abstract class OutlookAddInBase : AddInBase
    {
        private readonly List<IFormRegion> formRegions = new List<IFormRegion>();

        public IList<IFormRegion> GetFormRegions() => formRegions;

        public FormRegionCollectionBase GetFormRegions(object window, Type collectionType)
        {
            return (FormRegionCollectionBase)Activator.CreateInstance(collectionType, BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic, null, new object[] { formRegions }, null);
        }
    }

    public abstract class FormRegionCollectionBase : ReadOnlyCollection<IFormRegion>
    {
        protected FormRegionCollectionBase(IList<IFormRegion> list) : base(list ?? new List<IFormRegion>()) { }
    }
}

namespace Microsoft.Office.Tools.Ribbon
{
    public interface IRibbonExtension
    {
        string Name { get; }
        string RibbonType { get; }
    }

    /// <summary>Creates the ribbon controls and keeps the ribbons made with it.</summary>
    public class RibbonFactory
    {
        internal readonly List<RibbonBase> ribbons = new List<RibbonBase>();

        public RibbonTab CreateRibbonTab() => new RibbonTab();
        public RibbonGroup CreateRibbonGroup() => new RibbonGroup();
        public RibbonButton CreateRibbonButton() => new RibbonButton();
        public IRibbonExtensibility CreateRibbonManager(IRibbonExtension[] ribbons) => new RibbonManager(ribbons);
    }

    /// <summary>The ribbons an add-in hands the host.</summary>
    public class RibbonManager : IRibbonExtensibility
    {
        internal RibbonManager(IRibbonExtension[] ribbons) { Ribbons = ribbons ?? new IRibbonExtension[0]; }
        public IRibbonExtension[] Ribbons { get; }
    }

    public class RibbonUIEventArgs : EventArgs
    {
        public RibbonUIEventArgs(object ribbonUI = null) { RibbonUI = ribbonUI; }
        public object RibbonUI { get; }
    }

    public class RibbonControlEventArgs : EventArgs
    {
        public RibbonControlEventArgs(RibbonControl control) { Control = control; }
        public RibbonControl Control { get; }
        public object Context => null;
    }

    public abstract class RibbonBase : Component, IRibbonExtension
    {
        protected RibbonBase(RibbonFactory factory)
        {
            Factory = factory ?? throw new ArgumentNullException(nameof(factory));
            factory.ribbons.Add(this);
        }

        public RibbonFactory Factory { get; }
        public string Name { get; set; } = "";
        public string RibbonType { get; set; } = "";
        public IList<RibbonTab> Tabs { get; } = new List<RibbonTab>();
        public object Context { get; set; }

        public event EventHandler<RibbonUIEventArgs> Load;

        /// <summary>The host loads the ribbon: raises Load.</summary>
        public void PerformLoad()
        {
            Load?.Invoke(this, new RibbonUIEventArgs());
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) Factory.ribbons.Remove(this);
            base.Dispose(disposing);
        }
    }

    public abstract class RibbonComponent : Component
    {
        public string Name { get; set; } = "";
        public object Tag { get; set; }
        public void SuspendLayout() { }
        public void ResumeLayout(bool performLayout = true) { }
        public void PerformLayout() { }
    }

    public abstract class RibbonControl : RibbonComponent
    {
        public bool Visible { get; set; } = true;
        public bool Enabled { get; set; } = true;
    }

    public class RibbonTab : RibbonComponent
    {
        internal RibbonTab() { }
        public string Label { get; set; } = "";
        public bool Visible { get; set; } = true;
        public IList<RibbonGroup> Groups { get; } = new List<RibbonGroup>();
    }

    public class RibbonGroup : RibbonControl
    {
        internal RibbonGroup() { }
        public string Label { get; set; } = "";
        public IList<RibbonControl> Items { get; } = new List<RibbonControl>();
    }

    public class RibbonButton : RibbonControl
    {
        internal RibbonButton() { }
        public string Label { get; set; } = "";
        public Image Image { get; set; }
        public bool ShowImage { get; set; }
        public bool ShowLabel { get; set; } = true;
        public RibbonControlSize ControlSize { get; set; } = RibbonControlSize.RibbonControlSizeRegular;
        public string ScreenTip { get; set; }

        public event EventHandler<RibbonControlEventArgs> Click;

        /// <summary>The host clicks the button: raises Click.</summary>
        public void PerformClick()
        {
            Click?.Invoke(this, new RibbonControlEventArgs(this));
        }
    }

    /// <summary>The ribbons of the add-in as a read-only collection.</summary>
    public abstract class RibbonReadOnlyCollection : IEnumerable<IRibbonExtension>
    {
        private readonly RibbonFactory factory;
        protected RibbonReadOnlyCollection(RibbonFactory factory) { this.factory = factory; }
        internal RibbonFactory RibbonFactory => factory;

        /// <summary>The ribbon of type T that was made with this factory; Nothing when there is none.</summary>
        protected T GetRibbon<T>() where T : RibbonBase => factory.ribbons.OfType<T>().FirstOrDefault();

        public IEnumerator<IRibbonExtension> GetEnumerator() => factory.ribbons.Cast<IRibbonExtension>().GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }

    public abstract class RibbonCollectionBase : RibbonReadOnlyCollection
    {
        protected RibbonCollectionBase(RibbonFactory factory) : base(factory) { }

        /// <summary>The collection of ribbons of one window (explorer or inspector): here, those of the add-in.</summary>
        protected T GetRibbonContextCollection<T>(object context) where T : RibbonCollectionBase
        {
            return (T)Activator.CreateInstance(typeof(T), BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic, null, new object[] { RibbonFactory }, null);
        }
    }
}
