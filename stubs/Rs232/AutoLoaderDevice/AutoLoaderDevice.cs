// Stands in for the vial autoloader, the device at the other end of Evolver's serial line. It talks on its
// standard input and output, which socat joins to a pseudo-terminal (env.sh start_autoloader), and answers
// each command line the way Evolver's AutoLoaderClass expects, from the state the commands set: whether the
// scanner door is open (open at start, as Evolver assumes when it has no stored state), which tray place
// VAR1/VAR2 (and VAR31/VAR32) name and which vial is in the scanner. It never leaves a vial in its gripper.
// Replies end with CR LF; each command is logged to stderr.
using System;
using System.Collections.Generic;
using System.Threading;

namespace AutoLoaderDevice
{
    internal static class Program
    {
        private static readonly Dictionary<string, int> vars = new Dictionary<string, int>();
        private static bool doorOpen = true;
        private static string vialInScanner = "";

        private static void Reply(string line, int delayMilliseconds = 200)
        {
            Thread.Sleep(delayMilliseconds);
            Console.Out.Write(line + "\r\n");
            Console.Out.Flush();
            Console.Error.WriteLine("  -> " + line);
        }

        private static string Place(string row, string column)
        {
            int r, c;
            vars.TryGetValue(row, out r);
            vars.TryGetValue(column, out c);
            return r + "," + c;
        }

        private static void Main()
        {
            string line;
            while ((line = Console.In.ReadLine()) != null)
            {
                string command = line.Trim();
                if (command.Length == 0)
                    continue;
                Console.Error.WriteLine(DateTime.Now.ToString("HH:mm:ss") + " " + command);
                int equals = command.IndexOf('=');
                if (command.StartsWith("VAR") && equals > 0)
                {
                    int value;
                    if (int.TryParse(command.Substring(equals + 1), out value))
                        vars[command.Substring(0, equals)] = value;
                    continue;
                }
                switch (command)
                {
                    case "Alive":
                        Reply("ALIVE", 50);
                        break;
                    case "MAIN":
                        Reply("SUCCESS");
                        break;
                    case "HOMING":
                        Reply("Z-AXIS HOME SUCCESS", 1000);
                        Reply("HOMING SUCCESS", 1000);
                        break;
                    case "OPEND":
                        doorOpen = true;
                        Reply("DOOR OPENED", 1000);
                        break;
                    case "CLOSED":
                        doorOpen = false;
                        Reply("DOOR CLOSED", 1000);
                        break;
                    case "TUBEING":
                        Reply("NO");
                        break;
                    case "OPENG":
                    case "!K":
                        break;
                    case "LOAD":
                        if (!doorOpen) Reply("Door is closed error");
                        else
                        {
                            // Takes the vial from the tray place VAR1,VAR2 into the scanner and closes the door.
                            vialInScanner = Place("VAR1", "VAR2");
                            doorOpen = false;
                            Reply("SUCCESS", 2000);
                        }
                        break;
                    case "UNLOAD":
                        if (!doorOpen) Reply("Door is closed error");
                        else
                        {
                            // Puts the scanner's vial back at the tray place VAR1,VAR2; the door stays open.
                            Console.Error.WriteLine("  vial " + vialInScanner + " back to " + Place("VAR1", "VAR2"));
                            vialInScanner = "";
                            Reply("SUCCESS", 2000);
                        }
                        break;
                    case "REPLACE":
                        if (!doorOpen) Reply("Door is closed error");
                        else
                        {
                            // The scanner's vial goes to VAR1,VAR2, the vial at VAR31,VAR32 into the scanner; the door closes.
                            vialInScanner = Place("VAR31", "VAR32");
                            doorOpen = false;
                            Reply("SUCCESS", 3000);
                        }
                        break;
                    case "VialDrop":
                        // Drops the vial held in the gripper at the tray place VAR1,VAR2.
                        Reply("SUCCESS", 1000);
                        break;
                }
            }
        }
    }
}
