/*
 * Sends text to a TCP server as ASCII, opening a fresh TcpClient connection for each message and
 * closing it after the write. Host and port are read from fields on every send, so a change
 * through ZetHostenPoort applies to the next message. TestVerbinding goes through the same send
 * path, so a connection test delivers a real message to the server.
 */
using BeldeRex.Lan.Exceptions;
using System;
using System.Net.Sockets;
using System.Text;

namespace BeldeRex.Lan
{

public sealed class TCPKlant
{

    private string _sHost;

    private int _poort;

    private TcpClient _client;

    public TCPKlant(string serverHost, int poort)
    {
        _sHost = serverHost;
        _poort = poort;
    }

    public void ZetHostenPoort(string serverHost, int poort)
    {
        _sHost = serverHost;
        _poort = poort;
    }

    /// <summary>
    /// Returns false on any exception, including both custom ones; true means the connection was
    /// made and the write completed.
    /// </summary>
    public bool TestVerbinding()
    {
        try
        {
            this.Verzend("msetest");
            return true;
        }
        catch (Exception)
        {
            return false;
        }
    }

    /// <summary> Verzend tekst naar de TCP server. </summary>
    /// <param name="Tekst"> Tekst die verzonden wordt. </param>
    public void Verzend(string Tekst)
    {
        // Null or empty text makes no connection and throws nothing.
        if (!string.IsNullOrEmpty(Tekst))
        {
            _client = new TcpClient();
            try
            {
                _client.Connect(_sHost, _poort);
                NetworkStream stream = _client.GetStream();
                if (stream.CanWrite & stream.CanRead)
                {
                    // Encoding.ASCII turns each character above 127 into '?', so "é" is sent as
                    // the single byte 63.
                    byte[] sendBytes = Encoding.ASCII.GetBytes(Tekst);
                    stream.Write(sendBytes, 0, sendBytes.Length);
                    _client.Close();
                }
                else
                {
                    throw new KanNietSchrijvenOfLezenException();
                }
            }
            catch (KanNietSchrijvenOfLezenException)
            {
                // Rethrown unchanged so the general catch below does not turn it into
                // KanNietConnectenException.
                throw;
            }
            catch (Exception)
            {
                throw new KanNietConnectenException();
            }
            finally
            {
                _client.Close();
            }
        }
    }
}
}
