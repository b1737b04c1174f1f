namespace TwinCAT.SystemService.Properties
{
    using System.Globalization;
    using System.Resources;

    /// <summary>
    /// Strings of the system service commands (Resources.resx).
    /// </summary>
    internal static class Resources
    {
        private static ResourceManager s_resourceManager;

        internal static ResourceManager ResourceManager
        {
            get
            {
                if (s_resourceManager == null)
                {
                    s_resourceManager = new ResourceManager("TwinCAT.SystemService.Properties.Resources", typeof(Resources).Assembly);
                }
                return s_resourceManager;
            }
        }

        internal static CultureInfo Culture { get; set; }

        /// <summary>Status while the routes of {0} are read.</summary>
        internal static string GetRoutesCommand_Status
        {
            get { return ResourceManager.GetString("GetRoutesCommand_Status", Culture); }
        }

        /// <summary>Status after the routes of {0} were read.</summary>
        internal static string GetRoutesCommand_Status2
        {
            get { return ResourceManager.GetString("GetRoutesCommand_Status2", Culture); }
        }

        /// <summary>Error when no route to {0} is assigned.</summary>
        internal static string RouteNotAssigned_Error
        {
            get { return ResourceManager.GetString("RouteNotAssigned_Error", Culture); }
        }
    }
}
