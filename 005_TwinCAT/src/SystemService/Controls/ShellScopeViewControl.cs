using System.ComponentModel;
using System.Windows.Forms;

using TwinCAT.ScopeView;
using TwinCAT.SystemService;
using TwinCAT.SystemService.Controls;
using TwinCAT.SystemService.Design;

namespace TwinCAT.SystemService.Controls
{
    /// <summary>
    /// Summary description for ShellScopeViewControl.
    /// </summary>
    [ToolboxItem(false)]
    public partial class ShellScopeViewControl : ScopeViewControl
	{

        /// <summary>
        /// Gets the route name.
        /// </summary>
        /// <value>The name of the route.</value>
        public string RouteName
		{
			// Returns an empty string rather than null while no scope view is attached.
			get
			{
				if(ShellScopeView != null)
				{
					return ShellScopeView.RouteName;
				}
                return string.Empty;
            }
		}

        /// <summary>
        /// Gets the NetId.
        /// </summary>
        /// <value>The net id.</value>
        public string NetId
        {
            // Returns an empty string rather than null while no scope view is attached.
            get
            {
                if(ShellScopeView != null)
                {
                    return ShellScopeView.NetId;
                }
                return string.Empty;
            }
        }

        /// <summary>
        /// Gets the IP address.
        /// </summary>
        /// <value>The IP address.</value>
        public string IPAddress
        {
            // Returns an empty string rather than null while no scope view is attached.
            get
            {
                if(ShellScopeView != null)
                {
                    return ShellScopeView.IPAddress;
                }
                return string.Empty;
            }
        }
    }
}
