/*
 * Thrown by TCPKlant.Verzend for any other failure while connecting or sending.
 */
using System;

namespace BeldeRex.Lan.Exceptions
{

public class KanNietConnectenException : Exception
{

    [System.Diagnostics.DebuggerNonUserCodeAttribute()]
    public KanNietConnectenException() : base()
    {
    }
}
}
