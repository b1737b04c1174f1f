// Stand-in for the vendor library's UI base controls used by 005_TwinCAT (shell and scope view controls, objects list view).
using System;
using System.Collections;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;
using TwinCAT.Ads;

namespace TwinCAT.SystemService.Controls
{
    /// <summary>Base of the controls that show one target system; derived controls react to a new target.</summary>
    public class ShellServiceControl : UserControl
    {
        AmsNetId _target;

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public AmsNetId Target
        {
            get { return _target; }
            set { _target = value; OnTargetChanged(EventArgs.Empty); }
        }

        protected virtual void OnTargetChanged(EventArgs e) { }
    }
}

namespace TwinCAT.ScopeView
{
    public class ScopeViewControl : UserControl { }
}

namespace TwinCAT.UI.Controls.ObjectsControl
{
    /// <summary>A details list view showing objects, one column per public property.</summary>
    public class MaskObjectsListView : ListView
    {
        public MaskObjectsListView()
        {
            View = View.Details;
            FullRowSelect = true;
        }

        /// <summary>When true, SetObjects builds the columns from the objects' properties.</summary>
        public bool AutoSyncColumns { get; set; }

        public void SetObjects(IEnumerable objects)
        {
            var items = objects.Cast<object>().ToList();
            var props = items.Count > 0 ? TypeDescriptor.GetProperties(items[0]).Cast<PropertyDescriptor>().Where(p => p.IsBrowsable).ToList() : null;
            BeginUpdate();
            Items.Clear();
            if (AutoSyncColumns && props != null)
            {
                Columns.Clear();
                foreach (var p in props) Columns.Add(p.Name, p.DisplayName);
            }
            foreach (var item in items)
            {
                var itemProps = TypeDescriptor.GetProperties(item);
                var texts = Columns.Cast<ColumnHeader>().Select(c => Convert.ToString(itemProps[c.Name]?.GetValue(item))).ToArray();
                Items.Add(new ListViewItem(texts) { Tag = item });
            }
            if (AutoSyncColumns) AutoResizeColumns(ColumnHeaderAutoResizeStyle.ColumnContent);
            EndUpdate();
        }
    }
}
