using System.Windows.Forms;
using System.Drawing.Design;
using System.Design;
using MSTSCLib;
using TwinCAT.Ads;

namespace TwinCAT.SystemService
{
	/// <summary>
	/// Summary description for MsRdpClient.
	/// </summary>
	public partial class MsRdpClient : System.Windows.Forms.UserControl
	{
        

	}
}
