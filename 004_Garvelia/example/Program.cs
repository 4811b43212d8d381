/*
 * Runs one RTH session: InitRTH must return 1 before any memory call, and DeInitRTH closes it.
 * RTHData here holds only the address and a connection flag.
 */
using System;
using Garvelia;

// Connects to the address given, pokes a float and a byte, and reads them back.
class Program
{
    static int Main(string[] args)
    {
        RTHData rth = new RTHData();
        // The first argument, if given, replaces the address RTHData starts with.
        if (args.Length > 0) rth.XBoxIPAddy = args[0];
        rth.Connected = RTH_Imports.InitRTH(rth.XBoxIPAddy) == 1;
        if (!rth.Connected)
        {
            Console.WriteLine("Not connected to " + rth.XBoxIPAddy);
            return 1;
        }
        Console.WriteLine("Connected to " + rth.XBoxIPAddy);

        RTH_Imports.Stop();
        // Poke takes raw bits, so the float goes in as its uint pattern.
        uint floatBits = RTH_Imports.ConvertFloat(1.5f);
        RTH_Imports.Poke(0x80061000, floatBits, 4);
        RTH_Imports.Poke(0x80061010, 0x7F, 1);
        uint readFloat = RTH_Imports.GetUint(0x80061000);
        // GetUint returns the whole 32-bit word at the byte's address.
        uint readByte = RTH_Imports.GetUint(0x80061010);
        // Rebuilds the float from the read-back bits to print its value.
        Console.WriteLine("Poked 1.5 as 0x{0:X8}, read back 0x{1:X8} = {2}", floatBits, readFloat, BitConverter.ToSingle(BitConverter.GetBytes(readFloat), 0));
        Console.WriteLine("Poked byte 0x7F, read back 0x{0:X8}", readByte);
        RTH_Imports.Go();

        RTH_Imports.DeInitRTH();
        rth.Connected = false;
        Console.WriteLine("Disconnected");
        return 0;
    }
}
