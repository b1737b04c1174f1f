using System.ComponentModel;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel.Composition;
using System.Reflection.Emit;
using System.Windows.Forms;
using TwinCAT;
using TwinCAT.Ads;
using TwinCAT.Security;
using TwinCAT.ErrorHandling;
using TwinCAT.SystemService;
using TwinCAT.SystemService.Controls;
using TwinCAT.SystemService.Design;
using TwinCAT.SystemService.Navigation;
using TwinCAT.SystemService.Properties;
using TwinCAT.SystemService.Security;
using TwinCAT.PostFilter;

namespace TwinCAT.SystemService.Controls
{
	/// <summary> 
	/// Represents the view to a particular Route. 
	/// </summary>
    [ToolboxItem(false)]
    [Export(typeof(IRouteControl))]
    public partial class RouteControl : ShellServiceControl, IRouteControl
	{
		
		#region Commands Handling
		/// <summary>
		/// Gets the commands.
		/// </summary>
		/// <value>The commands.</value>
		public IList Commands
		{
			// Always null. This control exposes no command list.
			get
			{
				return null;
			}
		}
		
		#endregion
		#region Properties
		/// <summary>
		/// Gets the get routes command.
		/// </summary>
		/// <value>The get routes command.</value>
		public TwinCAT.SystemService.Commands.GetRoutesCommand GetRoutesCommand
		{
			// The command is returned as held by the control, and it may be null.
			get
			{
                return this._getRoutesCommand;
			}
		}
		/// <summary>
		/// Gets the get static routes command.
		/// </summary>
		/// <value>The get static routes command.</value>
		public TwinCAT.SystemService.Commands.GetRoutesCommand GetStaticRoutesCommand
		{
			get
			{
                return this._getStaticRoutesCommand;
			}
		}
		#endregion
       
		#region Constructor

		/// <summary> 
		/// Creates a new instance. 
		/// </summary>
		public RouteControl()
		{
            // Components must exist before the columns combo box is configured. Binding
            // ValueMember and DisplayMember before attaching the handler and filling the list
            // keeps items bound to Id and DisplayName when the handler first runs.
            InitializeComponent();
            _ctlRoutesList.AutoSyncColumns = true;
            _columnsComboBox.ComboBox.ValueMember = "Id";
            _columnsComboBox.ComboBox.DisplayMember = "DisplayName";
            _columnsComboBox.ComboBox.SelectedIndexChanged += _cmbColumns_SelectedIndexChanged;
            RefreshColumnsList();
		}
       
        /// <summary>
        /// Gets the group box.
        /// </summary>
        /// <value>The group box.</value>
        public GroupBox GroupBox
        {
            get{return _groupBoxRoutes;}
        }
		#endregion //Constructors
    }
}
