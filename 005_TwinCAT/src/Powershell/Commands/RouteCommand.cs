using System.Management.Automation;
using TwinCAT;
using TwinCAT.SystemService;
using TwinCAT.SystemService.Properties;
using TwinCAT.Ads;

namespace TwinCAT.Powershell.Commands
{
	/// <summary>
	/// The abstract base class for all Route commands.
	/// </summary>
	public abstract class RouteCommand : BaseCommand
	{
		#region RouteIdentifier
		/// <summary>
		/// Gets or sets the target route identifier.
		/// </summary>
		/// <value>The target route identifier.</value>
		[Parameter(ValueFromPipeline=true)]
		public RouteIdentifier TargetRoute
		{
			get{return (RouteIdentifier)base.Identifier;}
			set{base.Identifier = value;}		
		}
		#endregion

	}
}
