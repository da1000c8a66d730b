/*
 * Sounds a bell through a native client pipe, either once or as a timed series. Beep opens the
 * pipe, writes one BEL character per step and closes it. It returns an empty string on success and
 * an error message otherwise.
 */
using System;
using System.Runtime.InteropServices;
using Microsoft.VisualBasic.CompilerServices;

namespace TelnetProxy
{
    public class PragmaWrite
    {
        [DllImport("pragmasys", SetLastError = true, EntryPoint = "PragmaOpenClientPipe", CharSet = CharSet.Ansi, ExactSpelling = true)]
        private static extern int PragmaOpenClientPipe();

        [DllImport("pragmasys", SetLastError = true, EntryPoint = "PragmaWritePipe", CharSet = CharSet.Ansi, ExactSpelling = true)]
        private static extern int PragmaWritePipe([MarshalAs(UnmanagedType.VBByRefStr)] ref string buf, int bufLen);

        [DllImport("pragmasys", SetLastError = true, EntryPoint = "PragmaCloseClientPipe", CharSet = CharSet.Ansi, ExactSpelling = true)]
        private static extern int PragmaCloseClientPipe();

        public string Beep(string BeepSeq)
        {
            // Tracks whether the pipe was opened, so the catch closes it only in that case.
            bool Opened = false;
            try
            {
                // A zero result means the pipe could not be opened, so nothing is written or
                // closed.
                if (PragmaOpenClientPipe() == 0)
                {
                    return "Unable to connect";
                }
                Opened = true;

                string buf;
                string[] Sequence;
                int I, J;

                if (!string.IsNullOrEmpty(BeepSeq))
                {
                    // Each comma-separated item is a delay in milliseconds before one bell,
                    // clamped to 0–1000. For "200,5000,-3" the code sleeps 200, 1000 and 0 ms and
                    // writes three bells. A non-numeric item throws and ends the sequence in the
                    // catch.
                    Sequence = BeepSeq.Split(',');
                    for (I = 0; I < Sequence.Length; I++)
                    {
                        J = Conversions.ToInteger(Sequence[I]);
                        if (J > 1000)
                        {
                            J = 1000;
                        }
                        if (J < 0)
                        {
                            J = 0;
                        }
                        System.Threading.Thread.Sleep(J);
                        buf = "\u0007";
                        // The length argument of 1 matches the single BEL character in buf.
                        PragmaWritePipe(ref buf, 1);
                    }
                }
                else
                {
                    // An empty or null sequence still produces exactly one bell, with no delay.
                    buf = "\u0007";
                    PragmaWritePipe(ref buf, 1);
                }

                // This is skipped when a conversion or write throws; the catch then closes the
                // pipe.
                PragmaCloseClientPipe();
            }
            catch (Exception e)
            {
                if (Opened)
                {
                    PragmaCloseClientPipe();
                }
                return e.Message;
            }

            return "";
        }
    }
}
