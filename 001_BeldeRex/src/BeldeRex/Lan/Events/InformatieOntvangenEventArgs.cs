/*
 * Carries one received message to DataOntvangen handlers: the decoded text plus the raw byte
 * buffer, both fixed at construction and read-only.
 */
namespace BeldeRex.Lan.Events
{
public class InformatieOntvangenEventArgs
{

    private string _tekst;

    private byte[] _bytes;

    public InformatieOntvangenEventArgs(string Tekst, byte[] Bytes)
    {
        _tekst = Tekst;
        _bytes = Bytes;
    }

    public string Tekst
    {
        get
        {
            return _tekst;
        }
    }

    public byte[] Bytes
    {
        get
        {
            return _bytes;
        }
    }
}
}
