/*
 * Reads the route list of a target system, either the currently active routes through repeated ADS
 * reads against the target's system service, or the static routes through a registry read,
 * depending on the RouteType given at construction. OnExecute dispatches on that type, lets an
 * optional heartbeat service align every resulting route, then marks the command succeeded and
 * updates the progress status. Reading current routes creates or reuses a session owned by this
 * command, which Dispose removes again. The result is exposed through ResultRoutes once execution
 * has finished.
 */
using System;
using System.Globalization;
using System.Net;
using TwinCAT;
using TwinCAT.Ads;
using TwinCAT.Core;
using TwinCAT.SystemService;
using TwinCAT.SystemService.Properties;
using TwinCAT.SystemService.Services;
using TwinCAT.PlugInFramework;
using TwinCAT.Network;

namespace TwinCAT.SystemService.Commands
{
	public class GetRoutesCommand : SystemServiceCommand
	{
		private AmsNetId _targetNetId;
		private RouteTargetCollection _resultRoutes;
		private RouteType _routesType;
		/// <summary>
		/// Overwritten in the constructor by the communication timeout, so MaxValue is only seen
		/// before construction completes; it is passed to ADS as whole milliseconds.
		/// </summary>
		private TimeSpan _timeout = TimeSpan.MaxValue;

		/// <summary>
		/// A null target throws ArgumentNullException; the type value is stored without any check.
		/// </summary>
		public GetRoutesCommand(AmsNetId targetSystem,RouteType type,SystemServiceContext context)
			: base("GetRoutesCommand",context)
		{
			if(targetSystem==null)
			{
				throw new ArgumentNullException("targetSystem");
			}
			_targetNetId = targetSystem;
			_routesType = type;
			// The global timeout is copied once here, so setting Timeout later affects only this
			// command.
			_timeout = CommunicationService.CommunicationTimeout;
		}

		/// <summary>
		/// Releases the sessions that getCurrentRoutes created with this command as their owner.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if ( disposing )
			{
				//Release the owned sessions
				Sessions.RemoveOwned( this );
			}

			base.Dispose( disposing );
		}


		public AmsNetId TargetNetId
		{
			get{return _targetNetId;}
		}

		/// <summary>
		/// Null until OnExecute has run one of the two readers.
		/// </summary>
		public RouteTargetCollection ResultRoutes
		{
			get{return _resultRoutes;}
		}

		public RouteType Type
		{
			get{return _routesType;}
		}

		protected override bool OnExecute(TwinCAT.Core.IProgressProvider progress )
		{
			progress.Status = string.Format(CultureInfo.CurrentCulture,Resources.GetRoutesCommand_Status,_targetNetId);
			try
			{
				if(_routesType == RouteType.Current)
				{
					_resultRoutes = getCurrentRoutes();
				}
				else if(_routesType == RouteType.Static)
				{
					_resultRoutes = getStaticRoutes();
				}
				else
				{
					// Any RouteType other than Current or Static throws here, before any route is
					// read.
					throw new NotImplementedException();
				}

                // For current routes this repeats the alignment already done while each route was
                // read.
                IHeartbeatService service = HeartbeatService;
                if(service != null)
                {
                    foreach(RouteTarget route in _resultRoutes)
                    {
                        service.Align(route);
                    }
                }
				// Reached only when reading and aligning all finished without an exception.
				SetSucceeded(true);
				progress.Status = string.Format(CultureInfo.CurrentCulture,Resources.GetRoutesCommand_Status2,_targetNetId);
			}
			catch(Exception ex)
			{
				throw ex;
			}
			return base.OnExecute(progress);
		}

        /// <summary>
        /// Gets the heartbeat service if available.
        /// </summary>
        private IHeartbeatService HeartbeatService
        {
            // Looks the service up again on every access, so code that tests it for null and then
            // uses it performs two lookups.
            get
            {
                IPlugIn plugin = null;
                ServiceContainer.Instance.TryGetService(typeof(IHeartbeatService), out plugin);
                IHeartbeatService service = (IHeartbeatService)plugin;
                return service;
            }
        }

