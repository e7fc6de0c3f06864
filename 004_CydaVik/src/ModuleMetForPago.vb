' Reads a stamped invoice XML, takes its payment form, payment method and CFDI use, and writes
' them to the RfcFacturas row whose UUID matches. GrabarUsoCfdiMetForPago parses the file, checks
' its UUID against the expected one and calls SaveMetForPagUCfdi. Before running the UPDATE, that
' function turns the payment-form code into a label through the shared idxFormaPago dictionary.
' FPagoDataTable builds a catalog table by splitting each "code description" entry into columns.
' GenCsv writes any DataView to a timestamped CSV file in a folder the user picks, escaping each
' field with EscapeCsvField.
Imports System.Xml
Imports System.Xml.Linq
Imports System.Data.SqlClient
Imports System.Data
Imports System.Text
Imports System.IO
Module ModuleMetForPago

    ''Getting Metodos de pagos from Xml Files
    Public rwPlu As System.Data.DataRow = Nothing
    ''' <summary>
    ''' Lookup by FormaPago code used by SaveMetForPagUCfdi; while it is Nothing, every invoice gets
    ''' the default "99 Por Definir".
    ''' </summary>
    Public idxFormaPago As Dictionary(Of String, System.Data.DataRow)
    ''' <summary>
    ''' Returns True only when the file's UUID equals stUuid and the update succeeds; every other
    ''' path, including a parse error, falls through to the final False.
    ''' </summary>
    Public Function GrabarUsoCfdiMetForPago(ByVal strXml As String, stUuid As String) As Boolean
        Dim strFormapago As String = String.Empty
        Dim strUsoCfdi As String = String.Empty
        Dim strMetodoPagoDoc As String = String.Empty
        Dim mNoFac As String = String.Empty
        Dim mFecha As String = String.Empty
        Dim mSerieLast As String = String.Empty
        Dim mrfcRec As String = String.Empty
        Dim get_uuid As String = String.Empty
        Dim setOk As Boolean
        Try
            Dim ns As XNamespace = "http://www.sat.gob.mx/cfd/4"
            Dim xmlDc As XDocument
            Dim xmlSettings As New XmlReaderSettings With {
                .DtdProcessing = DtdProcessing.Ignore,
                .XmlResolver = Nothing
            }
            ' strXml is a path or URI, not XML text. DTDs are ignored and no resolver is set, so
            ' external references are not fetched.
            Using xmlRdr As XmlReader = XmlReader.Create(strXml, xmlSettings)
                xmlDc = XDocument.Load(xmlRdr)
            End Using

            ' Elements() on a document yields only the root element, so these attributes are read
            ' from the root itself; the unqualified names match attributes written without a
            ' prefix.
            For Each line In xmlDc.Elements()

                If line.Attributes("Serie").Any Then
                    mSerieLast = line.Attribute("Serie").Value
                End If
                If line.Attributes("Folio").Any Then
                    mNoFac = line.Attribute("Folio").Value
                End If

                If line.Attributes("Fecha").Any Then
                    mFecha = line.Attribute("Fecha").Value
                End If
                If line.Attributes("FormaPago").Any Then
                    strFormapago = line.Attribute("FormaPago").Value
                End If

                If line.Attributes("MetodoPago").Any Then
                    strMetodoPagoDoc = line.Attribute("MetodoPago").Value
                End If

            Next

            ' Receptor is looked up in the ns namespace, so a file under any other namespace
            ' leaves strUsoCfdi and mrfcRec empty.
            For Each linex In xmlDc.Elements(ns + "Comprobante").Elements(ns + "Receptor")

                If linex.Attributes("Rfc").Any Then
                    mrfcRec = linex.Attribute("Rfc").Value
                End If
                If linex.Attributes("UsoCFDI").Any Then
                    strUsoCfdi = linex.Attribute("UsoCFDI").Value
                End If
            Next

            ' Scans every child of Complemento; if more than one child carries a UUID, the last
            ' one wins.
            For Each tfd In xmlDc.Descendants(ns + "Comprobante").Elements(ns + "Complemento")
                For Each tf In tfd.Elements()
                    If tf.Attributes("UUID").Any Then
                        get_uuid = tf.Attribute("UUID").Value
                    End If
                Next
            Next

            If stUuid = get_uuid Then

                setOk = SaveMetForPagUCfdi(strFormapago, strMetodoPagoDoc, strUsoCfdi, get_uuid)

                If setOk = True Then
                    GrabarUsoCfdiMetForPago = True
                    Exit Function
                Else
                    GrabarUsoCfdiMetForPago = False
                End If

            End If
        Catch ex As Exception
            ' This message box is shown whatever the value of mMet, unlike the other error
            ' handlers here.
            MsgBox(ex.Message)
        End Try
        ' Reached after a UUID mismatch, a failed save or an exception; the only success path
        ' leaves through the Exit Function above.
        GrabarUsoCfdiMetForPago = False
    End Function
    Public Function SaveMetForPagUCfdi(ByVal fPago As String, ByVal mPago As String, ByVal uCfdi As String, ByVal uuid As String) As Boolean
        Dim CmdText As String
        Dim strUCfdi As String
        Try
            ' Rfcfacturas_MetPag receives the payment-form label built below, not the mPago
            ' argument, and RfcFacturas_CtaPag receives the CFDI use.
            CmdText = "UPDATE RfcFacturas" _
                        & " SET Rfcfacturas_MetPag = @fPago, RfcFacturas_CtaPag = @uCfdi " _
                        & "WHERE RfcFacturas_Uuid = @uuid"
            ' The fallback label, used when fPago is not a key in idxFormaPago.
            strUCfdi = "99 Por Definir"
            If idxFormaPago IsNot Nothing AndAlso idxFormaPago.TryGetValue(fPago, rwPlu) Then
                ' Column 3 holds the label. For rows laid out like FPagoDataTable that column is
                ' cvedesc, so a key of "03" would give "03 Transferencia electrónica de fondos".
                strUCfdi = rwPlu.Item(3).ToString.Trim
            End If
            Using cn = New SqlConnection(modstrcnnBDRFC)
                Using cmd = New SqlCommand
                    With cmd
                        .Connection = cn
                        .CommandType = CommandType.Text
                        .CommandText = CmdText
                        ' The parameters are added without a size, so SqlClient takes each length
                        ' from its value.
                        .Parameters.Add("@uuid", SqlDbType.VarChar).Value = uuid
                        .Parameters.Add("@fPago", SqlDbType.VarChar).Value = strUCfdi
                        .Parameters.Add("@uCfdi", SqlDbType.VarChar).Value = uCfdi
                    End With
                    cn.Open()
                    ' The number of affected rows is not checked, so a UUID with no matching row
                    ' updates nothing and the function still returns True.
                    cmd.ExecuteNonQuery()
                    cmd.Parameters.Clear()
                End Using
            End Using
            SaveMetForPagUCfdi = True
        Catch ex As Exception
            ' The error is shown only when mMet is "0"; otherwise the False result is the only
            ' sign of failure.
            Select Case mMet
                Case "0"
                    MsgBox(ex.Message.ToString)
            End Select
            SaveMetForPagUCfdi = False
        End Try

    End Function
    ''' <summary>
    ''' Builds the payment-form catalog in the order listed. id is the position, not the code: 0 for
    ''' "01" and 20 for "99".
    ''' </summary>
    Public Function FPagoDataTable() As DataTable
        Dim fPago As System.Collections.Generic.List(Of String)
        fPago = New System.Collections.Generic.List(Of String)()
        fPago.Add("01 Efectivo")
        fPago.Add("02 Cheque nominativo")
        fPago.Add("03 Transferencia electrónica de fondos")
        fPago.Add("04 Tarjeta de crédito")
        fPago.Add("05 Monedero electrónico")
        fPago.Add("06 Dinero electrónico")
        fPago.Add("08 Vales de despensa")
        fPago.Add("12 Dación en pago")
        fPago.Add("13 Pago por subrogación")
        fPago.Add("14 Pago por consignación")
        fPago.Add("15 Condonación")
        fPago.Add("17 Compensación")
        fPago.Add("23 Novación")
        fPago.Add("24 Confusión")
        fPago.Add("25 Remisión de deuda")
        fPago.Add("26 Prescripción o caducidad")
        fPago.Add("27 A satisfacción del acreedor")
        fPago.Add("28 Tarjeta de débito")
        fPago.Add("29 Tarjeta de servicios")
        fPago.Add("30 Aplicacion de anticipos")
        fPago.Add("99 Por Definir")
        Dim dt As System.Data.DataTable = New System.Data.DataTable()
        dt.Columns.Add("id", GetType(Integer))
        dt.Columns.Add("cve", GetType(String))
        dt.Columns.Add("desc", GetType(String))
        dt.Columns.Add("cvedesc", GetType(String))

        Dim contador As Integer = 0
        For Each strF As String In fPago
            Dim newrow As System.Data.DataRow = dt.NewRow()
            newrow("id") = contador
            ' Each entry must start with a two-character code and a space; "28 Tarjeta de débito"
            ' gives cve "28" and desc "Tarjeta de débito".
            newrow("cve") = strF.Substring(0, 2)
            newrow("desc") = strF.Substring(3, strF.Length - 3)
            newrow("cvedesc") = strF

            dt.Rows.Add(newrow)

            contador = contador + 1

        Next
        Return dt
    End Function

    Public Sub GenCsv(filename As String, dtView As DataView)

        ' Mid(CurDir, 1, 2) is the drive part of the current directory, such as "C:", so the
        ' folder is created under \SierraDocs\Csv at that drive's root.
        System.IO.Directory.CreateDirectory(Mid(CurDir, 1, 2) & "\SierraDocs\Csv")
        Dim datefilename As String
        Dim csvpath As String
        Dim initPath As String = Mid(CurDir, 1, 2) & "\SierraDocs\Csv"
        ' The CreateDirectory call above normally makes this folder exist; the drive root is the
        ' fallback starting folder for the dialog.
        If Not System.IO.Directory.Exists(initPath) Then
            initPath = Mid(CurDir, 1, 2) & "\"
        End If

        Dim fbd As New FolderBrowserDialog With {
            .RootFolder = Environment.SpecialFolder.MyComputer,
            .SelectedPath = initPath,
            .ShowNewFolderButton = False,
            .Description = "Carpeta csv"
        }

        ' Cancelling the dialog writes nothing.
        If fbd.ShowDialog() <> DialogResult.OK Then
            Exit Sub
        End If
        Dim selectedPath As String = fbd.SelectedPath
        Dim dstamp As DateTime = DateTime.Now
        datefilename = dstamp.ToString("yyyyMMdd HHmmss")
        ' The file name is filename, a space, then the local time as yyyyMMdd HHmmss, so exports
        ' made in different seconds do not overwrite each other.
        csvpath = $"{selectedPath}\{filename} {datefilename}.csv"
        If dtView Is Nothing Then
            Exit Sub
        End If
        ' These empty checks come after the dialog, so a user can pick a folder and still get no
        ' file.
        If dtView.Count = 0 Then
            Exit Sub
        End If
        ' False means an existing file is overwritten rather than appended to; Encoding.UTF8
        ' writes a byte-order mark first.
        Using stw As New StreamWriter(csvpath, False, System.Text.Encoding.UTF8)
            ' The header lists every column of the underlying table, without escaping, including
            ' columns the view does not show.
            Dim header As String = String.Join(",", dtView.Table.Columns.Cast(Of DataColumn)().Select(Function(column) column.ColumnName).ToArray())
            stw.WriteLine(header)
            ' Rows follow the view's filter and sort order, but each line holds all ItemArray
            ' values of the underlying row.
            For Each drView As DataRowView In dtView
                Dim row = drView.Row
                Dim line As String = String.Join(",", row.ItemArray.Select(Function([field]) EscapeCsvField([field].ToString())).ToArray())
                stw.WriteLine(line)
            Next
        End Using


    End Sub
    ''' <summary>
    ''' Wraps a field in quotes only when it contains a comma or a double quote, and doubles any
    ''' inner quotes: 5"x becomes "5""x", and a,b becomes "a,b".
    ''' </summary>
    Private Function EscapeCsvField(ByVal [field] As String) As String
        If [field].Contains(",") OrElse [field].Contains(Chr(34)) Then
            [field] = Chr(34) & [field].Replace(Chr(34), Chr(34) & Chr(34)) & Chr(34)
        End If
        Return [field]
    End Function

End Module
