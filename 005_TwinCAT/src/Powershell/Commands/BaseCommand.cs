using System;
using System.Management.Automation;
using TwinCAT.SystemService;

namespace TwinCAT.Powershell.Commands
{
    /// <summary>
    /// Base of the route cmdlets: processing a record runs the system service command the cmdlet
    /// stands for and writes its result to the pipeline.
    /// </summary>
    public abstract class BaseCommand : PSCmdlet
    {
        /// <summary>
        /// Gets or sets the identifier of the object the command works on.
        /// </summary>
        protected object Identifier { get; set; }

        protected override void ProcessRecord()
        {
            GetRoutesCommand getRoutes = this as GetRoutesCommand;
            if (getRoutes == null)
            {
                throw new PSNotSupportedException(this.MyInvocation.MyCommand.Name);
            }

            RouteType type = getRoutes.Static.IsPresent ? RouteType.Static : RouteType.Current;
            using (var command = new TwinCAT.SystemService.Commands.GetRoutesCommand(getRoutes.Target, type, new SystemServiceContext()))
            {
                try
                {
                    command.Execute();
                }
                catch (Exception ex)
                {
                    WriteError(new ErrorRecord(ex, "GetRoutesFailed", ErrorCategory.ConnectionError, getRoutes.Target));
                    return;
                }
                WriteObject(command.ResultRoutes, true);
            }
        }
    }
}
