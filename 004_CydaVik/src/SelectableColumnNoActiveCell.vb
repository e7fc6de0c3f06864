' Paints a grid text cell with selBackBrush and white text when its row counts as selected, then
' lets the base column draw it. A row counts as selected when FilasSeleccionadas contains its
' DataRow. It also counts when the table has an "aFactura" column whose value, as text, is in
' SelectedKeys.
Imports System.Data
Public Class SelectableColumnNoActiveCell
    Inherits DataGridTextBoxColumnNoActiveCell

    ''' <summary>
    ''' Shared by all instances, so no brush is created on each paint call.
    ''' </summary>
    Private Shared ReadOnly selBackBrush As New SolidBrush(Color.FromArgb(0, 120, 215))

    Protected Overrides Sub Paint(g As Graphics,
                                  bounds As Rectangle,
                                  source As CurrencyManager,
                                  rowNum As Integer,
                                  backBrush As Brush,
                                  foreBrush As Brush,
                                  alignToRight As Boolean)

        ' Any exception keeps the original brushes, and the cell is still painted below.
        Try
            Dim drv As DataRowView = TryCast(source.List(rowNum), DataRowView)
            If drv IsNot Nothing Then
                Dim dr As DataRow = drv.Row
                Dim seleccionada As Boolean = FilasSeleccionadas.Contains(dr)
                'seleccionada cuando la columna "aFactura" existe y su valor está en SelectedKeys.
                If Not seleccionada AndAlso dr.Table.Columns.Contains("aFactura") Then
                    Dim akey As String = dr("aFactura").ToString()
                    If SelectedKeys.Contains(akey) Then seleccionada = True
                End If
                'Si seleccionada color a la fila seleccionada
                If seleccionada Then
                    backBrush = selBackBrush
                    foreBrush = Brushes.White
                End If
            End If
        Catch
            ' No interrumpir el pintado por errores
        End Try

        ' Called in every case, with either the original brushes or the selection brushes.
        MyBase.Paint(g, bounds, source, rowNum, backBrush, foreBrush, alignToRight)
    End Sub
End Class