        /// <summary>
        /// Gets the IP resolver service.
        /// </summary>
        private IIPResolverService IPResolver
        {
            get
            {
                return TwinCAT.Network.IPResolverService.Instance;
            }
        }

		/// <summary>
		/// Reads the static routes from the remote system
		/// </summary>
		private RouteTargetCollection getStaticRoutes()
		{
			if ( Disposed )
			{
				throw new ObjectDisposedException( "GetRoutesCommand" );
			}

			RouteTargetCollection routes = null;
			using( new SystemServiceMethodTrace( "Getting static routes from '{0}'",this._targetNetId ) )
			{
				// An unreachable target throws ErrorException with the route-not-assigned message
				// before any registry access.
				if(!Context.SystemService.IsReachable(_targetNetId))
				{
					throw new ErrorException(string.Format(CultureInfo.CurrentCulture,Resources.RouteNotAssigned_Error,_targetNetId));
				}
				try
				{
					// The registry helper does the actual read, with this command's timeout.
					routes = AdsRegistry.ReadStaticRoutes(_targetNetId,_timeout);
				}
				catch(Exception ex)
				{
					throw ex;
				}
			}
            
			return routes;
		}

		/// <summary>
		/// Gets or sets the timeout for routes query.
		/// </summary>
		public TimeSpan Timeout
		{
			get{return _timeout;}
			set{_timeout = value;}
		}

