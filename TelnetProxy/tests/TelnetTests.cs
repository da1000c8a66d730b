/*
 * End-to-end tests that drive TelnetProxy through a Terminal: each test starts the program against
 * a local ScanWS service, types keys into a tmux pane and reads back the captured rows and the
 * cursor. Connect gives every screen test the same start, the RECEIVE view with the cursor in its
 * first field. Encryption is the only part called directly on Telnet. Screen rows are counted from
 * zero: row 2 is the item field, row 4 the quantity field, row 5 the message and row 6 the receipt
 * count.
 */
using System.IO;
using System.Linq;
using System.Threading;
using Xunit;

namespace TelnetProxy.Tests
{
    public class TelnetTests
    {
        /// <summary>
        /// The footer row of the RECEIVE view, so seeing it means the opening screen has been
        /// drawn.
        /// </summary>
        private const string Receive = "ESC=Quit F1=Counter";

        private static Terminal Connect()
        {
            Terminal terminal = new Terminal();
            // No USERNAME is given, so the check that rejects a username without a password does
            // not apply.
            terminal.Start("URL=" + terminal.Url + ",AUTHENTICATION=None");
            terminal.WaitFor(Receive);
            return terminal;
        }

        [Fact]
        public void EncryptAndDecryptRoundTrip()
        {
            string cipher = Telnet.Encrypt("s3cret", "http://127.0.0.1/clerk");
            Assert.NotEqual("s3cret", cipher);
            Assert.Equal("s3cret", Telnet.Decrypt(cipher, "http://127.0.0.1/clerk"));
        }

        [Fact]
        public void OpeningScreenIsDrawnWithTheCursorOnTheFirstEmptyField()
        {
            using (Terminal terminal = Connect())
            {
                // capture-pane returns every row of the 24-row pane, so only the first eight are
                // compared. Cursor reads "column,row": column 0 of the empty item field on row 2.
                Assert.Equal(new[] { "RECEIVE", "Item No.", "__________", "Quantity", "_____", "", "Receipts: 0", Receive },
                    terminal.Screen.Take(8));
                Assert.Equal("0,2", terminal.Cursor);
            }
        }

        /// <summary>
        /// Three ways to reach the usage text: no URL, a USERNAME without a password, and a
        /// KeyMapping of "29" with no '=', whose Split('=')[1] throws. The key sent afterwards ends
        /// the wait, and "exit 0" is echoed by the shell once the process has exited.
        /// </summary>
        [Theory]
        [InlineData("AUTHENTICATION=None", null)]
        [InlineData("URL={0},USERNAME=clerk,AUTHENTICATION=None", null)]
        [InlineData("URL={0},AUTHENTICATION=None", "29")]
        public void BadArgumentsOrKeyMappingShowTheUsageAndExitOnAKey(string arguments, string keyMapping)
        {
            using (Terminal terminal = new Terminal())
            {
                terminal.Start(string.Format(arguments, terminal.Url), keyMapping);
                terminal.WaitFor("URL is required");
                terminal.Send("x");
                terminal.WaitFor("exit 0");
            }
        }

        [Fact]
        public void AnEncryptedPasswordReachesTheServiceInTheClear()
        {
            using (Terminal terminal = new Terminal("clerk", "secret"))
            {
                // The service was started with the credentials clerk/secret and asks for Basic
                // authentication, so reaching the opening screen shows that the password was
                // decrypted with the key URL+"clerk".
                terminal.Start("URL=" + terminal.Url + ",USERNAME=clerk,PASSWORDENCRYPTED="
                    + Telnet.Encrypt("secret", terminal.Url + "clerk") + ",AUTHENTICATION=Basic");
                terminal.WaitFor(Receive);
            }
        }

        [Fact]
        public void TypedCharactersAreShownMappedAndPostedBack()
        {
            using (Terminal terminal = Connect())
            {
                // "C-]" is tmux's Ctrl+], character code 29, which the default mapping 29=64 turns
                // into '@'. The three typed cells are followed by the 7 remaining underscores of
                // the 10-cell field.
                terminal.Send("A", "B", "C-]");
                Assert.Equal("AB@_______", terminal.Screen[2]);
                // Tab moves to the quantity field, and Enter there posts back key 13, so the
                // service counts one receipt.
                terminal.Send("Tab", "3", "Enter");
                Assert.Equal("Receipts: 1", terminal.WaitFor("Received 3 x AB@")[6]);
            }
        }

