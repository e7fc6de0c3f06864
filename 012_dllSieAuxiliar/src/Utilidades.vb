Imports System.IO
Imports System.Security
Imports System.Text

''' <summary>
''' Helpers for the reports: aProcEstatus shows a progress window while a report is exported, and
''' DataTabletoExcelReporte writes a DataTable as an Excel workbook (SpreadsheetML, which Excel
''' opens as .xls) named ArchivoExcel in the user's documents folder, then opens it. The caller's
''' template names the report's .xls design; its formatting is not copied, the sheet holds the
''' title (when given), the column headings and the rows.
''' </summary>
Public Class Utilidades
    Public aProcEstatus As New ProcesoEstatus
    Public ArchivoExcel As String = "Reporte"

    Public Sub DataTabletoExcelReporte(ByVal dtTabla As DataTable, ByVal strTitulo As String, ByVal strPlantilla As String)
        Dim sbLibro As New StringBuilder
        sbLibro.AppendLine("<?xml version=""1.0"" encoding=""utf-8""?>")
        sbLibro.AppendLine("<?mso-application progid=""Excel.Sheet""?>")
        sbLibro.AppendLine("<Workbook xmlns=""urn:schemas-microsoft-com:office:spreadsheet"" xmlns:ss=""urn:schemas-microsoft-com:office:spreadsheet"">")
        sbLibro.AppendLine("<Worksheet ss:Name=""" & Xml(Left(ArchivoExcel, 31)) & """><Table>")
        If Not String.IsNullOrEmpty(strTitulo) Then
            sbLibro.AppendLine("<Row>" & Celda(strTitulo) & "</Row>")
        End If
        sbLibro.Append("<Row>")
        For Each dcColumna As DataColumn In dtTabla.Columns
            sbLibro.Append(Celda(dcColumna.ColumnName))
        Next
        sbLibro.AppendLine("</Row>")
        Dim intFila As Integer = 0
        For Each drFila As DataRow In dtTabla.Rows
            sbLibro.Append("<Row>")
            For Each dcColumna As DataColumn In dtTabla.Columns
                sbLibro.Append(Celda(drFila(dcColumna)))
            Next
            sbLibro.AppendLine("</Row>")
            intFila += 1
            aProcEstatus.Avance(intFila, dtTabla.Rows.Count)
        Next
        sbLibro.AppendLine("</Table></Worksheet></Workbook>")

        Dim strArchivo As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), ArchivoExcel & ".xls")
        Directory.CreateDirectory(Path.GetDirectoryName(strArchivo))
        File.WriteAllText(strArchivo, sbLibro.ToString(), New UTF8Encoding(False))
        Try
            Process.Start(strArchivo)
        Catch ex As Exception
        End Try
    End Sub

    Private Shared Function Celda(ByVal objValor As Object) As String
        If objValor Is Nothing OrElse IsDBNull(objValor) Then Return "<Cell/>"
        If TypeOf objValor Is Byte OrElse TypeOf objValor Is Short OrElse TypeOf objValor Is Integer OrElse TypeOf objValor Is Long OrElse
           TypeOf objValor Is Decimal OrElse TypeOf objValor Is Double OrElse TypeOf objValor Is Single Then
            Return "<Cell><Data ss:Type=""Number"">" & Convert.ToString(objValor, Globalization.CultureInfo.InvariantCulture) & "</Data></Cell>"
        End If
        If TypeOf objValor Is Date Then
            Return "<Cell><Data ss:Type=""String"">" & CDate(objValor).ToString("dd/MM/yyyy HH:mm:ss") & "</Data></Cell>"
        End If
        Return "<Cell><Data ss:Type=""String"">" & Xml(objValor.ToString()) & "</Data></Cell>"
    End Function

    Private Shared Function Xml(ByVal strTexto As String) As String
        Return SecurityElement.Escape(strTexto)
    End Function
End Class

''' <summary>
''' A small window with a message and a progress bar, shown over the form that starts a long job:
''' IniciaBarra opens it, Texto changes its message, CierraBarra closes it.
''' </summary>
Public Class ProcesoEstatus
    Private frmEstatus As Form
    Private lblTexto As Label
    Private pbrBarra As ProgressBar

    Public Sub IniciaBarra(ByVal strTitulo As String, ByVal intMinimo As Integer, ByVal intMaximo As Integer, ByVal frmDueno As Form)
        CierraBarra()
        frmEstatus = New Form With {.Text = strTitulo, .FormBorderStyle = FormBorderStyle.FixedDialog, .ControlBox = False,
                                    .ShowInTaskbar = False, .StartPosition = FormStartPosition.CenterParent, .ClientSize = New Size(360, 70)}
        lblTexto = New Label With {.Location = New Point(10, 8), .Size = New Size(340, 20)}
        pbrBarra = New ProgressBar With {.Location = New Point(10, 34), .Size = New Size(340, 22), .Minimum = intMinimo, .Maximum = intMaximo, .Value = intMinimo}
        frmEstatus.Controls.Add(lblTexto)
        frmEstatus.Controls.Add(pbrBarra)
        If frmDueno IsNot Nothing Then
            frmEstatus.StartPosition = FormStartPosition.Manual
            frmEstatus.Location = New Point(frmDueno.Left + (frmDueno.Width - frmEstatus.Width) \ 2, frmDueno.Top + (frmDueno.Height - frmEstatus.Height) \ 2)
            frmEstatus.Show(frmDueno)
        Else
            frmEstatus.Show()
        End If
        frmEstatus.Refresh()
    End Sub

    Public Property Texto As String
        Get
            If lblTexto Is Nothing Then Return ""
            Return lblTexto.Text
        End Get
        Set(ByVal value As String)
            If lblTexto Is Nothing Then Exit Property
            lblTexto.Text = value
            lblTexto.Refresh()
        End Set
    End Property

    ''' <summary>Moves the bar to the share intActual of intTotal of its range.</summary>
    Friend Sub Avance(ByVal intActual As Integer, ByVal intTotal As Integer)
        If pbrBarra Is Nothing OrElse intTotal <= 0 Then Exit Sub
        pbrBarra.Value = pbrBarra.Minimum + CInt((pbrBarra.Maximum - pbrBarra.Minimum) * Math.Min(intActual, intTotal) / intTotal)
    End Sub

    Public Sub CierraBarra()
        If frmEstatus Is Nothing Then Exit Sub
        frmEstatus.Close()
        frmEstatus.Dispose()
        frmEstatus = Nothing : lblTexto = Nothing : pbrBarra = Nothing
    End Sub
End Class
