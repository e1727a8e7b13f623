''' <summary>
''' A chat panel that shows each message typed into TextEdit1 as a bubble, sends it through the
''' COpenAI instance CAI as an SQL request, and renders the JSON reply as a table or another bubble,
''' based on the reply's "result" and "type" fields. CreaTabella and CreaRiquadro share one layout
''' routine: each stacks a new control under the lowest existing one in Contenitore, sized from
''' LarghezzaStandard, then calls Scrolla to reach the bottom. CAI must be assigned before sending,
''' otherwise the resulting exception is caught and shown as an error bubble.
''' </summary>
Friend Class CChatAI
    Enum TipoRichiesta
        Unknow
        Analyze
    End Enum


    Public ImmagineBot As Image = Nothing
    Public ImmaginePersona As Image = Nothing
    Public ImmagineErrore As Image = Nothing
    Public UrlServer As String = ""
    ''' <summary>
    ''' Fill colour for user messages and successful replies; error bubbles use IndianRed instead.
    ''' </summary>
    Private ColoreSfondo As Color = Color.FromArgb(50, 50, 50)
    Public CAI As COpenAI
    ''' <summary>
    ''' Zero means not yet measured; it is fixed on the first bubble, so later container resizes do
    ''' not change bubble widths.
    ''' </summary>
    Private LarghezzaStandard As Integer = 0
    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().

    End Sub

    Private Sub TextEdit1_KeyDown(sender As Object, e As KeyEventArgs) Handles TextEdit1.KeyDown
        ' Empty text never sends, so Enter on a blank box does nothing.
        If e.KeyCode = Keys.Enter And Me.TextEdit1.Text <> "" Then
            InviaMessaggio(Me.TextEdit1.Text)
        End If
    End Sub


    Public Sub InviaMessaggio(Messaggio As String)
        Try

            CreaRiquadro(Messaggio, ColoreSfondo, Color.White, Color.DimGray, False, ImmaginePersona, Nothing)
            Dim risp As Newtonsoft.Json.Linq.JObject = CAI.InviaRichiesta(Messaggio, COpenAI.TipoRichiesta.SQL)

            ' On "OK", the type picks the rendering: "sqldata" becomes a table built from the
            ' whole reply, "sqlinsert" and "sqlupdate" show the SQL text, and "sqlerror" shows the
            ' error with the SQL in parentheses in red; any other type adds nothing for the reply.
            If risp("result").ToString = "OK" Then
                If risp("type").ToString = "sqldata" Then
                    CreaTabella(risp, ColoreSfondo, Color.White, Color.FromArgb(20, 20, 20), True, ImmagineBot)

                End If
                If risp("type").ToString = "sqlinsert" Then
                    CreaRiquadro(risp("sql").ToString, ColoreSfondo, Color.White, Color.FromArgb(20, 20, 20), True, ImmagineBot, risp)
                End If
                If risp("type").ToString = "sqlupdate" Then
                    CreaRiquadro(risp("sql").ToString, ColoreSfondo, Color.White, Color.FromArgb(20, 20, 20), True, ImmagineBot, risp)
                End If
                If risp("type").ToString = "sqlerror" Then
                    CreaRiquadro(risp("error").ToString & vbCrLf & "(" & risp("sql").ToString & ")", Color.IndianRed, Color.White, Color.DarkRed, True, ImmagineErrore, risp)
                End If


            Else
                ' A failed reply must carry error_code and error_message; a missing key yields
                ' Nothing from the JObject indexer, ToString then throws, and the Catch shows that
                ' message instead.
                CreaRiquadro(risp("error_code").ToString & "-" & risp("error_message").ToString, Color.IndianRed, Color.White, Color.DarkRed, True, ImmagineErrore, Nothing)
            End If
            ' Reached only without an exception, so the typed text goes to the top of the dropdown
            ' history and is cleared; on failure it stays in the box for resending.
            Me.TextEdit1.Properties.Items.Insert(0, Me.TextEdit1.Text)
            Me.TextEdit1.Text = ""

        Catch ex As Exception
            CreaRiquadro(ex.Message, Color.IndianRed, Color.White, Color.DarkRed, True, ImmagineErrore, Nothing)
        End Try
    End Sub


    Public Function CreaTabella(Dizionario As Newtonsoft.Json.Linq.JObject, ColoreQuadro As Color, ColoreTesto As Color, Colorebarra As Color, Sinistra As Boolean, Icona As Image) As CChatAITabella
        Dim nuovo As New CChatAITabella
        Contenitore.SuspendLayout()
        ' Example: a container 520 wide gives LarghezzaStandard 500, and the inner box width
        ' becomes 500 / 1.05, about 476.
        If LarghezzaStandard = 0 Then LarghezzaStandard = Contenitore.Width - 20
        nuovo.IconaPersona = Icona
        nuovo.ColoreSfondo = Contenitore.BackColor
        nuovo.Alto = 10
        nuovo.Larghezza = LarghezzaStandard
        nuovo.LarghezzaQuadro = LarghezzaStandard / 1.05
        nuovo.PosizioneSinistra = Sinistra
        nuovo.ColoreQuadro = ColoreQuadro
        nuovo.ColoreTesto = ColoreTesto
        nuovo.ColoreBarra = Colorebarra
        nuovo.Risposta = Dizionario
        nuovo.Messaggio = ""
        If Contenitore.Controls.Count = 0 Then
            Contenitore.Controls.Add(nuovo)
        Else
            ' Alto ends as the largest bottom edge (Top + Height) of the existing controls, so the
            ' new control sits just under the lowest one; bottoms of 120 and 250 give 250.
            Dim Alto As Double = 10
            For Each ctrl As Control In Contenitore.Controls
                Dim h As Double = ctrl.Top + ctrl.Height
                If h > Alto Then Alto = h
            Next

            nuovo.Alto = Alto
            ' The form caption shows the new control's vertical offset.
            Me.Text = nuovo.Alto
            Contenitore.Controls.Add(nuovo)
        End If
        Contenitore.ResumeLayout()
        Scrolla(Contenitore, False)
        Me.Refresh()
        Return nuovo
    End Function


    ''' <summary>
    ''' Every branch creates a CChatAIQuadro, attaching the reply or Nothing, so the "type" check
    ''' does not change the result; layout then matches CreaTabella.
    ''' </summary>
    Public Function CreaRiquadro(Messaggio As String, ColoreQuadro As Color, ColoreTesto As Color, ColoreBarra As Color, Sinistra As Boolean, Icona As Image, Risposta As Newtonsoft.Json.Linq.JObject) As CChatAIQuadro
        Dim nuovo As IChatQuadro
        If Not IsNothing(Risposta) Then
            If Risposta.TryGetValue("type", Nothing) Then

                If Risposta("type").ToString = "raw" Then
                    nuovo = New CChatAIQuadro
                    nuovo.Risposta = Risposta
                Else
                    nuovo = New CChatAIQuadro
                    nuovo.Risposta = Risposta
                End If
            Else
                nuovo = New CChatAIQuadro
                nuovo.Risposta = Risposta
            End If

        Else
            nuovo = New CChatAIQuadro
            nuovo.Risposta = Nothing
        End If

        Contenitore.SuspendLayout()
        If LarghezzaStandard = 0 Then LarghezzaStandard = Contenitore.Width - 20
        nuovo.IconaPersona = Icona
        nuovo.ColoreSfondo = Contenitore.BackColor
        nuovo.Alto = 10
        nuovo.Larghezza = LarghezzaStandard
        nuovo.LarghezzaQuadro = LarghezzaStandard / 1.05
        nuovo.PosizioneSinistra = Sinistra
        nuovo.ColoreQuadro = ColoreQuadro
        nuovo.ColoreTesto = ColoreTesto
        nuovo.ColoreBarra = ColoreBarra
        nuovo.Messaggio = Messaggio
        If Contenitore.Controls.Count = 0 Then
            Contenitore.Controls.Add(nuovo)
        Else
            Dim Alto As Double = 10
            For Each ctrl As Control In Contenitore.Controls
                Dim h As Double = ctrl.Top + ctrl.Height
                If h > Alto Then Alto = h
            Next

            nuovo.Alto = Alto
            Me.Text = nuovo.Alto
            Contenitore.Controls.Add(nuovo)
        End If
        Contenitore.ResumeLayout()
        Scrolla(Contenitore, False)
        Me.Refresh()
        Return nuovo
    End Function

    ''' <summary>
    ''' With top True the first control is selected; otherwise the content height is estimated as
    ''' each control's height plus 10, and 100 more is added so the position overshoots the content,
    ''' e.g. three 80-high bubbles give 270 and then 370.
    ''' </summary>
    Public Sub Scrolla(ctrl As DevExpress.XtraEditors.XtraScrollableControl, top As Boolean)

        If ctrl.Controls.Count > 0 Then
            If top Then
                ctrl.Controls(0).Select()
            Else


                Dim Alto As Double
                Alto = 0
                For Each ctr As Control In Contenitore.Controls
                    Alto += ctr.Height + 10
                Next
                Contenitore.AutoScrollPosition = New Point(0, Alto + 100)
            End If
        End If

    End Sub

End Class
