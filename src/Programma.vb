' The start: a window holding the chat, pointed at the AI server whose address is the first
' argument.
Module Programma
    Function NuovaChat(UrlServer As String) As CChatAI
        Dim Chat As New CChatAI With {.Dock = DockStyle.Fill, .UrlServer = UrlServer}
        Chat.CAI = New COpenAI(UrlServer)
        Return Chat
    End Function

    Sub Main(Argomenti As String())
        Dim Finestra As New Form With {.Text = "Nios4", .ClientSize = New Size(615, 438)}
        Finestra.Controls.Add(NuovaChat(If(Argomenti.Length > 0, Argomenti(0), "")))
        Application.Run(Finestra)
    End Sub
End Module
