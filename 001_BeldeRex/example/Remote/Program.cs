// Example for BeldeRex.Lan: sends one text to a host and port with TCPKlant, after TestVerbinding,
// and says whether it went out or which exception came back. Against the player's LAN server
// (for instance: Remote 127.0.0.1 8974 /msepl:volgende) it is the player's remote control.
using System;
using BeldeRex.Lan;
using BeldeRex.Lan.Exceptions;

static class Program
{
    static int Main(string[] args)
    {
        int poort;
        if (args.Length != 3 || !int.TryParse(args[1], out poort))
        {
            Console.Error.WriteLine("usage: Remote HOST PORT TEXT   (for instance: Remote 127.0.0.1 8974 /msepl:volgende)");
            return 2;
        }

        var klant = new TCPKlant(args[0], poort);
        if (!klant.TestVerbinding())
        {
            Console.WriteLine("No server answers at " + args[0] + ":" + args[1] + ".");
            return 1;
        }

        try
        {
            klant.Verzend(args[2]);
            Console.WriteLine("Sent \"" + args[2] + "\" to " + args[0] + ":" + args[1] + ".");
            return 0;
        }
        catch (KanNietConnectenException)
        {
            Console.WriteLine("KanNietConnectenException: the connection or the write failed.");
        }
        catch (KanNietSchrijvenOfLezenException)
        {
            Console.WriteLine("KanNietSchrijvenOfLezenException: the connection cannot both read and write.");
        }
        return 1;
    }
}
