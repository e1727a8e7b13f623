' Client of the AI server: posts the user's request and gives back the server's JSON reply.
Public Class COpenAI
    Enum TipoRichiesta
        SQL
    End Enum

    Public UrlServer As String

    Public Sub New(UrlServer As String)
        Me.UrlServer = UrlServer
    End Sub

    Public Function InviaRichiesta(Messaggio As String, Tipo As TipoRichiesta) As JObject
        Dim Richiesta As New JObject From {{"message", Messaggio}, {"type", Tipo.ToString}}
        Using Client As New WebClient With {.Encoding = System.Text.Encoding.UTF8}
            Client.Headers(HttpRequestHeader.ContentType) = "application/json"
            Return JObject.Parse(Client.UploadString(UrlServer, Richiesta.ToString))
        End Using
    End Function
End Class
