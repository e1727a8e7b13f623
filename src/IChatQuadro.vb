' What CChatAI.CreaRiquadro sets on a bubble before it stacks it in its container.
Public Interface IChatQuadro
    Property IconaPersona As Image
    Property ColoreSfondo As Color
    Property Alto As Integer
    Property Larghezza As Integer
    Property LarghezzaQuadro As Integer
    Property PosizioneSinistra As Boolean
    Property ColoreQuadro As Color
    Property ColoreTesto As Color
    Property ColoreBarra As Color
    Property Messaggio As String
    Property Risposta As JObject
End Interface
