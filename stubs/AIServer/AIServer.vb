' Stand-in for the AI server that COpenAI talks to. No language model can be had here, so the
' request's message is taken as the SQL itself; it runs on a SQLite file and the reply says what
' the database did. Arguments: the address to listen on, then the database file.
Module AIServer
    Sub Main(Argomenti As String())
        Using Listener As New HttpListener, Db As New SqliteConnection("Data Source=" & Argomenti(1))
            Db.Open()
            Listener.Prefixes.Add(Argomenti(0))
            Listener.Start()
            Do
                Dim Contesto As HttpListenerContext = Listener.GetContext()
                Dim Risposta As JObject
                Try
                    Dim Richiesta As JObject = JObject.Parse(New StreamReader(Contesto.Request.InputStream).ReadToEnd())
                    Risposta = Rispondi(Db, CStr(Richiesta("message")), CStr(Richiesta("type")))
                Catch ex As Newtonsoft.Json.JsonException
                    Risposta = Errore("BAD_REQUEST", ex.Message)
                End Try
                Dim Dati As Byte() = Text.Encoding.UTF8.GetBytes(Risposta.ToString)
                Contesto.Response.ContentType = "application/json"
                Contesto.Response.OutputStream.Write(Dati, 0, Dati.Length)
                Contesto.Response.Close()
            Loop
        End Using
    End Sub

    Function Errore(Codice As String, Testo As String) As JObject
        Return New JObject From {{"result", "KO"}, {"error_code", Codice}, {"error_message", Testo}}
    End Function

    Function Rispondi(Db As SqliteConnection, Messaggio As String, Tipo As String) As JObject
        If Tipo <> "SQL" Then Return Errore("UNSUPPORTED_TYPE", "Only SQL requests are served, not " & Tipo)
        If String.IsNullOrWhiteSpace(Messaggio) Then Return Errore("EMPTY_MESSAGE", "The message is empty")
        Dim Risposta As New JObject From {{"result", "OK"}, {"sql", Messaggio}}
        Try
            Using Comando As New SqliteCommand(Messaggio, Db), Lettore As SqliteDataReader = Comando.ExecuteReader()
                If Lettore.FieldCount > 0 Then
                    Dim Righe As New JArray
                    While Lettore.Read()
                        Dim Riga As New JObject
                        For i As Integer = 0 To Lettore.FieldCount - 1
                            Riga(Lettore.GetName(i)) = New JValue(Lettore.GetValue(i))
                        Next
                        Righe.Add(Riga)
                    End While
                    Risposta("type") = "sqldata"
                    Risposta("data") = Righe
                Else
                    Risposta("type") = If(Messaggio.TrimStart().StartsWith("INSERT", StringComparison.OrdinalIgnoreCase), "sqlinsert", "sqlupdate")
                End If
            End Using
        Catch ex As SqliteException
            Risposta("type") = "sqlerror"
            Risposta("error") = ex.Message
        End Try
        Return Risposta
    End Function
End Module
