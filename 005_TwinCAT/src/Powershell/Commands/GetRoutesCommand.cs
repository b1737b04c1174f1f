/*
 * Declares the parameters of the PowerShell cmdlet registered as Get-Route, with no processing
 * logic in this part of the class. The target is required and can come from the pipeline, the port
 * is optional, and the Current and Static switches each belong to their own parameter set.
 */
using System.Management.Automation;

using TwinCAT.Ads;
using TwinCAT.SystemService;
using TwinCAT.SystemService.Services;

namespace TwinCAT.Powershell.Commands
{
	/// <summary>
	/// The Get-Route command returns all routes registered 
	/// on the targeted system.
	/// </summary>
	/// <example>
	/// <code>
	/// Get-Route -Target "TestSystem"
	/// </code>
	/// </example>
    [Cmdlet(VerbsCommon.Get, "Route", SupportsShouldProcess = false, ConfirmImpact = ConfirmImpact.None, DefaultParameterSetName = "CurrentRoute")]
    public class GetRoutesCommand : BaseCommand
	{
        /// <summary>
        /// Bound from position 0 or from pipeline input, and required in every parameter set
        /// because no set name is given.
        /// </summary>
        [Parameter(HelpMessage = "The target system of the route.", Position = 0, ValueFromPipeline = true, Mandatory = true)]
        public AmsNetId Target { get; set; }

        /// <summary>
        /// Nullable, so an omitted port stays null and is distinct from any real port value.
        /// </summary>
        [Parameter(HelpMessage = "The target ADS port of the command.", Position = 1)]
        public AmsPort? Port { get; set; }

        /// <summary>
        /// Mandatory only inside the "Current" set, so giving this switch selects that set.
        /// </summary>
        [Parameter(ParameterSetName = "Current", HelpMessage = "Lists the current active routes.", Mandatory = true)]
        public SwitchParameter Current { get; set; }

        /// <summary>
        /// Mandatory only inside the "Static" set, so it cannot be combined with Current in one
        /// call.
        /// </summary>
        [Parameter(ParameterSetName = "Static", HelpMessage = "Lists the static routes.", Mandatory = true)]
        public SwitchParameter Static { get; set; }
	}
}
