''' <summary>
''' A grid column whose cells never show the edit box: clicking a cell selects the row without
''' opening a TextBox over it, so the grids stay read-only lists. SelectableColumnNoActiveCell
''' inherits it to paint the selected rows.
''' </summary>
Public Class DataGridTextBoxColumnNoActiveCell
    Inherits DataGridTextBoxColumn

    Protected Overrides Sub Edit(ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal bounds As Rectangle, ByVal [readOnly] As Boolean, ByVal displayText As String, ByVal cellIsVisible As Boolean)
        ' No edit box.
    End Sub
End Class
