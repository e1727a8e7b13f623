' The table bubble that CChatAI.CreaTabella makes for a "sqldata" reply: the bubble of
' CChatAIQuadro holding a grid of Risposta("data"), one object a row, one property a column.
Public Class CChatAITabella
    Inherits CChatAIQuadro

    Private ReadOnly Griglia As New DataGridView With {.ReadOnly = True, .AllowUserToAddRows = False, .RowHeadersVisible = False,
        .ScrollBars = ScrollBars.None, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}

    Public Sub New()
        Controls.Add(Griglia)
    End Sub

    Protected Overrides Function AltezzaContenuto() As Integer
        For Each Riga As JObject In Risposta("data")
            For Each Campo As JProperty In Riga.Properties
                If Not Griglia.Columns.Contains(Campo.Name) Then Griglia.Columns.Add(Campo.Name, Campo.Name)
            Next
            Dim n As Integer = Griglia.Rows.Add()
            For Each Campo As JProperty In Riga.Properties
                Griglia.Rows(n).Cells(Campo.Name).Value = Campo.Value.ToString
            Next
        Next
        Griglia.Bounds = New Rectangle(Area.X, Area.Y, Area.Width, Griglia.ColumnHeadersHeight + Griglia.Rows.GetRowsHeight(DataGridViewElementStates.Visible))
        Return Griglia.Height
    End Function
End Class
