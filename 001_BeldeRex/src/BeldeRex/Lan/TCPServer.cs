/*
 * Listens for TCP connections on a background thread and turns each connection into one
 * DataOntvangen event carrying its first read as ASCII text. Start sets _actief and launches
 * StartLuister, whose loop accepts a client, reads once, raises the event, closes the client and
 * repeats while _actief holds. Stop clears _actief, aborts the thread and stops the listener and
 * current client, fields it shares with that thread. ServerGestopt is raised once per shutdown, by
 * Stop or by the thread when listening ends on its own. The static helpers look up the host's own
 * addresses through DNS.
 */
using BeldeRex.Lan.Events;
using System;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace BeldeRex.Lan
{

public sealed class TCPServer
{

    public delegate void ServerGestoptEventHandler(object sender, EventArgs e);

    public delegate void DataOntvangenEventHandler(object sender, InformatieOntvangenEventArgs e);

    private TcpListener _listener;

    private TcpClient _client;

    private IPAddress _lokaalAdres;

    private int _poort;

    private bool _actief;

    private Thread _luisterThread;

    public event DataOntvangenEventHandler DataOntvangen;

    public event ServerGestoptEventHandler ServerGestopt;

    public TCPServer(IPAddress lokaalAdres, int poort) : base()
    {
        _lokaalAdres = Dns.GetHostAddresses(Dns.GetHostName())[0];
        _lokaalAdres = lokaalAdres;
        _poort = poort;
    }

    /// <summary>
    /// Binds to the first address DNS returns for the host name, which may be an IPv6 address.
    /// </summary>
    public TCPServer(int poort) : this(Dns.GetHostAddresses(Dns.GetHostName())[0], poort)
    {
    }

    public static IPAddress MijnIP()
    {
        IPAddress[] localIPs = Dns.GetHostAddresses(Dns.GetHostName());
        // Returns the first address of any family; MijnLokaleAdressen is the IPv4-only variant.
        return localIPs[0];
    }

    public static IPAddress[] MijnLokaleAdressen()
    {
        IPAddress[] localIPs = Dns.GetHostAddresses(Dns.GetHostName());
        IPAddress[] IPs = new IPAddress[0];
        int j = 0;
        foreach (IPAddress ip in localIPs)
        {
            if (ip.AddressFamily == AddressFamily.InterNetwork)
            {
                // The array grows by one slot per IPv4 match, so a host without IPv4 addresses
                // yields an empty array.
                Array.Resize(ref IPs, j + 1);
                IPs[j] = ip;
                j += 1;
            }
        }
        return IPs;
    }

    public static string MijnIPString()
    {
        IPAddress[] localIPs = Dns.GetHostAddresses(Dns.GetHostName());
        return localIPs[0].ToString();
    }

    public static string[] MijnIPStringArray()
    {
        IPAddress[] localIPs = MijnLokaleAdressen();
        // Starts with one empty string, so with no IPv4 addresses the result is {""} rather than
        // an empty array.
        var Ips = new string[] { "" };
        for (int i = 0; i < localIPs.Length; i++)
        {
            Array.Resize(ref Ips, i + 1);
            Ips[i] = localIPs[i].ToString();
        }
        return Ips;
    }

    /// <summary> Start de TCP server. </summary>
    public void Start()
    {
        _actief = true;
        _luisterThread = new Thread(StartLuister);
        _luisterThread.Start();
    }

    /// <summary> Stopt de luisteren </summary>
    public void Stop()
    {
        _actief = false;
        // Start must have run first, because _luisterThread is used here without a null check and
        // outside the try.
        _luisterThread.Abort();
        try
        {
            _listener.Stop();
            // If no connection was ever accepted, _client is null; the resulting exception goes to
            // the catch and ServerGestopt is still raised.
            _client.Close();
        }
        catch (Exception)
        {
            _luisterThread = null;
        }
        finally
        {
            // Raised here only: the listening thread's finally block skips it once _actief is
            // cleared.
            if (ServerGestopt != null)
                ServerGestopt(this, new EventArgs());
        }
    }

    /// <summary> Geeft weer of de TCP server ingeschakel is. </summary>
    public bool IsActief
    {
        get
        {
            return _actief;
        }
    }

    private void StartLuister()
    {
        _listener = new TcpListener(_lokaalAdres, _poort);
        try
        {
            try
            {
                // If the port cannot be bound, the SocketException skips the loop and the outer
                // finally clears _actief and raises ServerGestopt.
                _listener.Start();
                // _actief is only checked between connections; a blocked AcceptTcpClient ends
                // through the abort or through the listener being stopped.
                while (_actief)
                {
                    _client = _listener.AcceptTcpClient();
                    try
                    {
                        NetworkStream stream = _client.GetStream();
                        // The buffer is one byte larger than the read size and goes whole into the
                        // event, so e.Bytes can hold unused zero bytes after the message. Because
                        // ASCII decoding gives one character per byte, e.Tekst.Length equals the
                        // received count.
                        byte[] aBytes = new byte[_client.ReceiveBufferSize + 1];
                        if (_client.Connected)
                        {
                            // One Read per connection: a message longer than ReceiveBufferSize, or
                            // one split over several packets, arrives cut to what this read
                            // returns. A peer that closes without sending gives 0 and an empty
                            // Tekst.
                            int gelezen = stream.Read(aBytes, 0, _client.ReceiveBufferSize);
                            // Only the received bytes are decoded.
                            string ontvangen = Encoding.ASCII.GetString(aBytes, 0, gelezen);
                            // Handlers run on the listening thread, and no next connection is
                            // accepted until they return.
                            if (DataOntvangen != null)
                                DataOntvangen(this, new InformatieOntvangenEventArgs(ontvangen, aBytes));
                        }
                    }
                    catch (System.IO.IOException)
                    {
                        // A peer that resets its connection ends only that connection, not the
                        // server.
                    }
                    finally
                    {
                        _client.Close();
                    }
                }

                _listener.Stop();
            }
            catch (SocketException)
            {
            }
        }
        finally
        {
            // After Stop, which clears _actief and raises ServerGestopt itself, it is not raised
            // a second time.
            if (_actief)
            {
                _actief = false;
                if (ServerGestopt != null)
                    ServerGestopt(this, new EventArgs());
            }
        }
    }
}
}
