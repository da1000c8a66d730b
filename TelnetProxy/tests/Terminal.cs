/*
 * Runs each program in its own process: the constructor starts the service and blocks until it
 * reports that it is listening, and Start then launches TelnetProxy inside a detached tmux
 * session. Send, Screen, Cursor and WaitFor all go through Tmux, which runs one tmux command and
 * returns its standard output, so they work only once Start has created the session. Dispose ends
 * the session and then the service.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Threading;
using Xunit;

namespace TelnetProxy.Tests
{
    /// <summary>
    /// Runs the stand-in ScanWS service on a free local port, and TelnetProxy against it as a user
    /// starts it: under Mono in a tmux window of 80x24, with the stand-in pragmasys library.
    /// </summary>
    internal sealed class Terminal : IDisposable
    {
        private static readonly string Here = AppDomain.CurrentDomain.BaseDirectory;
        private readonly Process Service;
        /// <summary>
        /// A unique name per instance, so tests never share a tmux session or the temporary copy
        /// directory.
        /// </summary>
        private readonly string Session = "telnetproxy-" + Guid.NewGuid().ToString("N");
        public readonly string Url;
        public readonly string Pipe = Path.GetTempFileName();

        public Terminal(params string[] credentials)
        {
            // Port 0 lets the system choose a free port. The listener is stopped at once so that
            // the service can bind that port.
            TcpListener listener = new TcpListener(IPAddress.Loopback, 0);
            listener.Start();
            int port = ((IPEndPoint)listener.LocalEndpoint).Port;
            listener.Stop();
            Url = "http://127.0.0.1:" + port + "/";
            // With no credentials the service gets only the port and asks for no authentication.
            // Two credentials become its USER and PASSWORD arguments.
            Service = Process.Start(new ProcessStartInfo("mono", "\"" + Path.Combine(Here, "ScanWS.exe") + "\" " + port + " " + string.Join(" ", credentials))
            {
                UseShellExecute = false,
                RedirectStandardOutput = true
            });
            // The service prints this line after its listener has started, so reading it blocks
            // until requests can be answered.
            Service.StandardOutput.ReadLine();
        }

        /// <summary>
        /// Starts TelnetProxy with these arguments; with a KeyMapping, from a copy whose
        /// TelnetProxy.exe.config holds that setting.
        /// </summary>
        public void Start(string arguments, string keyMapping = null)
        {
            string directory = Here;
            if (keyMapping != null)
            {
                // A per-session copy, so the edited config never affects other tests. The Replace
                // changes the setting only if the config holds the default "29=64;29=64" verbatim.
                directory = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Session)).FullName;
                foreach (string file in new[] { "TelnetProxy.exe", "WMSCommunication.dll" })
                {
                    File.Copy(Path.Combine(Here, file), Path.Combine(directory, file));
                }
                File.WriteAllText(Path.Combine(directory, "TelnetProxy.exe.config"),
                    File.ReadAllText(Path.Combine(Here, "TelnetProxy.exe.config")).Replace("29=64;29=64", keyMapping));
            }
            string library = Here;
            while (!Directory.Exists(Path.Combine(library, "stubs", "pragmasys")))
            {
                library = Path.GetDirectoryName(library.TrimEnd('/'));
            }
            // The single quotes keep the comma-separated arguments together as one word. After the
            // program exits, the shell echoes its exit status and sleeps, so the pane stays open
            // for WaitFor("exit 0").
            Tmux("new-session", "-d", "-s", Session, "-x", "80", "-y", "24",
                "cd '" + directory + "' && LD_LIBRARY_PATH='" + Path.Combine(library, "stubs", "pragmasys") + "' PRAGMASYS_PIPE='" + Pipe
                + "' mono TelnetProxy.exe '" + arguments + "'; echo \"exit $?\"; sleep 600");
        }

        /// <summary>
        /// Sends keys one at a time, as a person types them.
        /// </summary>
        public void Send(params string[] keys)
        {
            foreach (string key in keys)
            {
                // tmux send-keys reads names such as Enter, Tab, BTab, BSpace and C-] as keys and
                // sends other text as typed. The 300 ms pause is longer than the program's 100 ms
                // input poll.
                Tmux("send-keys", "-t", Session, key);
                Thread.Sleep(300);
            }
        }

        public string[] Screen
        {
            // One array entry per pane row, from the top row down.
            get { return Tmux("capture-pane", "-p", "-t", Session).Split('\n'); }
        }

        public string Cursor
        {
            // tmux fills in the zero-based cursor column and row, for example "0,2".
            get { return Tmux("display-message", "-p", "-t", Session, "#{cursor_x},#{cursor_y}").Trim(); }
        }

        /// <summary>
        /// Waits until the screen shows the text, and returns the screen.
        /// </summary>
        public string[] WaitFor(string text)
        {
            // 150 tries with a 100 ms sleep each, plus the time of each capture, make a timeout of
            // about 15 seconds. On failure the message holds the screen as it was last seen.
            for (int tries = 0; tries < 150; tries++)
            {
                string[] screen = Screen;
                if (string.Join("\n", screen).Contains(text))
                {
                    return screen;
                }
                Thread.Sleep(100);
            }
            Assert.Fail("The screen never showed '" + text + "':\n" + string.Join("\n", Screen));
            // Assert.Fail throws, so this return is never reached.
            return null;
        }

        private static string Tmux(params string[] arguments)
        {
            // "-L" gives the tests their own tmux server socket, apart from any tmux the user
            // runs.
            ProcessStartInfo start = new ProcessStartInfo("tmux", "-L telnetproxy-tests")
            {
                UseShellExecute = false,
                RedirectStandardOutput = true
            };
            foreach (string argument in arguments)
            {
                // Every argument is put in double quotes, with backslashes and quotes escaped, so
                // that it reaches tmux as a single argument.
                start.Arguments += " \"" + argument.Replace("\\", "\\\\").Replace("\"", "\\\"") + "\"";
            }
            using (Process tmux = Process.Start(start))
            {
                // Output is read to the end before WaitForExit, so tmux cannot block on a full
                // output pipe.
                string output = tmux.StandardOutput.ReadToEnd();
                tmux.WaitForExit();
                return output;
            }
        }

        public void Dispose()
        {
            // Killing the session ends the shell and TelnetProxy with it.
            Tmux("kill-session", "-t", Session);
            Service.Kill();
        }
    }
}
