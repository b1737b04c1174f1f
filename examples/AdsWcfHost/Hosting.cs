/*
 * Builds the WCF host for TcAdsService and the client proxies that talk to it. Open registers two
 * behaviors, exposes the simplex contract over plain HTTP and the duplex contract over net.tcp,
 * and then opens the host. The two Create methods use bindings that match those endpoints, so each
 * client must be given the address of its own transport.
 */
using System.ServiceModel;
using TwinCAT.Ads.Wcf;
using TwinCAT.Ads.Wcf.BehaviorAttributes;

namespace AdsWcfHost
{
    /// <summary>Hosts TcAdsService: BasicHttpBinding for the simplex contract, NetTcpBinding for the duplex one.</summary>
    public static class Hosting
    {
        public static ServiceHost Open(string httpAddress, string tcpAddress)
        {
            ServiceHost host = new ServiceHost(typeof(TcAdsService));
            // Mono applies neither the service's own IServiceBehavior (its IErrorHandler) nor behavior attributes
            // other than ServiceBehavior: add them here.
            if (!host.Description.Behaviors.Contains(typeof(TcAdsService)))
                host.Description.Behaviors.Add(new TcAdsService());
            if (!host.Description.Behaviors.Contains(typeof(SilverlightFaultBehaviorAttribute)))
                host.Description.Behaviors.Add(new SilverlightFaultBehaviorAttribute());
            host.AddServiceEndpoint("TwinCAT.Ads.Wcf.ITcAdsServiceSimplex", new BasicHttpBinding(), httpAddress);
            // SecurityMode.None has to match the binding built in CreateDuplexClient, or the two
            // sides cannot agree on a channel.
            host.AddServiceEndpoint("TwinCAT.Ads.Wcf.ITcAdsServiceDuplex", new NetTcpBinding(SecurityMode.None), tcpAddress);
            // Called after every behavior and endpoint is added, because the service description
            // is fixed once the host is open.
            host.Open();
            return host;
        }

        public static IAdsSimplexClient CreateSimplexClient(string httpAddress)
        {
            return new ChannelFactory<IAdsSimplexClient>(new BasicHttpBinding(), httpAddress).CreateChannel();
        }

        public static IAdsDuplexClient CreateDuplexClient(ITcAdsServiceCallbacks callbacks, string tcpAddress)
        {
            // The InstanceContext wraps the callbacks object, so calls the service makes on the
            // duplex contract are delivered to it.
            return new DuplexChannelFactory<IAdsDuplexClient>(new InstanceContext(callbacks), new NetTcpBinding(SecurityMode.None), tcpAddress).CreateChannel();
        }
    }
}
