' The chat as Programma.NuovaChat joins it, against an HTTP server on 127.0.0.1 that gives the
' same reply to every request.
Public Class CChatAITests
    Implements IDisposable

    Private ReadOnly Listener As New HttpListener
    Private Corpo As String

    ''' <summary>
    ''' Each test gets a new instance from xUnit, so every test has its own listener. This helper
    ''' picks a free port and starts a background loop that answers every request with the same
    ''' Risposta. It returns the chat built the way Programma builds it.
    ''' </summary>
    Private Function Chat(Risposta As String) As CChatAI
        ' Binding to port 0 makes the system choose a free port. The port is read and then
        ' released so that the HttpListener can take it.
        Dim Porta As New TcpListener(IPAddress.Loopback, 0)
        Porta.Start()
        Dim Url As String = "http://127.0.0.1:" & CType(Porta.LocalEndpoint, IPEndPoint).Port & "/"
        Porta.Stop()
        Listener.Prefixes.Add(Url)
        Listener.Start()
        Task.Run(Sub()
                     Do
                         Dim Contesto As HttpListenerContext = Listener.GetContext()
                         ' The body is stored before the reply is sent. UploadString in COpenAI
                         ' waits for that reply, so Corpo already holds the last request when
                         ' Invio returns.
                         Corpo = New StreamReader(Contesto.Request.InputStream).ReadToEnd()
                         Dim Dati As Byte() = Text.Encoding.UTF8.GetBytes(Risposta)
                         Contesto.Response.OutputStream.Write(Dati, 0, Dati.Length)
                         Contesto.Response.Close()
                     Loop
                 End Sub)
        Return NuovaChat(Url)
    End Function

    ' Types the text in the box and presses Enter.
    Private Shared Sub Invio(Chat As CChatAI, Testo As String)
        Chat.TextEdit1.Text = Testo
        ' OnKeyDown is protected, so it is invoked through reflection. This lets Enter reach the
        ' control's handler without a shown window or keyboard focus.
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Chat.TextEdit1, {New KeyEventArgs(Keys.Enter)})
    End Sub

    Private Shared Function Bolla(Chat As CChatAI, i As Integer) As CChatAIQuadro
        Return Chat.Contenitore.Controls(i)
    End Function

    ''' <summary>
    ''' Closing the listener frees the port after each test and stops it taking further requests.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Listener.Close()
    End Sub

    <Fact>
    Public Sub SqlDataShowsTheRequestThenATableOfTheRows()
        ' The second row's null "nome" is expected to show as an empty cell.
        Dim c As CChatAI = Chat("{""result"":""OK"",""type"":""sqldata"",""sql"":""S"",""data"":[{""id"":1,""nome"":""Anna""},{""id"":2,""nome"":null}]}")
        Invio(c, "SELECT * FROM p")
        Assert.True(JToken.DeepEquals(JObject.Parse("{""message"":""SELECT * FROM p"",""type"":""SQL""}"), JObject.Parse(Corpo)))
        Assert.Equal(2, c.Contenitore.Controls.Count)
        Assert.Equal("SELECT * FROM p", Bolla(c, 0).Messaggio)
        Assert.False(Bolla(c, 0).PosizioneSinistra)
        Dim Tabella As CChatAITabella = Assert.IsType(Of CChatAITabella)(Bolla(c, 1))
        Dim Griglia As DataGridView = Tabella.Controls(0)
        ' Cells are read row by row, so the order is 1, Anna, 2, then the null as "". There is no
        ' extra empty row because AllowUserToAddRows is False.
        Assert.Equal({"1", "Anna", "2", ""}, Griglia.Rows.Cast(Of DataGridViewRow).SelectMany(Function(r) r.Cells.Cast(Of DataGridViewCell).Select(Function(x) x.Value)))
        ' The grid starts at Area.Y, which is Bordo (8) below the top. The bubble's height adds
        ' Bordo and Distanza under the grid, so the grid lies wholly inside.
        Assert.True(Griglia.Top > 0 AndAlso Griglia.Bottom < Tabella.Height)
        Assert.Equal(Griglia.ColumnHeadersHeight + 2 * Griglia.Rows(0).Height, Griglia.Height)
    End Sub

    ''' <summary>
    ''' The reply bubble is expected to show the sql for inserts and updates, "error", a line break
    ''' and "(sql)" for SQL errors, and "code-message" for KO. It is painted IndianRed for the last
    ''' two.
    ''' </summary>
    <Theory>
    <InlineData("{""result"":""OK"",""type"":""sqlinsert"",""sql"":""INSERT I""}", "INSERT I", False)>
    <InlineData("{""result"":""OK"",""type"":""sqlupdate"",""sql"":""UPDATE U""}", "UPDATE U", False)>
    <InlineData("{""result"":""OK"",""type"":""sqlerror"",""sql"":""SELEC"",""error"":""syntax""}", "syntax" & vbCrLf & "(SELEC)", True)>
    <InlineData("{""result"":""KO"",""error_code"":""E1"",""error_message"":""bad""}", "E1-bad", True)>
    Public Sub EachOtherReplyShowsItsBubble(Risposta As String, Testo As String, Errore As Boolean)
        Dim c As CChatAI = Chat(Risposta)
        Invio(c, "R")
        Assert.Equal(2, c.Contenitore.Controls.Count)
        Assert.Equal(Testo, Bolla(c, 1).Messaggio)
        Assert.True(Bolla(c, 1).PosizioneSinistra)
        Assert.Equal(If(Errore, Color.IndianRed, Color.FromArgb(50, 50, 50)), Bolla(c, 1).ColoreQuadro)
    End Sub

    <Fact>
    Public Sub AnUnreachableServerShowsTheErrorAndKeepsTheText()
        ' No server listens at this address, so the request fails.
        Dim c As CChatAI = NuovaChat("http://127.0.0.1:1/")
        Invio(c, "R")
        ' Sending the same request directly must throw an exception, and the bubble must show that
        ' exception's message.
        Dim Errore As Exception = Assert.ThrowsAny(Of Exception)(Function() c.CAI.InviaRichiesta("R", COpenAI.TipoRichiesta.SQL))
        Assert.Equal(Errore.Message, Bolla(c, 1).Messaggio)
        Assert.Equal(Color.IndianRed, Bolla(c, 1).ColoreQuadro)
        ' After a failed send the text stays in the box and is not added to the history.
        Assert.Equal("R", c.TextEdit1.Text)
        Assert.Empty(c.TextEdit1.Properties.Items)
    End Sub

    <Fact>
    Public Sub EnterSendsTheTextAndPutsItFirstInTheHistory()
        Dim c As CChatAI = Chat("{""result"":""KO"",""error_code"":""E"",""error_message"":""m""}")
        ' Empty text sends nothing and adds no bubble.
        Invio(c, "")
        Assert.Equal(0, c.Contenitore.Controls.Count)
        Invio(c, "a")
        Invio(c, "b")
        ' The history puts the newest entry first.
        Assert.Equal({"b", "a"}, c.TextEdit1.Properties.Items.Cast(Of String))
        Assert.Equal("", c.TextEdit1.Text)
    End Sub

    <Fact>
    Public Sub BubblesStackUnderOneAnotherAndTheViewScrollsToTheLast()
        Dim c As CChatAI = Chat("{""result"":""KO"",""error_code"":""E"",""error_message"":""m""}")
        ' The form is shown so that layout and scrolling really happen.
        Using Finestra As New Form
            Finestra.Controls.Add(c)
            Finestra.Show()
            ' Two hundred words wrap over many lines, so this request's bubble is taller than the
            ' one for "corta".
            Invio(c, String.Join(" ", Enumerable.Repeat("parola", 200)))
            Invio(c, "corta")
            Assert.True(Bolla(c, 0).Height > Bolla(c, 2).Height)
            For i As Integer = 1 To 3
                ' Each bubble's height includes Distanza, so the four bubbles (two requests, two
                ' replies) are expected to touch with no gap.
                Assert.Equal(Bolla(c, i - 1).Bottom, Bolla(c, i).Top)
            Next
            ' A negative Y means the view has scrolled down toward the last bubble.
            Assert.True(c.Contenitore.AutoScrollPosition.Y < 0)
        End Using
    End Sub
End Class
