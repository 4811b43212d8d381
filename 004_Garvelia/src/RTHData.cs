/*
 * Holds a connection flag, false by default, and an IP address string.
 */
namespace Garvelia
{
    public class RTHData
    {
        public bool Connected = false;
        public string XBoxIPAddy = "0.0.0.0";
    }
}
