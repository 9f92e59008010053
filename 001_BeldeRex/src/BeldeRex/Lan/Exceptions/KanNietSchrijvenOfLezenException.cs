/*
 * Thrown by TCPKlant.Verzend when the connected stream cannot both write and read.
 */
using System;

namespace BeldeRex.Lan.Exceptions
{

public class KanNietSchrijvenOfLezenException : Exception
{

    [System.Diagnostics.DebuggerNonUserCodeAttribute()]
    public KanNietSchrijvenOfLezenException() : base()
    {
    }
}
}