        [Fact]
        public void BackspaceClearsTheCellBeforeTheCursor()
        {
            using (Terminal terminal = Connect())
            {
                // After "ABC" the cursor is on column 3. Backspace steps back to column 2, writes
                // '_' there and stays on it.
                terminal.Send("A", "B", "C", "BSpace");
                Assert.Equal("AB________", terminal.Screen[2]);
                Assert.Equal("2,2", terminal.Cursor);
                // The letters from C onwards fill the cells from column 2 up to the end of the
                // 10-cell field. The final Backspace leaves the last cell cleared and the cursor
                // on column 9.
                terminal.Send("C", "D", "E", "F", "G", "H", "I", "J", "K", "BSpace");
                Assert.Equal("ABCDEFGHI_", terminal.Screen[2]);
                Assert.Equal("9,2", terminal.Cursor);
                // A rejected quantity keeps the values and puts the cursor on column 0.
                terminal.Send("Tab", "x", "Enter");
                terminal.WaitFor("Quantity must be a number");
                // At column 0 the erase takes the branch that writes '_' in place, so the cursor
                // stays at 0,2.
                terminal.Send("BSpace");
                Assert.Equal("_BCDEFGHI_", terminal.Screen[2]);
                Assert.Equal("0,2", terminal.Cursor);
            }
        }

        [Fact]
        public void EnterAndTabMoveBetweenFieldsAndEnterOnTheLastPostsBack()
        {
            using (Terminal terminal = Connect())
            {
                // Tab moves from the item field (row 2) to the quantity field (row 4).
                terminal.Send("A", "Tab");
                Assert.Equal("0,4", terminal.Cursor);
                // "BTab" is tmux's name for Shift+Tab, which moves back to the previous field.
                terminal.Send("BTab");
                Assert.Equal("0,2", terminal.Cursor);
                // Enter on the item field only moves on. Row 5 stays empty, which shows that no
                // reply arrived, since a postback with no quantity would write a message there.
                terminal.Send("Enter");
                Assert.Equal("0,4", terminal.Cursor);
                Assert.Equal("", terminal.Screen[5]);
                terminal.Send("2", "Enter");
                terminal.WaitFor("Received 2 x A");
            }
        }

        [Fact]
        public void AViewActionKeyPostsBackAtOnce()
        {
            using (Terminal terminal = Connect())
            {
                // F1 (112) is a view action of RECEIVE, so it posts back without Enter and opens
                // the COUNTER view. Escape (27) is COUNTER's action back.
                terminal.Send("F1");
                terminal.WaitFor("COUNTER");
                terminal.Send("Escape");
                terminal.WaitFor(Receive);
            }
        }

        [Fact]
        public void AnAutoPostbackViewRefreshesByItself()
        {
            using (Terminal terminal = Connect())
            {
                // The COUNTER reply asks for an automatic postback every 1000 ms. Each timer tick
                // sends key 0 and the count goes up by one, so "Refreshes: 2" needs two ticks
                // within WaitFor's roughly 15 seconds.
                terminal.Send("F1");
                terminal.WaitFor("Refreshes: 2");
            }
        }

        [Fact]
        public void ABeepReplyWritesBellsIntoTheClientPipe()
        {
            using (Terminal terminal = Connect())
            {
                terminal.Send("B", "Tab", "x", "Enter");
                terminal.WaitFor("Quantity must be a number");
                Thread.Sleep(1000);
                Assert.Equal("\a\a\a", File.ReadAllText(terminal.Pipe));
            }
        }

        [Fact]
        public void KillSessionEndsTheProgram()
        {
            using (Terminal terminal = Connect())
            {
                // Escape on RECEIVE gets a KillSession reply. Main leaves its loop and returns,
                // and the shell echoes the exit code.
                terminal.Send("Escape");
                terminal.WaitFor("exit 0");
            }
        }

        [Fact]
        public void AServiceFaultShowsThePostExceptionScreen()
        {
            using (Terminal terminal = Connect())
            {
                // The first Enter moves to the quantity field and the second posts back with an
                // empty item number. The service answers that with a SOAP fault, and the test
                // expects its text on screen and a return to RECEIVE after one more Enter.
                terminal.Send("Enter", "Enter");
                terminal.WaitFor("Item No. must have a value.");
                terminal.Send("Enter");
                terminal.WaitFor(Receive);
            }
        }
    }
}
