using System;
using System.Diagnostics;
using System.Reflection;
using System.Text;

namespace TwinCAT.Ads.Wcf
{
    /// <summary>The service's log: its lines go to the Trace listeners of the host (app.config or code).</summary>
    internal static class Logging
    {
        public static void WriteInfo(string message)
        {
            Trace.TraceInformation(message);
        }

        public static void WriteError(string where, Exception exception)
        {
            Trace.TraceError(where + ": " + exception);
        }

        /// <summary>"Name(param1=arg1, param2=arg2)", pairing the method's parameters with the argument texts.</summary>
        public static string CreateInfoMessage(MethodBase method, string[] arguments, ParameterInfo[] parameters)
        {
            StringBuilder text = new StringBuilder(method.Name).Append('(');
            for (int i = 0; i < parameters.Length; i++)
            {
                if (i > 0) text.Append(", ");
                text.Append(parameters[i].Name).Append('=').Append(i < arguments.Length ? arguments[i] : "");
            }
            return text.Append(')').ToString();
        }
    }
}
