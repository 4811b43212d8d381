/*
 * Exposes static P/Invoke entry points into the native RthDLL.dll, with no managed state; each
 * method resolves on first call, which throws DllNotFoundException if the DLL cannot be loaded.
 */
namespace Garvelia
{
    using System.Runtime.InteropServices;

    public class RTH_Imports
    {
        /// <summary>
        /// CharSet.Ansi marshals the IP string as a null-terminated ANSI string.
        /// </summary>
        [DllImport("RthDLL.dll", CharSet=CharSet.Ansi)]
        public static extern int InitRTH(string IP);
        [DllImport("RthDLL.dll", CharSet=CharSet.Ansi)]
        public static extern void DeInitRTH();
        [DllImport("RthDLL.dll", CharSet=CharSet.Ansi)]
        public static extern void Poke(uint Addr, uint Data, int size);
        [DllImport("RthDLL.dll", CharSet=CharSet.Ansi)]
        public static extern void Stop();
        [DllImport("RthDLL.dll", CharSet=CharSet.Ansi)]
        public static extern void Go();
        [DllImport("RthDLL.dll", CharSet=CharSet.Ansi)]
        public static extern uint GetUint(uint Addr);
        [DllImport("RthDLL.dll", CharSet=CharSet.Ansi)]
        public static extern uint ConvertFloat(float f);
    }
}
