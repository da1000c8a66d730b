/*
 * Runs a console front end that relays keystrokes to a NavisionCOM session and redraws the screen
 * lines it returns. Main first parses the command line into the session's connection fields and
 * loads key remappings from settings. It then loops: it sends the last key, repaints when the
 * lines differ, optionally beeps, places the cursor and collects keys until a postback is due. A
 * timer driven by AutoRefresh forces a postback with an empty key when the user is idle. The
 * session, the mapping list and the DoPostBack flag are static state shared by these methods.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Security.Cryptography;
using System.Text;
using System.Threading;
using Microsoft.VisualBasic;
using WMSCommunication;

namespace TelnetProxy
{
    internal static class Telnet
    {
        /// <summary>
        /// The single session object; every other method reads or writes its fields.
        /// </summary>
        private static NavisionCOM WMSCommunication = new NavisionCOM();
        private static System.Timers.Timer AutoPostBackTimer = new System.Timers.Timer();
        /// <summary>
        /// Set by the timer thread and by the key loop; when true the inner loop in Main ends and
        /// the next CallDynamicsNAV call is made.
        /// </summary>
        private static bool DoPostBack = false;
        private static List<KeyMapping> Keymappings = new List<KeyMapping>();

        static Telnet()
        {
            AutoPostBackTimer.Elapsed += AutoPostBackTimer_Elapsed;
        }

        /// <summary>
        /// Returns the ToKey of the first entry whose FromKey equals Value, or Value itself when
        /// none matches. With "5=7;5=9" a 5 becomes 7, and the later duplicate is ignored.
        /// </summary>
        private static int MapKey(int Value)
        {
            foreach (KeyMapping Key in Keymappings)
            {
                if (Key.FromKey == Value)
                {
                    return Key.ToKey;
                }
            }
            return Value;
        }

        /// <summary>
        /// Polls every 250 ms without consuming the key, so the usage text stays visible until a
        /// key is pressed.
        /// </summary>
        private static void WaitForInput()
        {
            while (!Console.KeyAvailable)
            {
                Thread.Sleep(250);
            }
        }

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoOptimization | System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private static void ReturnArgumentException()
        {
            Console.WriteLine("Please specify correct arguments");
            Console.WriteLine("Arguments sample");
            Console.WriteLine("URL=http://....,USERNAME=Joe,PASSWORD=XXXX,DOMAIN=YOURDOMAIN");
            Console.WriteLine("URL is required");
            Console.WriteLine("USERNAME, PASSWORD and DOMAIN are optional");
            WaitForInput();
            // Ends the process with exit code 0, so the caller does not continue past this call.
            Environment.Exit(0);
        }

        /// <summary>
        /// Reverses Encrypt. Both derive 32 bytes for the AES key and then the next 16 bytes for
        /// the IV from the key text and the same fixed salt, so the same key string must be used on
        /// both sides. The output bytes are read as UTF-16 to match Encrypt, and a wrong key or
        /// damaged text usually makes the decryptor throw.
        /// </summary>
        public static string Decrypt(string cipherText, string key)
        {
            byte[] builtInSalt = { 0x50, 0x4C, 0x41, 0x43, 0x45, 0x48, 0x4F, 0x4C, 0x44, 0x45, 0x52, 0x30, 0x31 };
            // Spaces are turned back into '+' so a Base64 value whose plus signs arrived as spaces
            // still decodes.
            byte[] cipherBytes = Convert.FromBase64String(cipherText.Replace(" ", "+"));
            using (Aes aes = Aes.Create())
            {
                Rfc2898DeriveBytes pdb = new Rfc2898DeriveBytes(key, builtInSalt);
                aes.Key = pdb.GetBytes(32);
                aes.IV = pdb.GetBytes(16);

                using (MemoryStream ms = new MemoryStream())
                {
                    using (CryptoStream cs = new CryptoStream(ms, aes.CreateDecryptor(), CryptoStreamMode.Write))
                    {
                        cs.Write(cipherBytes, 0, cipherBytes.Length);
                        // Closing the CryptoStream flushes the final padded block into ms before
                        // ms.ToArray() is read.
                        cs.Close();
                    }
                    cipherText = Encoding.Unicode.GetString(ms.ToArray());
                }
            }
            return cipherText;
        }

        /// <summary>
        /// Produces Base64 of the AES output over the UTF-16 bytes of clearText, which is the form
        /// PASSWORDENCRYPTED expects.
        /// </summary>
        public static string Encrypt(string clearText, string key)
        {
            byte[] builtInSalt = { 0x50, 0x4C, 0x41, 0x43, 0x45, 0x48, 0x4F, 0x4C, 0x44, 0x45, 0x52, 0x30, 0x31 };
            byte[] clearBytes = Encoding.Unicode.GetBytes(clearText);
            using (Aes aes = Aes.Create())
            {
                Rfc2898DeriveBytes pdb = new Rfc2898DeriveBytes(key, builtInSalt);
                aes.Key = pdb.GetBytes(32);
                aes.IV = pdb.GetBytes(16);
                using (MemoryStream ms = new MemoryStream())
                {
                    using (CryptoStream cs = new CryptoStream(ms, aes.CreateEncryptor(), CryptoStreamMode.Write))
                    {
                        cs.Write(clearBytes, 0, clearBytes.Length);
                        cs.Close();
                    }
                    clearText = Convert.ToBase64String(ms.ToArray());
                }
            }
            return clearText;
        }

        private static void ProcessArguments()
        {
            try
            {
                // Arguments are NAME=value pairs split on commas, so a value cannot hold a comma.
                // Names are matched case-insensitively after trimming, and unknown names are
                // ignored. The value is everything after the first '=', so "PASSWORD=a=b" yields
                // "a=b", and an item without '=' yields the whole item.
                foreach (string argument in Interaction.Command().Split(','))
                {
                    string ParamName = argument.Split('=')[0].ToUpper().Trim();
                    switch (ParamName)
                    {
                        case "URL":
                            WMSCommunication.URL = argument.Substring(argument.IndexOf("=") + 1).Trim();
                            break;
                        case "USERNAME":
                            WMSCommunication.Username = argument.Substring(argument.IndexOf("=") + 1).Trim();
                            break;
                        case "PASSWORD":
                            WMSCommunication.Password = argument.Substring(argument.IndexOf("=") + 1).Trim();
                            break;
                        case "PASSWORDENCRYPTED":
                            // The decryption key is the URL plus Username set so far. URL and
                            // USERNAME must therefore come before PASSWORDENCRYPTED, or a
                            // different key is derived.
                            WMSCommunication.Password = Decrypt(argument.Substring(argument.IndexOf("=") + 1).Trim(), WMSCommunication.URL + WMSCommunication.Username);
                            break;
                        case "DOMAIN":
                            WMSCommunication.Domain = argument.Substring(argument.IndexOf("=") + 1).Trim();
                            break;
                        case "AUTHENTICATION":
                            WMSCommunication.Authentication = argument.Substring(argument.IndexOf("=") + 1).Trim();
                            break;
                    }
                }
                if (string.IsNullOrEmpty(WMSCommunication.URL))
                {
                    ReturnArgumentException();
                }

                // A username without a password is rejected, while a password without a username
                // is accepted.
                if (!string.IsNullOrEmpty(WMSCommunication.Username) & string.IsNullOrEmpty(WMSCommunication.Password))
                {
                    ReturnArgumentException();
                }
                if (!string.IsNullOrEmpty(My.MySettings.Default.KeyMapping))
                {
                    // The setting is a ';'-separated list of from=to character codes, so "5=7"
                    // maps code 5 to 7. An entry without '=' or with a non-number throws and lands
                    // in the catch, and so does an empty entry from a trailing ';'.
                    string[] Maps = My.MySettings.Default.KeyMapping.Split(';');
                    foreach (string map in Maps)
                    {
                        KeyMapping KeyMap = new KeyMapping();
                        KeyMap.FromKey = Convert.ToInt32(map.Split('=')[0]);
                        KeyMap.ToKey = Convert.ToInt32(map.Split('=')[1]);
                        Keymappings.Add(KeyMap);
                    }
                }
            }
            catch (Exception e)
            {
                // Any parse failure, including a bad key mapping, prints the usage text and ends
                // the program here.
                ReturnArgumentException();
                throw e;
            }
        }

        /// <summary>
        /// Reports a change when the line counts differ or any line text differs from the matching
        /// RequestLines entry; equal lists mean no repaint is needed.
        /// </summary>
        private static bool ScreenChanged()
        {
            if (WMSCommunication.RequestLines.Count != WMSCommunication.ViewLine.Count)
            {
                return true;
            }
            else
            {
                for (int I = 0; I < WMSCommunication.ViewLine.Count; I++)
                {
                    if (WMSCommunication.RequestLines[I] != WMSCommunication.ViewLine[I].linetext)
                    {
                        return true;
                    }
                }
                return false;
            }
        }

        private static void AutoPostBackTimer_Elapsed(object sender, System.Timers.ElapsedEventArgs e)
        {
            // Runs on a timer thread and only raises the flag that the polling loop in Main checks
            // every 100 ms.
            DoPostBack = true;
        }

        [STAThread]
        public static void Main()
        {
            // Starts as the default key, so the first CallDynamicsNAV receives 0.
            ConsoleKeyInfo Key = default(ConsoleKeyInfo);

            ProcessArguments();
            WMSCommunication.Start();
            while (true)
            {
                // Stopping the timer before each call keeps it from requesting a postback while
                // the call and repaint run.
                AutoPostBackTimer.Enabled = false;
                WMSCommunication.CallDynamicsNAV((int)Key.Key);

                if (WMSCommunication.QuitApplication)
                {
                    break;
                }

                if (ScreenChanged())
                {
                    Console.SetCursorPosition(0, 0);
                    Console.Clear();
                    for (int I = 0; I < WMSCommunication.ViewLine.Count; I++)
                    {
                        Console.SetCursorPosition(0, I);
                        Console.Write(WMSCommunication.ViewLine[I].linetext);
                    }
                }
                if (WMSCommunication.Beep)
                {
                    PragmaWrite Beeper = new PragmaWrite();
                    Beeper.Beep(WMSCommunication.BeepSeq);
                }
                // The session is told the cursor sits at 0,0 before it chooses where input starts.
                Console.SetCursorPosition(0, 0);
                WMSCommunication.CursorTop = Console.CursorTop;
                WMSCommunication.CursorLeft = Console.CursorLeft;
                // Prefers the first empty position and falls back to the first input position.
                Screenposition Position = WMSCommunication.FirstEmptyPosition();
                if (Position == null)
                {
                    Position = WMSCommunication.FirstInputPosition();
                }
                Console.SetCursorPosition(Position.mCursorLeft, Position.mCursorTop);

                if (WMSCommunication.AutoRefresh > 0)
                {
                    // Timer.Interval is in milliseconds. An AutoRefresh of zero or less leaves the
                    // timer off, so the loop waits only for keys.
                    AutoPostBackTimer.Interval = WMSCommunication.AutoRefresh;
                    AutoPostBackTimer.Enabled = true;
                }
                DoPostBack = false;
                do
                {
                    while (!(Console.KeyAvailable | DoPostBack))
                    {
                        Thread.Sleep(100);
                    }
                    // The cursor is captured before the key is handled, so the session writes the
                    // character where the user left the cursor.
                    WMSCommunication.CursorLeft = Console.CursorLeft;
                    WMSCommunication.CursorTop = Console.CursorTop;
                    try
                    {
                        if (DoPostBack)
                        {
                            // A postback is sent as a key with char '\0' and key code 0, the same
                            // key used when reading fails.
                            Key = new ConsoleKeyInfo('\0', default(ConsoleKey), false, false, false);
                        }
                        else
                        {
                            Key = Console.ReadKey(true);
                            // Mono reads the terminal's Backspace with a KeyChar of 0; the erase
                            // goes by '\b'.
                            if (Key.Key == ConsoleKey.Backspace)
                            {
                                Key = new ConsoleKeyInfo('\b', ConsoleKey.Backspace, false, false, false);
                            }
                        }
                    }
                    catch (Exception)
                    {
                        Key = new ConsoleKeyInfo('\0', default(ConsoleKey), false, false, false);
                    }

                    string BufCommand = null;

                    if (WMSCommunication.IsInputPosition())
                    {
                        // On an input position the character code goes through the configured
                        // mapping first. WriteChar returns the text to echo, or null when it did
                        // not take the character.
                        string Value = Strings.Chr(MapKey(Strings.Asc(Key.KeyChar))).ToString();
                        BufCommand = WMSCommunication.WriteChar(Value);
                    }

                    if (BufCommand == null)
                    {
                        // Keys the session treats as view actions trigger a postback instead of
                        // being written.
                        if (WMSCommunication.ContainsViewAction(Key.Key) == false)
                        {
                            BufCommand = WMSCommunication.WriteChar(Key.KeyChar.ToString());
                        }
                        else
                        {
                            DoPostBack = true;
                        }
                    }

                    // Enter displays next input position
                    if (Key.Key == ConsoleKey.Enter & (WMSCommunication.IsInputPosition() | WMSCommunication.IsPrevInputPosition()))
                    {
                        Screenposition NextPosition = WMSCommunication.NextInputPosition();
                        if (NextPosition != null)
                        {
                            Console.SetCursorPosition(NextPosition.mCursorLeft, NextPosition.mCursorTop);
                        }
                        // Enter advances to the next input position and then posts back only when
                        // the session reports this as a postback line.
                        DoPostBack = WMSCommunication.IsPostbackLine();
                    }
                    // Tab displays next input position
                    if (Key.Key == ConsoleKey.Tab & Key.Modifiers != ConsoleModifiers.Shift & (WMSCommunication.IsInputPosition() | WMSCommunication.IsPrevInputPosition()))
                    {
                        // Tab and Shift+Tab only move between inputs, and they cancel a postback
                        // set earlier in this pass. Modifiers must equal exactly Shift for the
                        // backward branch, so Ctrl+Shift+Tab takes this forward branch.
                        Screenposition NextPosition = WMSCommunication.NextInputPosition();
                        if (NextPosition != null)
                        {
                            Console.SetCursorPosition(NextPosition.mCursorLeft, NextPosition.mCursorTop);
                            DoPostBack = false;
                        }
                    }
                    // Shift+tab displays previous input position
                    if (Key.Key == ConsoleKey.Tab & Key.Modifiers == ConsoleModifiers.Shift & (WMSCommunication.IsInputPosition() | WMSCommunication.IsPrevInputPosition()))
                    {
                        Screenposition PrevPosition = WMSCommunication.PrevInputPosition();
                        if (PrevPosition != null)
                        {
                            Console.SetCursorPosition(PrevPosition.mCursorLeft, PrevPosition.mCursorTop);
                            DoPostBack = false;
                        }
                    }
                    if (BufCommand != null)
                    {
                        // An "_" echo erases the previous cell. The cursor steps back, writes the
                        // underscore and steps back again, so the next character lands on it; at
                        // column 0 it overwrites in place.
                        if (BufCommand == "_")
                        {
                            if (Console.CursorLeft > 0)
                            {
                                Console.SetCursorPosition(Console.CursorLeft - 1, Console.CursorTop);
                                Console.Write(BufCommand);
                                Console.SetCursorPosition(Console.CursorLeft - 1, Console.CursorTop);
                            }
                            else
                            {
                                Console.SetCursorPosition(0, Console.CursorTop);
                                Console.Write(BufCommand);
                                Console.SetCursorPosition(0, Console.CursorTop);
                            }
                        }
                        else
                        {
                            Console.Write(BufCommand);
                        }
                    }
                } while (!DoPostBack);
            }
        }
    }

    /// <summary>
    /// Pairs one input character code with its replacement, filled from the KeyMapping setting.
    /// </summary>
    public struct KeyMapping
    {
        public int FromKey;
        public int ToKey;
    }
}