		/// <summary>
		/// Reads the current routes from the remote system
		/// </summary>
		private unsafe RouteTargetCollection getCurrentRoutes()
		{
			if ( Disposed )
			{
				throw new ObjectDisposedException( "GetRoutesCommand" );
			}

			// Routes are compared by NetId within this collection.
			RouteTargetCollection routes = new RouteTargetCollection(RouteTargetEqualityComparer<RouteTarget>.NetId);
			using( new SystemServiceMethodTrace( "Getting current routes from '{0}'",this._targetNetId ) )
			{
				// A SystemServiceNotStartedException passes through this block unchanged, while
				// every other failure, including the reachability ErrorException, is wrapped as
				// TargetNotOnlineException.
				try 
				{
					// Address of the system service port on the target; it is also the key used
					// for the session lookup.
					AmsAddress sysServAddress = new AmsAddress(this._targetNetId, AmsPort.SystemService);

					if(!Context.SystemService.IsReachable(_targetNetId))
					{
						throw new ErrorException(string.Format(CultureInfo.CurrentCulture,Resources.RouteNotAssigned_Error,_targetNetId));
					}
					Context.SystemService.EnsureServiceRunning();
                    // open session and conect if necessary
					if(!Sessions.Contains(sysServAddress))
					{
						// Created with this command as owner, so Dispose can release it.
						Sessions.CreateSession(sysServAddress,this);
					}
					if(!Sessions.IsConnected())
					{
						Sessions.Connect();
					}
                    // get the ADS session
					AdsSession session = CommunicationService.Sessions[sysServAddress];
					AdsConnection conn = session.Connection;

					// i is sent as the index offset of each read; readByte both holds the result
					// size and ends the loop at zero.
					int i=0;
					int readByte=0;
					// A single 2048-byte buffer is reused for every read, and each read fills it
					// from offset 0.
					AdsStream stream = new AdsStream(2048);
					using(AdsBinaryReader binReader = new AdsBinaryReader(stream))
					{
						// With routes at indices 0, 1 and 2, reads 0 to 2 return data, read 3
						// returns DeviceNoMoreHandles, readByte becomes 0, and the loop ends.
						do
						{
                            // 803= SYSTEMSERVICE__LISTONLINEROUTES
							AdsErrorCode err = conn.TryRead(803,(uint)i,stream,0,(int)stream.Length,(int)_timeout.TotalMilliseconds,out readByte);
							// DeviceNoMoreHandles means the end of the list; any other error
							// throws AdsErrorException, which the outer catch wraps.
							if(err!=AdsErrorCode.NoError)
							{
								if(err==AdsErrorCode.DeviceNoMoreHandles)
								{
									readByte=0;
								}
								else
								{
									TwinCAT.Ads.AdsErrorException ex = new AdsErrorException("GetRoutes failed!",err);
                                    throw ex;
								}
							}
                            // at least one route found
							if(readByte>0)
							{
                                AdsSysAddRemoteMarshaler marshaler = (AdsSysAddRemoteMarshaler)AdsSysAddRemoteMarshaler.CreateInstance("GetRoutesCommand");
                                AdsSysAddRemoteRequest request;
				                // Pins the buffer of the same stream that TryRead filled, so the
				                // marshaler decodes the entry that was just received.
				                fixed (byte* pRequest = ((AdsStream)binReader.BaseStream).GetBuffer())
				                {
                                    request = (AdsSysAddRemoteRequest)marshaler.MarshalNativeToManaged(new IntPtr(pRequest));
				                }

                                // skip localhost route
                                bool isLoopback = false;
                                {
                                    IPAddress addr = null;
                                    // An address that does not parse as an IP, such as a host
                                    // name, leaves isLoopback false and the route is kept.
                                    if(IPAddress.TryParse(request.address, out addr))
                                    {
                                        isLoopback = IPAddress.IsLoopback(addr);
                                    }
                                }
                                // Loopback entries are dropped together with all of their
                                // additional NetIds.
                                if(!isLoopback)
                                {
                                    RegisteredRoute route = new RegisteredRoute(request.name,
					                    new AmsNetId(request.netId),
					                    request.address,
					                    string.Empty,_targetNetId);

                                    if(this.IPResolver != null)
                                    {
                                        ReadOnlyNetworkAdapterCollection adapters = null;
                                        // When the resolver knows adapters for this NetId, their
                                        // IP addresses are set on the route.
                                        if(this.IPResolver.TryGetAdapters(route.NetId, out adapters))
                                        {
                                            route.SetIPAddress(adapters.AdaptersWithIPAddress.NICs);
                                        }
                                    }

                                    if(HeartbeatService != null)
                                    {
                                        HeartbeatService.Align(route);
                                    }

                                    // The parent is added before its sub-routes, so each parent
                                    // comes before its children in the result.
                                    routes.Add(route);
                                        
                                    if(request.addNetIds != null && request.addNetIds.Length >0)
                                    {
                                        SubRouteCollection subRoutes = new SubRouteCollection();
                                        for(int addNetIdIndex = 0; addNetIdIndex < request.addNetIds.Length; addNetIdIndex++)
                                        {
                                            AdsSysAddNetId addNetId = request.addNetIds[addNetIdIndex];
                                            IPAddress ipAddr = null;
                                            SubRoute subRoute = null;
                                            // Sub-routes use the parent's address string, not a
                                            // per-NetId address; if it does not parse, that
                                            // sub-route is skipped.
                                            if(IPAddress.TryParse(request.address, out ipAddr ))
                                            {
                                                RouteInfo subRouteInfo = new RouteInfo(addNetId.name,new AmsNetId(addNetId.netId),ipAddr);
                                                subRoute = new SubRoute(subRouteInfo, route, _targetNetId);
                                            }
                                            else
                                            {
                                                subRoute = null;
                                            }
                                            if(subRoute != null)
                                            {
                                                if(HeartbeatService != null)
                                                {
                                                    HeartbeatService.Align(subRoute);
                                                }
                                                subRoutes.Add(subRoute);
                                                // Each sub-route is kept both in its parent's list
                                                // and in the flat result.
                                                routes.Add(subRoute);
                                            }

                                        }
                                        // Only called when additional NetIds existed; the list can
                                        // still be empty if the address did not parse.
                                        route.SetSubRoutes(subRoutes);
                                    }
                                }
							}
							i++;
						}
						while(readByte>0);
					}
				}
				catch(SystemServiceNotStartedException notStartedExcep)
				{
					// We should throw the SystemServiceNotStartedException
					// We will catch it in the XAE System Service Handler to show 
					// the SystemServiceNotStarted dialog
					throw notStartedExcep;
				}
				catch(Exception ex)
				{
					// Any failure other than the not-started case is reported as the target being
					// offline, with the cause attached.
					TargetNotOnlineException newEx = new TargetNotOnlineException(_targetNetId,ex);
					throw newEx;
				}
			}
			// Empty if the very first read returned no bytes.
			return routes;
		}
	}
}
