/*
 * Registers as a service behavior that adds a message inspector to each endpoint dispatcher of the
 * host; the other two behavior hooks do nothing. For each outgoing reply that reports IsFault, the
 * inspector sets an HTTP response property with status OK and then wraps the reply in
 * FaultBodyMessage. The wrapper copies the fault's headers and properties, including the new
 * status, and writes the original fault body when asked. The client therefore still receives the
 * fault payload.
 */
using System;
using System.Collections.ObjectModel;
using System.Net;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.ServiceModel.Description;
using System.ServiceModel.Dispatcher;
using System.Xml;

namespace TwinCAT.Ads.Wcf.BehaviorAttributes
{
    /// <summary>
    /// Sends fault replies with HTTP status 200 instead of 500: a browser plug-in's HTTP stack hides the body of a 500
    /// reply, so its client would never see the fault details.
    /// </summary>
    [AttributeUsage(AttributeTargets.Class)]
    public sealed class SilverlightFaultBehaviorAttribute : Attribute, IServiceBehavior
    {
        public void AddBindingParameters(ServiceDescription serviceDescription, ServiceHostBase serviceHostBase, Collection<ServiceEndpoint> endpoints, BindingParameterCollection bindingParameters)
        {
        }

        public void ApplyDispatchBehavior(ServiceDescription serviceDescription, ServiceHostBase serviceHostBase)
        {
            foreach (ChannelDispatcher channelDispatcher in serviceHostBase.ChannelDispatchers)
            {
                foreach (EndpointDispatcher endpointDispatcher in channelDispatcher.Endpoints)
                {
                    // Each endpoint of every channel dispatcher gets its own inspector instance.
                    endpointDispatcher.DispatchRuntime.MessageInspectors.Add(new FaultStatusInspector());
                }
            }
        }

        public void Validate(ServiceDescription serviceDescription, ServiceHostBase serviceHostBase)
        {
        }

        private sealed class FaultStatusInspector : IDispatchMessageInspector
        {
            public object AfterReceiveRequest(ref Message request, IClientChannel channel, InstanceContext instanceContext)
            {
                // Nothing from the request is needed, so the correlation state passed to
                // BeforeSendReply is null.
                return null;
            }

            public void BeforeSendReply(ref Message reply, object correlationState)
            {
                if (reply != null && reply.IsFault)
                {
                    HttpResponseMessageProperty property = new HttpResponseMessageProperty();
                    property.StatusCode = HttpStatusCode.OK;
                    // The property is set before wrapping so that the copy made in the
                    // FaultBodyMessage constructor carries the 200 status.
                    reply.Properties[HttpResponseMessageProperty.Name] = property;
                    // Mono's HTTP transport answers 500 for any reply that says IsFault, whatever the property says.
                    reply = new FaultBodyMessage(reply);
                }
            }
        }

        /// <summary>The fault reply's headers, properties and body in a message that does not report IsFault.</summary>
        private sealed class FaultBodyMessage : Message
        {
            private readonly Message fault;
            private readonly MessageHeaders headers;
            private readonly MessageProperties properties;

            public FaultBodyMessage(Message fault)
            {
                this.fault = fault;
                // Headers and properties are copied here, so later changes to the original reply
                // do not reach the wrapper.
                headers = new MessageHeaders(fault.Headers);
                properties = new MessageProperties(fault.Properties);
            }

            public override MessageHeaders Headers { get { return headers; } }
            public override MessageProperties Properties { get { return properties; } }
            public override MessageVersion Version { get { return fault.Version; } }

            protected override void OnWriteBodyContents(XmlDictionaryWriter writer)
            {
                // The original fault writes its own body, so the fault XML stays the same while
                // IsFault keeps the Message default of false.
                fault.WriteBodyContents(writer);
            }
        }
    }
}
