/*
 * Runs a TCPServer and a TCPKlant over loopback. Text from TestVerbinding and Verzend arrives
 * through DataOntvangen, a peer that resets its connection does not stop the server, and Stop
 * raises ServerGestopt once. Sending to a port where nothing listens throws
 * KanNietConnectenException, and the local-address helpers give only IPv4 addresses.
 */
using System.Net;
using System.Net.Sockets;
using System.Threading;
using BeldeRex.Lan;
using BeldeRex.Lan.Exceptions;
using Xunit;

namespace BeldeRex.Tests
{
    public class LanTests
    {
        /// <summary>
        /// Binding port 0 lets the system choose a free port; the listener is stopped at once so
        /// that the port can be used by the test.
        /// </summary>
        static int FreePort()
        {
            var l = new TcpListener(IPAddress.Loopback, 0);
            l.Start();
            int port = ((IPEndPoint)l.LocalEndpoint).Port;
            l.Stop();
            return port;
        }

        [Fact]
        public void TextSentByKlantArrivesAtServer()
        {
            int port = FreePort();
            var server = new TCPServer(IPAddress.Loopback, port);
            var texts = new System.Collections.Concurrent.BlockingCollection<string>();
            var stopped = new ManualResetEventSlim();
            int gestopt = 0;
            server.DataOntvangen += (s, e) => texts.Add(e.Tekst);
            server.ServerGestopt += (s, e) => { Interlocked.Increment(ref gestopt); stopped.Set(); };
            server.Start();
            Thread.Sleep(300);
            Assert.True(server.IsActief);

            var klant = new TCPKlant("127.0.0.1", port);
            Assert.True(klant.TestVerbinding());
            string text;
            Assert.True(texts.TryTake(out text, 5000));
            // TestVerbinding is expected to send "msetest", which the server hands on as received
            // text.
            Assert.Equal("msetest", text);

            // A peer that resets its connection leaves the server listening.
            using (var reset = new Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp))
            {
                // Lingering for zero seconds makes the close send a reset instead of a normal
                // shutdown.
                reset.LingerState = new LingerOption(true, 0);
                reset.Connect(IPAddress.Loopback, port);
                Thread.Sleep(300);
            }
            klant.Verzend("/msepl:volgende");
            Assert.True(texts.TryTake(out text, 5000));
            Assert.Equal("/msepl:volgende", text);

            server.Stop();
            Assert.True(stopped.Wait(5000));
            // The extra wait gives a second ServerGestopt time to arrive before the count is
            // checked.
            Thread.Sleep(300);
            Assert.Equal(1, gestopt);
            Assert.False(server.IsActief);
        }

        [Fact]
        public void SendingWhereNothingListensThrows()
        {
            var klant = new TCPKlant("127.0.0.1", FreePort());
            Assert.Throws<KanNietConnectenException>(() => klant.Verzend("x"));
            Assert.False(klant.TestVerbinding());
            // Empty text is expected to return without an exception, even though nothing listens.
            klant.Verzend("");
        }

        [Fact]
        public void OwnAddressesAreIPv4()
        {
            foreach (var ip in TCPServer.MijnLokaleAdressen())
                Assert.Equal(AddressFamily.InterNetwork, ip.AddressFamily);
            var strings = TCPServer.MijnIPStringArray();
            // The string array is expected to hold one entry per address, and at least one even
            // when there are no addresses.
            Assert.Equal(System.Math.Max(1, TCPServer.MijnLokaleAdressen().Length), strings.Length);
        }
    }
}
