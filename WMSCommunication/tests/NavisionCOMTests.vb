''' <summary>
''' Drives NavisionCOM the way a terminal does against a StandIn service: each test connects, fills
''' fields through Type and WriteChar, posts keys with CallDynamicsNAV, then checks the screen,
''' flags and cursor positions taken from the reply. Each test builds its own StandIn inside a Using
''' block, so no test starts from another's screen. Tests that check positions set CursorTop and
''' CursorLeft directly, since only Type moves the cursor.
''' </summary>
Public Class NavisionCOMTests

    ''' <summary>
    ''' Types Text into the field on Row from its first cell, as Telnet does: one WriteChar a key.
    ''' </summary>
    Private Shared Sub Type(Terminal As NavisionCOM, Row As Integer, Text As String)
        Terminal.CursorTop = Row
        Terminal.CursorLeft = 0
        For Each Character As Char In Text
            ' WriteChar returns Nothing off an input cell, so typing past a field's width or on a
            ' non-input row fails here.
            Assert.Equal(CStr(Character), Terminal.WriteChar(Character))
            ' WriteChar never moves the cursor. After "ABCDEFGHIJ" on a ten-cell field, CursorLeft
            ' ends at 10, one past the last cell.
            Terminal.CursorLeft += 1
        Next
    End Sub

    <Fact>
    Public Sub OpeningScreenShowsTheViewAndItsFirstEmptyField()
        Using Service As New StandIn()
            Dim Terminal As NavisionCOM = Service.Connect()
            Assert.Equal("RECEIVE", Terminal.ViewLine(0).linetext)
            Assert.Equal("__________", Terminal.ViewLine(2).linetext)
            Dim Position As Screenposition = Terminal.FirstEmptyPosition()
            ' Row 2 is the first input line whose text, with '_' removed, is empty. InputPosition
            ' always gives column 0.
            Assert.Equal({0, 2}, {Position.mCursorLeft, Position.mCursorTop})
            Assert.True(Terminal.ContainsViewAction(ConsoleKey.F1))
            Assert.False(Terminal.ContainsViewAction(ConsoleKey.Enter))
            Assert.False(Terminal.QuitApplication)
        End Using
    End Sub

    <Fact>
    Public Sub TypedValuesGoBackAndTheReplyIsComputedFromThemAndTheSessionState()
        Using Service As New StandIn()
            Dim Terminal As NavisionCOM = Service.Connect()
            ' The count shown on row 6 goes from 1 to 2 across the two posts, because each request
            ' carries the previous reply back as session state.
            For Receipt As Integer = 1 To 2
                Type(Terminal, 2, "A7")
                Type(Terminal, 4, "12")
                Terminal.CallDynamicsNAV(ConsoleKey.Enter)
                ' RequestLines keeps each line as it stood before the post, underscores included.
                ' The rtnline sent for this row holds "A7".
                Assert.Equal("A7________", Terminal.RequestLines(2))
                Assert.Equal("Received 12 x A7", Terminal.ViewLine(5).linetext)
                Assert.Equal("Receipts: " & Receipt, Terminal.ViewLine(6).linetext)
                Assert.False(Terminal.Beep)
            Next
            Type(Terminal, 2, "B")
            Type(Terminal, 4, "x")
            Terminal.CallDynamicsNAV(ConsoleKey.Enter)
            Assert.Equal("Quantity must be a number", Terminal.ViewLine(5).linetext)
            Assert.Equal("B_________", Terminal.ViewLine(2).linetext)
            Assert.True(Terminal.Beep)
            Assert.Equal("0,200,200", Terminal.BeepSeq)
            ' Both input lines hold values, so no row passes the empty-field filter and the result
            ' is Nothing.
            Assert.Null(Terminal.FirstEmptyPosition())
        End Using
    End Sub

    <Fact>
    Public Sub AFaultIsReportedWithPostExceptionAndItsScreenShown()
        Using Service As New StandIn()
            Dim Terminal As NavisionCOM = Service.Connect()
            ' Posting with the fields empty makes the service fault, and the screen checked below
            ' is the one returned by PostException.
            Terminal.CallDynamicsNAV(ConsoleKey.Enter)
            Assert.Equal("ERROR", Terminal.ViewLine(0).linetext)
            Assert.Equal("Item No. must have a value.", Terminal.ViewLine(1).linetext)
            Assert.True(Terminal.Beep)
            Assert.True(Terminal.ContainsViewAction(ConsoleKey.Enter))
            ' With no input line the cursor stays where it was reported.
            Terminal.CursorLeft = 3
            Terminal.CursorTop = 1
            ' No row is an input line, so the If falls back to the cursor's own position.
            Dim Position As Screenposition = Terminal.FirstInputPosition()
            Assert.Equal({3, 1}, {Position.mCursorLeft, Position.mCursorTop})
            ' The scan covers only rows after CursorTop and finds no input line there.
            Assert.Null(Terminal.NextInputPosition())
        End Using
    End Sub

    <Fact>
    Public Sub AnAutoPostbackViewCarriesItsIntervalAndViewState()
        Using Service As New StandIn()
            Dim Terminal As NavisionCOM = Service.Connect()
            Terminal.CallDynamicsNAV(ConsoleKey.F1)
            Assert.Equal(1000, Terminal.AutoRefresh)
            ' Key 0 posts as an autopostback would. After two of them the view reports 2.
            Terminal.CallDynamicsNAV(0)
            Terminal.CallDynamicsNAV(0)
            Assert.Equal("Refreshes: 2", Terminal.ViewLine(1).linetext)
            Terminal.CallDynamicsNAV(ConsoleKey.Escape)
            Assert.Equal(0, Terminal.AutoRefresh)
            ' The first Escape leaves the autopostback view, and the second returns KillSession.
            Terminal.CallDynamicsNAV(ConsoleKey.Escape)
            Assert.True(Terminal.QuitApplication)
        End Using
    End Sub

    <Fact>
    Public Sub WriteCharStoresPrintableCharactersAndBackspaceClearsTheCellBefore()
        Using Service As New StandIn()
            Dim Terminal As NavisionCOM = Service.Connect()
            Type(Terminal, 2, "ABCDEFGHIJ")
            ' Just past the full field: no character is taken, Backspace clears the last cell.
            Assert.False(Terminal.IsInputPosition())
            Assert.True(Terminal.IsPrevInputPosition())
            ' At column 10 IsInputPosition is false, so a printable key is refused.
            Assert.Null(Terminal.WriteChar("K"))
            ' Column is 10 - 1 = 9, so the last cell becomes '_'.
            Assert.Equal("_", Terminal.WriteChar(vbBack))
            Assert.Equal("ABCDEFGHI_", Terminal.ViewLine(2).linetext)
            ' At column 0 Backspace clears the cell under the cursor.
            Terminal.CursorLeft = 0
            Assert.Equal("_", Terminal.WriteChar(vbBack))
            Assert.Equal("_BCDEFGHI_", Terminal.ViewLine(2).linetext)
            ' Char.IsControl is true for each of these, so they are refused even on an input cell.
            For Each Key As String In {vbLf, vbTab, vbNullChar}
                Assert.Null(Terminal.WriteChar(Key))
            Next
            ' Off the fields nothing is taken.
            Terminal.CursorTop = 1
            Assert.Null(Terminal.WriteChar("A"))
            Assert.Null(Terminal.WriteChar(vbBack))
            Assert.Equal("Item No.", Terminal.ViewLine(1).linetext)
        End Using
    End Sub

    <Fact>
    Public Sub PositionsMoveBetweenFieldsAndTheLastOnePostsBack()
        Using Service As New StandIn()
            Dim Terminal As NavisionCOM = Service.Connect()
            Terminal.CursorTop = 2
            ' The scan starts at row 3, which is not an input line, and stops at row 4.
            Assert.Equal(4, Terminal.NextInputPosition().mCursorTop)
            ' Rows 1 and 0, scanned in reverse, hold no input line.
            Assert.Null(Terminal.PrevInputPosition())
            ' Row 2 has no validate flag and row 4 follows it.
            Assert.False(Terminal.IsPostbackLine())
            Terminal.CursorTop = 4
            Assert.Null(Terminal.NextInputPosition())
            Assert.Equal(2, Terminal.PrevInputPosition().mCursorTop)
            Assert.True(Terminal.IsPostbackLine())
            Terminal.CursorTop = 2
            ' With validate set, row 2 posts back although another input line follows.
            Terminal.ViewLine(2).validate = True
            Assert.True(Terminal.IsPostbackLine())
        End Using
    End Sub

    <Fact>
    Public Sub BasicAuthenticationSendsTheUserAndPassword()
        Using Service As New StandIn("clerk", "secret")
            Assert.Equal("RECEIVE", Service.Connect("Basic", "clerk", "secret").ViewLine(0).linetext)
            ' The lower-case "basic" parses too, since Enum.Parse ignores case here. Only the
            ' wrong password leads to the 401.
            Assert.Contains("401", Assert.ThrowsAny(Of Exception)(Sub() Service.Connect("basic", "clerk", "wrong")).Message)
        End Using
    End Sub

    <Fact>
    Public Sub PostGeoLocationsAndStandardNavErrorReachTheService()
        Using Service As New StandIn()
            Dim Client As New ScanWS.ScanWS_PortClient(New BasicHttpBinding(), New EndpointAddress(Service.URL))
            Client.PostGeoLocations("<geo lat=""52.1""/>")
            ' The xml reaches the service unchanged and is read back from its standard output.
            Assert.Equal("<geo lat=""52.1""/>", Service.Service.StandardOutput.ReadLine())
            ' Only return_value of the reply is returned.
            Assert.True(Client.StandardNavError("Item No. must have a value."))
        End Using
    End Sub
End Class
