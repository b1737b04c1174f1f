using System.Windows.Forms;

namespace TwinCAT.SystemService.Controls
{
    partial class ShellScopeViewControl
    {
        private System.ComponentModel.IContainer components = null;
        private ShellScopeView _shellScopeView;
        private TableLayoutPanel _layout;
        private Label _routeNameLabel;
        private Label _netIdLabel;
        private Label _ipAddressLabel;

        public ShellScopeViewControl()
        {
            InitializeComponent();
            RefreshLabels();
        }

        /// <summary>
        /// Gets or sets the scope view whose route the control shows.
        /// </summary>
        public ShellScopeView ShellScopeView
        {
            get { return _shellScopeView; }
            set
            {
                _shellScopeView = value;
                RefreshLabels();
            }
        }

        private void RefreshLabels()
        {
            _routeNameLabel.Text = "Route: " + RouteName;
            _netIdLabel.Text = "NetId: " + NetId;
            _ipAddressLabel.Text = "Address: " + IPAddress;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null) components.Dispose();
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this._layout = new TableLayoutPanel();
            this._routeNameLabel = new Label();
            this._netIdLabel = new Label();
            this._ipAddressLabel = new Label();
            this._layout.SuspendLayout();
            this.SuspendLayout();
            this._routeNameLabel.AutoSize = true;
            this._routeNameLabel.Name = "_routeNameLabel";
            this._netIdLabel.AutoSize = true;
            this._netIdLabel.Name = "_netIdLabel";
            this._ipAddressLabel.AutoSize = true;
            this._ipAddressLabel.Name = "_ipAddressLabel";
            this._layout.ColumnCount = 1;
            this._layout.Controls.Add(this._routeNameLabel, 0, 0);
            this._layout.Controls.Add(this._netIdLabel, 0, 1);
            this._layout.Controls.Add(this._ipAddressLabel, 0, 2);
            this._layout.Dock = DockStyle.Fill;
            this._layout.Name = "_layout";
            this._layout.RowCount = 3;
            this.Controls.Add(this._layout);
            this.Name = "ShellScopeViewControl";
            this.Size = new System.Drawing.Size(300, 80);
            this._layout.ResumeLayout(false);
            this._layout.PerformLayout();
            this.ResumeLayout(false);
        }
    }
}
