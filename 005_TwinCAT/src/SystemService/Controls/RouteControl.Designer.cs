using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using TwinCAT.SystemService.Commands;
using TwinCAT.UI.Controls.ObjectsControl;

namespace TwinCAT.SystemService.Controls
{
    partial class RouteControl
    {
        private System.ComponentModel.IContainer components = null;
        private GetRoutesCommand _getRoutesCommand;
        private GetRoutesCommand _getStaticRoutesCommand;
        private GroupBox _groupBoxRoutes;
        private ToolStrip _toolStrip;
        private ToolStripLabel _columnsLabel;
        private ToolStripComboBox _columnsComboBox;
        private MaskObjectsListView _ctlRoutesList;

        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                if (components != null) components.Dispose();
                DisposeCommands();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this._groupBoxRoutes = new GroupBox();
            this._toolStrip = new ToolStrip();
            this._columnsLabel = new ToolStripLabel();
            this._columnsComboBox = new ToolStripComboBox();
            this._ctlRoutesList = new MaskObjectsListView();
            this._groupBoxRoutes.SuspendLayout();
            this._toolStrip.SuspendLayout();
            this.SuspendLayout();
            // _columnsLabel
            this._columnsLabel.Name = "_columnsLabel";
            this._columnsLabel.Text = "Sort by:";
            // _columnsComboBox
            this._columnsComboBox.Name = "_columnsComboBox";
            this._columnsComboBox.DropDownStyle = ComboBoxStyle.DropDownList;
            // _toolStrip
            this._toolStrip.Items.AddRange(new ToolStripItem[] { this._columnsLabel, this._columnsComboBox });
            this._toolStrip.Name = "_toolStrip";
            // _ctlRoutesList
            this._ctlRoutesList.Dock = DockStyle.Fill;
            this._ctlRoutesList.Name = "_ctlRoutesList";
            // _groupBoxRoutes
            this._groupBoxRoutes.Controls.Add(this._ctlRoutesList);
            this._groupBoxRoutes.Controls.Add(this._toolStrip);
            this._groupBoxRoutes.Dock = DockStyle.Fill;
            this._groupBoxRoutes.Name = "_groupBoxRoutes";
            this._groupBoxRoutes.Text = "Routes";
            // RouteControl
            this.Controls.Add(this._groupBoxRoutes);
            this.Name = "RouteControl";
            this.Size = new System.Drawing.Size(560, 260);
            this._toolStrip.ResumeLayout(false);
            this._toolStrip.PerformLayout();
            this._groupBoxRoutes.ResumeLayout(false);
            this._groupBoxRoutes.PerformLayout();
            this.ResumeLayout(false);
        }

        /// <summary>
        /// Offers the list's columns (Id = column index, DisplayName = header) in the columns combo box.
        /// </summary>
        private void RefreshColumnsList()
        {
            _columnsComboBox.ComboBox.DataSource = _ctlRoutesList.Columns.Cast<ColumnHeader>()
                .Select((column, index) => new { Id = index, DisplayName = column.Text }).ToList();
        }

        /// <summary>
        /// Sorts the routes by the chosen column.
        /// </summary>
        private void _cmbColumns_SelectedIndexChanged(object sender, EventArgs e)
        {
            object id = _columnsComboBox.ComboBox.SelectedValue;
            if (id is int)
            {
                _ctlRoutesList.ListViewItemSorter = new ColumnComparer((int)id);
                _ctlRoutesList.Sort();
            }
        }

        /// <summary>
        /// Reads the current and the static routes of the new target and lists them.
        /// </summary>
        protected override void OnTargetChanged(EventArgs e)
        {
            base.OnTargetChanged(e);
            DisposeCommands();
            if (Target == null) return;
            _getRoutesCommand = new GetRoutesCommand(Target, RouteType.Current, new SystemServiceContext());
            _getStaticRoutesCommand = new GetRoutesCommand(Target, RouteType.Static, new SystemServiceContext());
            _getRoutesCommand.Execute();
            _getStaticRoutesCommand.Execute();

            var rows = new List<object>();
            foreach (RouteTarget route in _getRoutesCommand.ResultRoutes)
                rows.Add(new { Name = route.Name, NetId = route.NetId.ToString(), Address = route.Address, Kind = route is SubRoute ? "Sub-route" : "Current" });
            foreach (RouteTarget route in _getStaticRoutesCommand.ResultRoutes)
                rows.Add(new { Name = route.Name, NetId = route.NetId.ToString(), Address = route.Address, Kind = "Static" });
            _ctlRoutesList.SetObjects(rows);
            RefreshColumnsList();
        }

        private void DisposeCommands()
        {
            if (_getRoutesCommand != null) _getRoutesCommand.Dispose();
            if (_getStaticRoutesCommand != null) _getStaticRoutesCommand.Dispose();
        }

        private class ColumnComparer : IComparer
        {
            private readonly int _column;

            public ColumnComparer(int column) { _column = column; }

            public int Compare(object x, object y)
            {
                return string.Compare(((ListViewItem)x).SubItems[_column].Text, ((ListViewItem)y).SubItems[_column].Text, StringComparison.CurrentCulture);
            }
        }
    }
}
