Module Module1
    ' Design size of the forms, the same as in the kiosk and invoicing programs.
    Public mWidht As Integer = 1024
    Public mHeight As Integer = 768
    ' The grid that claseResizeForm.ResizeGrid works on; this program has none.
    Public mGrd As DataGrid
End Module
