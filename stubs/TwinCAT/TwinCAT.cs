// Stand-in for the vendor library's session and connection abstractions used by 005_TwinCAT.
using System;

namespace TwinCAT
{
    public interface ISession
    {
        ISessionProvider Provider { get; }
    }

    /// <summary>Export contract of session providers.</summary>
    public interface ISessionProvider
    {
        string Name { get; }
    }

    public interface ISessionSettings { }

    public abstract class SessionProvider<TSession, TAddress, TSettings> : ISessionProvider
    {
        public abstract string Name { get; }
        public abstract TSession Create(TAddress address, TSettings settings);
    }

    public interface IConnection
    {
        bool IsConnected { get; }
    }

    public enum ConnectionState { Disconnected, Connected }

    public enum ConnectionStateChangedReason { Established, Closed }

    public class ConnectionStateChangedEventArgs : EventArgs
    {
        public ConnectionStateChangedEventArgs(ConnectionStateChangedReason reason, ConnectionState newState, ConnectionState oldState)
        {
            Reason = reason;
            NewState = newState;
            OldState = oldState;
        }

        public ConnectionStateChangedReason Reason { get; }
        public ConnectionState NewState { get; }
        public ConnectionState OldState { get; }
    }
}
