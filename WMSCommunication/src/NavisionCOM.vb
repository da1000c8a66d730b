''' <summary>
''' The terminal's side of the warehouse service. It posts each key with the typed values to
''' ScanWS, keeps the screen that comes back, and answers where the cursor may go and what a typed
''' character does. ViewLine(I) is screen row I; an input line's cells are the columns of its text,
''' with '_' in each empty cell.
''' </summary>
Public Class NavisionCOM
    Public URL As String
    Public Username As String
    Public Password As String
    Public Domain As String
    ''' <summary>
    ''' The name of an HttpClientCredentialType (None, Basic, Ntlm, Windows; any case). Windows
    ''' when empty.
    ''' </summary>
    Public Authentication As String

    Public RequestLines As New List(Of String)
    Public ViewLine As New List(Of ScanWS.viewline)
    Public CursorLeft As Integer
    Public CursorTop As Integer
    Public QuitApplication As Boolean
    Public Beep As Boolean
    Public BeepSeq As String
    ''' <summary>
    ''' The view's autopostback interval in milliseconds; 0 for none.
    ''' </summary>
    Public AutoRefresh As Integer

    Private Client As ScanWS.ScanWS_PortClient
    ''' <summary>
    ''' The last reply. It goes back to the service with the next request, as the state of the
    ''' session.
    ''' </summary>
    Private Response As ScanWS.reponse

    Public Sub Start()
        Dim CredentialType As HttpClientCredentialType = HttpClientCredentialType.Windows
        If Not String.IsNullOrEmpty(Authentication) Then
            CredentialType = [Enum].Parse(GetType(HttpClientCredentialType), Authentication, True)
        End If
        Dim Binding As New BasicHttpBinding()
        If URL.StartsWith("https:", StringComparison.OrdinalIgnoreCase) Then
            Binding.Security.Mode = BasicHttpSecurityMode.Transport
        ElseIf CredentialType <> HttpClientCredentialType.None Then
            Binding.Security.Mode = BasicHttpSecurityMode.TransportCredentialOnly
        End If
        Binding.Security.Transport.ClientCredentialType = CredentialType
        Client = New ScanWS.ScanWS_PortClient(Binding, New EndpointAddress(URL))
        ' Basic takes the user name credential; Mono's client takes it for every scheme.
        Client.ClientCredentials.UserName.UserName = Username
        Client.ClientCredentials.UserName.Password = Password
        If Not String.IsNullOrEmpty(Username) Then
            Client.ClientCredentials.Windows.ClientCredential = New NetworkCredential(Username, Password, Domain)
        End If
    End Sub

    ''' <summary>
    ''' Posts the key and the typed values, then takes the reply's screen. Key 0 on the first call
    ''' asks for the opening screen. A fault is reported with PostException, whose reply is taken
    ''' instead.
    ''' </summary>
    Public Sub CallDynamicsNAV(ByVal key As Integer)
        Dim Request As New ScanWS.request()
        Dim Lines As New List(Of ScanWS.rtnline)
        Request.Key = key.ToString()
        Request.ViewNo = Response?.ScanView?.ViewNo
        RequestLines = New List(Of String)
        For Each Line As ScanWS.viewline In ViewLine
            RequestLines.Add(Line.linetext)
            If Line.input Then
                Lines.Add(New ScanWS.rtnline() With {.viewno = Line.viewno, .line = Line.lineno, .text = Line.linetext.Replace("_", "")})
            End If
        Next
        Request.rtnline = Lines.ToArray()
        Try
            Client.Post(Request, Response)
        Catch e As FaultException
            Client.PostException(Request, e.Message, Response)
        End Try
        ViewLine = New List(Of ScanWS.viewline)
        If Response.viewline IsNot Nothing Then
            ViewLine.AddRange(Response.viewline)
        End If
        QuitApplication = Response.ScanView.KillSession
        Beep = Response.ScanView.Beep
        BeepSeq = Response.ScanView.BeepSeq
        AutoRefresh = Response.ScanView.autopostback
    End Sub

    Private Function IsInputLine(ByVal Row As Integer) As Boolean
        Return Row >= 0 AndAlso Row < ViewLine.Count AndAlso ViewLine(Row).input
    End Function

    Public Function IsInputPosition() As Boolean
        Return IsInputLine(CursorTop) AndAlso CursorLeft >= 0 AndAlso CursorLeft < ViewLine(CursorTop).linetext.Length
    End Function

    ''' <summary>
    ''' The cell just before the cursor is an input cell, as when the cursor stands just past a
    ''' full field.
    ''' </summary>
    Public Function IsPrevInputPosition() As Boolean
        Return IsInputLine(CursorTop) AndAlso CursorLeft > 0 AndAlso CursorLeft <= ViewLine(CursorTop).linetext.Length
    End Function

    ''' <summary>
    ''' Backspace clears the cell before the cursor (at column 0 the one under it) and returns "_".
    ''' A printable character at an input position is stored at the cursor and returned. Anything
    ''' else returns Nothing.
    ''' </summary>
    Public Function WriteChar(ByVal value As String) As String
        Dim Column As Integer = CursorLeft
        If value = vbBack AndAlso (IsInputPosition() OrElse IsPrevInputPosition()) Then
            Column = Math.Max(CursorLeft - 1, 0)
            value = "_"
        ElseIf Not IsInputPosition() OrElse Char.IsControl(value, 0) Then
            Return Nothing
        End If
        Dim Line As ScanWS.viewline = ViewLine(CursorTop)
        Line.linetext = Line.linetext.Remove(Column, 1).Insert(Column, value)
        Return value
    End Function

    Public Function ContainsViewAction(ByVal key As ConsoleKey) As Boolean
        Return Response?.viewaction IsNot Nothing AndAlso Response.viewaction.Any(Function(Action) Action.key = key)
    End Function

    Private Function InputPosition(ByVal Rows As IEnumerable(Of Integer)) As Screenposition
        For Each Row As Integer In Rows
            If IsInputLine(Row) Then
                Return New Screenposition() With {.mCursorLeft = 0, .mCursorTop = Row}
            End If
        Next
        Return Nothing
    End Function

    Public Function FirstEmptyPosition() As Screenposition
        Return InputPosition(Enumerable.Range(0, ViewLine.Count).Where(Function(Row) ViewLine(Row).input AndAlso ViewLine(Row).linetext.Replace("_", "") = ""))
    End Function

    ''' <summary>
    ''' The first input line, else the cursor as last reported.
    ''' </summary>
    Public Function FirstInputPosition() As Screenposition
        Return If(InputPosition(Enumerable.Range(0, ViewLine.Count)), New Screenposition() With {.mCursorLeft = CursorLeft, .mCursorTop = CursorTop})
    End Function

    Public Function NextInputPosition() As Screenposition
        Return InputPosition(Enumerable.Range(CursorTop + 1, Math.Max(ViewLine.Count - CursorTop - 1, 0)))
    End Function

    Public Function PrevInputPosition() As Screenposition
        Return InputPosition(Enumerable.Range(0, Math.Max(Math.Min(CursorTop, ViewLine.Count), 0)).Reverse())
    End Function

    ''' <summary>
    ''' The cursor's row posts back on Enter: its validate flag is set, or it is the last input line.
    ''' </summary>
    Public Function IsPostbackLine() As Boolean
        Return IsInputLine(CursorTop) AndAlso (ViewLine(CursorTop).validate OrElse NextInputPosition() Is Nothing)
    End Function
End Class
