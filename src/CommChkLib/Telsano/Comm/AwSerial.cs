/*
 * Serial-port setting enums: handshake and parity members take their values from the
 * System.IO.Ports Handshake and Parity enums, while stop bits and data bits use their own numbers.
 */
using System.IO.Ports;

namespace Telsano.Comm 	
{
    public enum AwStopBits
    {
        One = 0,
        OnePointFive = 1,
        Two = 2
    }

    public enum AwDataBits
    {
        /// <summary>
        /// Each value equals its bit count, so Eight is 8.
        /// </summary>
        Four = 4,
        Five = 5,
        Six = 6,
        Seven = 7,
        Eight = 8
    }

    public enum AwHandshake
    {
        None = Handshake.None,
        XOnXOff = Handshake.XOnXOff,
        RtsCts = Handshake.RequestToSend,
        DtrDsr = 3
    }

    public enum AwParity
    {
        None = Parity.None,
        Odd = Parity.Odd,
        Even = Parity.Even,
        Mark = Parity.Mark,
        Space = Parity.Space
    }
} // namespace Telsano.Comm
