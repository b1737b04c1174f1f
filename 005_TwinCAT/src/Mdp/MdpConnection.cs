/*
 * Tracks a connected flag locally and never talks to a device. A new connection starts connected.
 * Connect and Disconnect flip the flag, and each raises ConnectionStateChanged only when the state
 * actually changes. Close is the same as Disconnect. Id comes from a counter shared by all
 * instances.
 */
using System;

namespace TwinCAT.Mdp
{
  public class MdpConnection : IConnection
  {
    private string _address;
    private bool _connected;

    private static int s_id;
    /// <summary>
    /// Each instance takes the next value of the shared static counter when it is built, so the
    /// first connection gets 1 and the second gets 2.
    /// </summary>
    private int _id = ++s_id;

    private int _timeout = 5000;

    private MdpSession _session;

    public MdpConnection(MdpSession session, string address)
    {
      _address = address;
      // Because a connection starts connected, calling Connect first raises no event and returns
      // false.
      _connected = true;
      _session = session;
    }
    public bool Connect()
    {
      bool connectionChanged = false;
      // The event fires before _connected is set, so handlers still see IsConnected as false and
      // ConnectionState as Disconnected.
      if (!this.IsConnected)
      {
        connectionChanged = true;
        // when method is called after the connection was disconnectected:
        this.OnConnectionStateChanged(ConnectionStateChangedReason.Established, ConnectionState.Connected, ConnectionState.Disconnected);
      }
      _connected = true;
      return connectionChanged;
    }

    #region IConnection

    public int Id
    {
      get { return _id; }
    }

    public bool IsConnected
    {
      get { return _connected; }
    }
    #endregion

    #region IConnectionStateProvider Members

    public event EventHandler<ConnectionStateChangedEventArgs> ConnectionStateChanged;

    public ConnectionState ConnectionState
    {
      get { return this.IsConnected ? ConnectionState.Connected : ConnectionState.Disconnected; }
    }

    #endregion

    public int Timeout
    {
      get { return _timeout; }
      set { _timeout = value; }
    }

    public ISession Session
    {
      get
      {
        return _session;
      }
    }

    #region IDisposable Members

    public void Close()
    {
      this.Disconnect();
    }

    #endregion
    public bool Disconnect()
    {
      bool connectionChanged = false;
      // The Closed event is raised while _connected is still true, so handlers still see the
      // connection as connected.
      if (this.IsConnected)
      {
        this.OnConnectionStateChanged(ConnectionStateChangedReason.Closed, ConnectionState.Disconnected, ConnectionState.Connected);
        connectionChanged = true;
      }

      _connected = false;
      return connectionChanged;
    }

    private void OnConnectionStateChanged(ConnectionStateChangedReason reason, ConnectionState newState, ConnectionState oldState)
    {
      // With no subscribers, the state still changes and no event is raised.
      if (this.ConnectionStateChanged != null)
      {
        this.ConnectionStateChanged(this, new ConnectionStateChangedEventArgs(reason, newState, oldState));
      }
    }

  }
}
