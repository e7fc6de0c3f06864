' Reads a CFDI 4.0 invoice XML into module-level fields and saves one row per folio and series
' into the RfcAnaImp table. GrabarAnalisisImpuestos drives the flow. It has RevisaBdRfcAnaImp make
' sure the table exists, clears the fields, fills them from the XML, resolves the client number
' through GetClientNumberByRfc, and finally calls SaveRfcAnalisisImp. SaveRfcAnalisisImp takes no
' arguments and binds those same Public fields as its SQL parameters, so it writes whatever the
' most recent parse left in them. All three database methods open their own connection from
' modstrcnnBDRFC.
Imports System.Data.SqlClient

Module ModuleAnalisisImp

    ''' <summary>
    ''' Taxable bases per tax and rate, filled from the invoice-level Impuestos section. Each one is
    ''' reset to 0 at the start of every parse, so a tax the XML does not carry is saved as 0.
    ''' </summary>
    Public mAnaImpBas16 As Decimal
    Public mAnaImpBase8 As Decimal
    Public mAnaImpBase0 As Decimal
    Public mAnaImpBaseEx As Decimal
    Public mAnaImpBaseIeps As Decimal
    Public mAnaImpBaseIsrRetm As Decimal
    Public mAnaImpBaseIsrTras As Decimal
    Public mAnaImpBaseIepsRet As Decimal
    Public mAnaImpBaseIvaRet As Decimal


    ''' <summary>
    ''' Tax amounts taken from the Importe attribute, paired with the bases above and reset the same
    ''' way.
    ''' </summary>
    Public mAnaImpIva16 As Decimal
    Public mAnaImpIva8 As Decimal
    Public mAnaImpIva0 As Decimal
    Public mAnaImpIvaEx As Decimal
    Public mAnaImpIeps As Decimal
    Public mAnaImpIsrRet As Decimal
    Public mAnaImpIsrTras As Decimal
    Public mAnaImpIvaRet As Decimal
    Public mAnaImpIepsRet As Decimal

    ''' <summary>
    ''' Invoice totals, read from the SubTotal, Descuento and Total attributes of the root element.
    ''' </summary>
    Public mAnaImpSub As Decimal
    Public mAnaImpDsc As Decimal
    Public mAnaImpTot As Decimal

    ''' <summary>
    ''' Identity of the invoice. The folio is kept as a String here but is bound as an Int parameter
    ''' when saved.
    ''' </summary>
    Public mAnaImpFac As String
    Public mAnaImpSer As String
    Public mAnaImpCli As String
    Public mAnaImpRfc As String
    Public mAnaImpUuid As String
    ''' <summary>
    ''' Falls back to DateTime.Now at reset when the invoice has no Fecha attribute.
    ''' </summary>
    Public mAnaImpFec As Date

    ''' <summary>
    ''' strXml goes to XDocument.Load, so it is a file path or URI, not XML text. When checkUuid is
    ''' True, nothing is saved unless the parsed UUID equals uuid. Returns True only when
    ''' SaveRfcAnalisisImp succeeds.
    ''' </summary>
    Public Function GrabarAnalisisImpuestos(ByVal strXml As String, Optional ByVal bypass As Boolean = False, Optional checkUuid As Boolean = False, Optional ByVal uuid As String = "") As Boolean

        ' Return Nothing in a Boolean function yields False, so callers cannot tell a failed table
        ' check from a failed save.
        If RevisaBdRfcAnaImp(bypass) = False Then
            Return Nothing
        End If

        ' Every field is cleared first because the loops below assign only the attributes present
        ' in this XML; without the reset, values from the previous invoice would be saved with
        ' this one.
        mAnaImpBas16 = 0
        mAnaImpBase8 = 0
        mAnaImpBase0 = 0
        mAnaImpBaseEx = 0
        mAnaImpBaseIeps = 0
        mAnaImpBaseIsrRetm = 0
        mAnaImpBaseIsrTras = 0
        mAnaImpBaseIepsRet = 0
        mAnaImpBaseIvaRet = 0
        mAnaImpIvaRet = 0
        mAnaImpIepsRet = 0

        mAnaImpIva16 = 0
        mAnaImpIva8 = 0
        mAnaImpIva0 = 0
        mAnaImpIvaEx = 0
        mAnaImpIeps = 0
        mAnaImpIsrRet = 0
        mAnaImpIsrTras = 0

        mAnaImpSub = 0
        mAnaImpDsc = 0
        mAnaImpTot = 0

        mAnaImpFac = String.Empty
        mAnaImpSer = String.Empty
        mAnaImpRfc = String.Empty
        mAnaImpUuid = String.Empty
        mAnaImpCli = String.Empty
        mAnaImpFec = DateTime.Now
        ' Element names need this namespace. Attributes are looked up by plain name because they
        ' are unqualified.
        Dim ns40 As XNamespace = "http://www.sat.gob.mx/cfd/4"
        ' A missing file or malformed XML throws here, and the exception reaches the caller
        ' because this method has no Try.
        Dim x As XDocument = XDocument.Load(strXml)


        ' XDocument.Elements yields only the root element, so this loop runs once and reads the
        ' Comprobante attributes without checking the root's name. Assigning the attribute strings
        ' to Date and Decimal fields uses VB's implicit conversion; a value that does not convert
        ' throws to the caller.
        For Each el0 In x.Elements

            If (el0.Attributes("Serie").Any) Then
                mAnaImpSer = el0.Attribute("Serie").Value
            End If

            If (el0.Attributes("Folio").Any) Then
                mAnaImpFac = el0.Attribute("Folio").Value
            End If

            If (el0.Attributes("Fecha").Any) Then
                mAnaImpFec = el0.Attribute("Fecha").Value
            End If

            If (el0.Attributes("SubTotal").Any) Then
                mAnaImpSub = el0.Attribute("SubTotal").Value
            End If

            If (el0.Attributes("Descuento").Any) Then
                mAnaImpDsc = el0.Attribute("Descuento").Value
            End If

            If (el0.Attributes("Total").Any) Then
                mAnaImpTot = el0.Attribute("Total").Value
            End If

        Next

        ' The receiver's Rfc is later used to look up the client number.
        For Each el1 In x.Elements(ns40 + "Comprobante").Elements(ns40 + "Receptor")
            If (el1.Attributes("Rfc").Any) Then
                mAnaImpRfc = el1.Attribute("Rfc").Value
            End If
        Next


        ' Elements after Descendants keeps only the Impuestos that sit directly under Comprobante.
        ' Per-concept Impuestos nested deeper are not read, so the values come from the
        ' invoice-level summary.
        For Each el In x.Descendants(ns40 + "Comprobante").Elements(ns40 + "Impuestos")

            ' Each child of Retenciones is matched on its Impuesto code. 001, 002 and 003 fill the
            ' ISR, IVA and IEPS retention fields respectively. When two entries share a code, the
            ' later one overwrites the earlier instead of adding to it.
            For Each Retencion In el.Elements(ns40 + "Retenciones").Elements

                If (Retencion.Attributes("Impuesto").Any) Then


                    If (Retencion.Attribute("Impuesto").Value = "001") Then

                        If (Retencion.Attributes("Base").Any) Then
                            mAnaImpBaseIsrRetm = Retencion.Attribute("Base").Value
                        End If

                        If (Retencion.Attributes("Importe").Any) Then
                            mAnaImpIsrRet = Retencion.Attribute("Importe").Value
                        End If

                    ElseIf (Retencion.Attribute("Impuesto").Value = "002") Then

                        If (Retencion.Attributes("Base").Any) Then
                            mAnaImpBaseIvaRet = Retencion.Attribute("Base").Value
                        End If

                        If (Retencion.Attributes("Importe").Any) Then
                            mAnaImpIvaRet = Retencion.Attribute("Importe").Value
                        End If


                    ElseIf (Retencion.Attribute("Impuesto").Value = "003") Then

                        If (Retencion.Attributes("Base").Any) Then
                            mAnaImpBaseIepsRet = Retencion.Attribute("Base").Value
                        End If

                        If (Retencion.Attributes("Importe").Any) Then
                            mAnaImpIepsRet = Retencion.Attribute("Importe").Value
                        End If


                    End If
                End If
            Next

            ' Transfers are matched on Impuesto and TasaOCuota as exact strings, so the rate must
            ' be written with six decimals; "0.16" would match no branch. Any combination other
            ' than the four below is ignored, and a later entry with the same combination
            ' overwrites an earlier one.
            For Each Traslado In el.Elements(ns40 + "Traslados").Elements

            ' VB's And does not short-circuit and every condition below reads TasaOCuota, so an entry
            ' without it (an exempt one) is skipped here.
            If (Traslado.Attributes("Impuesto").Any AndAlso Traslado.Attributes("TasaOCuota").Any) Then

                    'Nota: Si esta el atributo TasaOCuota, si o si debe traer el dato, de lo contrario tendremos problemas
                        If (Traslado.Attribute("Impuesto").Value = "002" _
                            And Traslado.Attribute("TasaOCuota").Value = "0.000000") Then

                            If (Traslado.Attributes("Base").Any) Then
                                mAnaImpBase0 = Traslado.Attribute("Base").Value
                            End If

                            If (Traslado.Attributes("Importe").Any) Then
                                mAnaImpIva0 = Traslado.Attribute("Importe").Value
                            End If

                        ElseIf (Traslado.Attribute("Impuesto").Value = "002" _
                            And Traslado.Attribute("TasaOCuota").Value = "0.080000") Then

                            If (Traslado.Attributes("Base").Any) Then
                                mAnaImpBase8 = Traslado.Attribute("Base").Value
                            End If

                            If (Traslado.Attributes("Importe").Any) Then
                                mAnaImpIva8 = Traslado.Attribute("Importe").Value
                            End If

                        ElseIf (Traslado.Attribute("Impuesto").Value = "002" _
                            And Traslado.Attribute("TasaOCuota").Value = "0.160000") Then

                            ' Example: Impuesto="002", TasaOCuota="0.160000", Base="1000.00",
                            ' Importe="160.00" fails the 0.000000 and 0.080000 branches and lands
                            ' here. That sets mAnaImpBas16 = 1000 and mAnaImpIva16 = 160.
                            If (Traslado.Attributes("Base").Any) Then
                                mAnaImpBas16 = Traslado.Attribute("Base").Value
                            End If

                            If (Traslado.Attributes("Importe").Any) Then
                                mAnaImpIva16 = Traslado.Attribute("Importe").Value
                            End If

                        ElseIf (Traslado.Attribute("Impuesto").Value = "003" _
                        And Traslado.Attribute("TasaOCuota").Value = "0.080000") Then

                            ' Only IEPS at the 0.080000 rate is captured. IEPS transfers at any
                            ' other rate fall through without being recorded.
                            If (Traslado.Attributes("Base").Any) Then
                                mAnaImpBaseIeps = Traslado.Attribute("Base").Value
                            End If

                            If (Traslado.Attributes("Importe").Any) Then
                                mAnaImpIeps = Traslado.Attribute("Importe").Value
                            End If

                        End If
                    End If
            Next

        Next


        ' Every child of Complemento is scanned, and any child carrying a UUID attribute sets
        ' mAnaImpUuid, with the last one winning. If no child carries one, the UUID stays empty.
        For Each el In x.Descendants(ns40 + "Comprobante").Elements(ns40 + "Complemento")

                For Each grxd In el.Elements

                If (grxd.Attributes("UUID").Any) Then
                    mAnaImpUuid = grxd.Attribute("UUID").Value
                End If

            Next

        Next


        ' Without a receiver RFC the lookup is skipped and the client number stays empty.
        If String.IsNullOrEmpty(mAnaImpRfc) = False Then
            mAnaImpCli = GetClientNumberByRfc(mAnaImpRfc)
        End If


        ' When checkUuid is False, uuid is overwritten with the parsed value, so the comparison
        ' below always passes. When checkUuid is True with uuid "A" and a parsed UUID of "B", the
        ' method returns False without touching the database.
        If checkUuid = False Then
            uuid = mAnaImpUuid
        End If

        If mAnaImpUuid = uuid Then
            ' The result of the save decides the return value: an exception inside it gives False
            ' here.
            If SaveRfcAnalisisImp() Then
                Return True
            End If
        End If

        Return False
    End Function


    ''' <summary>
    ''' Binds the module fields filled by GrabarAnalisisImpuestos, so it must run after a parse.
    ''' Returns True once the batch executes, whether it inserted or updated, and False on any
    ''' exception.
    ''' </summary>
    Public Function SaveRfcAnalisisImp() As Boolean
        Dim _strSqlQuery As String
        Dim blngResult As Integer

        ' One batch acts as an upsert keyed on Factura plus Serie. It inserts when no row has both
        ' values and otherwise updates every column of the matching rows. The batch selects 1
        ' after an insert and 0 after an update. The table's unique Uuid index makes an insert
        ' fail when that UUID is already stored under another folio and series; the error is
        ' caught below and yields False.
        _strSqlQuery = "IF NOT EXISTS (SELECT RfcAnaImp_Factura, RfcAnaImp_Serie FROM RfcAnaImp WHERE RfcAnaImp_Factura = @factura AND RfcAnaImp_Serie = @serie) " &
                        "BEGIN " &
                        "INSERT INTO RfcAnaImp " &
                            "(RfcAnaImp_Factura, RfcAnaImp_Serie, RfcAnaImp_Cli," &
                            "RfcAnaImp_Rfc, RfcAnaImp_Fecha, RfcAnaImp_Uuid, " &
                            "RfcAnaImp_SubTotal, RfcAnaImp_Descuento, RfcAnaImp_Total, " &
                            "RfcAnaImp_Base16, RfcAnaImp_Base8, RfcAnaImp_Base0," &
                            "RfcAnaImp_BaseEx, RfcAnaImp_BaseIeps, " &
                            "RfcAnaImp_BaseIvaRet, RfcAnaImp_BaseIsrRet, RfcAnaImp_BaseIepsRet, " &
                            "RfcAnaImp_BaseIsrTras, " &
                            "RfcAnaImp_Iva16, RfcAnaImp_Iva8, RfcAnaImp_Iva0," &
                            "RfcAnaImp_IvaEx, RfcAnaImp_Ieps, RfcAnaImp_IvaRet, " &
                            "RfcAnaImp_IsrRet, RfcAnaImp_IepsRet, RfcAnaImp_IsrTras) " &
                        "VALUES (@factura, @serie, @cliente, @rfc, @fecha, @uuid, @subTotal, @descuento, @total, " &
                                "@base16, @base8, @base0, @baseEx, @baseIeps, @baseIvaRet, @baseIsrRet, @baseIepsRet, @baseIsrTras, " &
                                "@iva16, @iva8, @iva0, @ivaEx, @ieps, @ivaRet, @isrRet, @iepsRet, @isrTras" &
                                ");" &
                         "SELECT 1; " &
                         "END " &
                         "ELSE " &
                         "BEGIN " &
                          "UPDATE RfcAnaImp " &
                          "Set RfcAnaImp_Factura = @factura, " &
                          "    RfcAnaImp_Serie = @serie, " &
                          "    RfcAnaImp_Cli = @cliente, " &
                          "    RfcAnaImp_Rfc = @rfc, " &
                          "    RfcAnaImp_Fecha = @fecha, " &
                          "    RfcAnaImp_Uuid = @uuid, " &
                          "    RfcAnaImp_SubTotal = @subTotal, " &
                          "    RfcAnaImp_Descuento = @descuento, " &
                          "    RfcAnaImp_Total = @total, " &
                          "    RfcAnaImp_Base16 = @base16, " &
                          "    RfcAnaImp_Base8 = @base8, " &
                          "    RfcAnaImp_Base0 = @base0, " &
                          "    RfcAnaImp_BaseEx = @baseEx, " &
                          "    RfcAnaImp_BaseIeps = @baseIeps, " &
                          "    RfcAnaImp_BaseIvaRet = @baseIvaRet, " &
                          "    RfcAnaImp_BaseIsrRet = @baseIsrRet, " &
                          "    RfcAnaImp_BaseIepsRet = @baseIepsRet, " &
                          "    RfcAnaImp_BaseIsrTras = @baseIsrTras, " &
                          "    RfcAnaImp_Iva16 = @iva16, " &
                          "    RfcAnaImp_Iva8 = @iva8, " &
                          "    RfcAnaImp_Iva0 = @iva0, " &
                          "    RfcAnaImp_IvaEx = @ivaEx, " &
                          "    RfcAnaImp_Ieps = @ieps, " &
                          "    RfcAnaImp_IvaRet = @ivaRet, " &
                          "    RfcAnaImp_IsrRet = @isrRet, " &
                          "    RfcAnaImp_IepsRet = @iepsRet, " &
                          "    RfcAnaImp_IsrTras = @isrTras " &
                          "WHERE RfcAnaImp_Factura = @factura AND RfcAnaImp_Serie = @serie; " &
                          "SELECT 0; " &
                         "END"


        Try
            ' The Using blocks dispose the command and connection even when the Return inside them
            ' runs.
            Using connection As New SqlConnection(modstrcnnBDRFC)

                Using command As New SqlCommand()
                    With command
                        .Connection = connection
                        .CommandType = CommandType.Text
                        .CommandText = _strSqlQuery

                        ' The folio string is converted to Int when the command executes. A
                        ' non-numeric folio raises an error there, which the Catch turns into
                        ' False.
                        .Parameters.Add("@factura", SqlDbType.Int).Value = mAnaImpFac
                        .Parameters.Add("@serie", SqlDbType.VarChar).Value = mAnaImpSer
                        .Parameters.Add("@cliente", SqlDbType.VarChar).Value = mAnaImpCli
                        .Parameters.Add("@rfc", SqlDbType.VarChar).Value = mAnaImpRfc
                        .Parameters.Add("@fecha", SqlDbType.DateTime).Value = mAnaImpFec
                        .Parameters.Add("@uuid", SqlDbType.VarChar).Value = mAnaImpUuid

                        .Parameters.Add("@subTotal", SqlDbType.Decimal).Value = mAnaImpSub
                        .Parameters.Add("@descuento", SqlDbType.Decimal).Value = mAnaImpDsc
                        .Parameters.Add("@total", SqlDbType.Decimal).Value = mAnaImpTot

                        .Parameters.Add("@base16", SqlDbType.Decimal).Value = mAnaImpBas16
                        .Parameters.Add("@base8", SqlDbType.Decimal).Value = mAnaImpBase8
                        .Parameters.Add("@base0", SqlDbType.Decimal).Value = mAnaImpBase0
                        .Parameters.Add("@baseEx", SqlDbType.Decimal).Value = mAnaImpBaseEx
                        .Parameters.Add("@baseIeps", SqlDbType.Decimal).Value = mAnaImpBaseIeps
                        .Parameters.Add("@baseIvaRet", SqlDbType.Decimal).Value = mAnaImpBaseIvaRet
                        .Parameters.Add("@baseIsrRet", SqlDbType.Decimal).Value = mAnaImpBaseIsrRetm
                        .Parameters.Add("@baseIepsRet", SqlDbType.Decimal).Value = mAnaImpBaseIepsRet
                        .Parameters.Add("@baseIsrTras", SqlDbType.Decimal).Value = mAnaImpBaseIsrTras


                        .Parameters.Add("@iva16", SqlDbType.Decimal).Value = mAnaImpIva16
                        .Parameters.Add("@iva8", SqlDbType.Decimal).Value = mAnaImpIva8
                        .Parameters.Add("@iva0", SqlDbType.Decimal).Value = mAnaImpIva0
                        .Parameters.Add("@ivaEx", SqlDbType.Decimal).Value = mAnaImpIvaEx
                        .Parameters.Add("@ieps", SqlDbType.Decimal).Value = mAnaImpIeps
                        .Parameters.Add("@ivaRet", SqlDbType.Decimal).Value = mAnaImpIvaRet
                        .Parameters.Add("@isrRet", SqlDbType.Decimal).Value = mAnaImpIsrRet
                        .Parameters.Add("@iepsRet", SqlDbType.Decimal).Value = mAnaImpIepsRet
                        .Parameters.Add("@isrTras", SqlDbType.Decimal).Value = mAnaImpIsrTras


                    End With

                    connection.Open()
                    ' The scalar is 1 or 0 depending on the branch taken, but the method returns
                    ' True in both cases.
                    blngResult = CInt(command.ExecuteScalar())
                    command.Parameters.Clear()

                    Return True
                End Using
            End Using

        Catch e As Exception
            ' The error is shown in a message box only when mMet is 0; either way the method
            ' returns False.
            If mMet = 0 Then MsgBox(e.Message.ToString)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Has no As clause, so it returns an Object holding a String. The result is the
    ''' RfcClientes_Cli of the first row matching the RFC, or an empty string when there is no row,
    ''' the value is NULL, or an error occurs.
    ''' </summary>
    Public Function GetClientNumberByRfc(ByVal rfc As String)
        Dim CliNumber As String = String.Empty

        Try
            Using connection As New SqlConnection(modstrcnnBDRFC)
                connection.Open()

                Using command As New SqlCommand()

                    command.Connection = connection
                    ' The single SELECT runs inside a transaction. The reader's Using block closes
                    ' it before Commit is called.
                    Using sqlTransaction As SqlTransaction = connection.BeginTransaction()
                        command.Transaction = sqlTransaction

                        command.CommandText = "SELECT RfcClientes_Cli FROM RfcClientes WHERE RfcClientes_ClaveRfc = @rfc"
                        command.Parameters.AddWithValue("@rfc", rfc)

                        Using reader As SqlDataReader = command.ExecuteReader
                            If (reader.Read()) Then
                                If reader.IsDBNull(0) = False Then
                                    ' GetString needs a string-typed column. Any other column type
                                    ' throws, and the error path below then returns the empty
                                    ' string.
                                    CliNumber = reader.GetString(0)
                                End If

                            End If
                        End Using

                        sqlTransaction.Commit()
                    End Using

                End Using




            End Using
        Catch ex As Exception
            ' After an error the method returns whatever CliNumber holds, which stays empty unless
            ' the read had already succeeded.
            If mMet = 0 Then MsgBox(ex.Message.ToString)
        End Try

        Return CliNumber
    End Function


    ''' <summary>
    ''' With bypass True it returns True without opening a connection. Otherwise it returns True
    ''' once the RfcAnaImp table is found or created, and False on any exception.
    ''' </summary>
    Public Function RevisaBdRfcAnaImp(Optional ByVal bypass As Boolean = False) As Boolean
        If bypass Then
            Return True
        End If

        Dim blnResult As Boolean = False
        Dim StrCommand As String
        Dim fSQLCom As SqlCommand
        Dim cnnVNumero As SqlConnection
        Try

            cnnVNumero = New SqlConnection
            fSQLCom = New SqlCommand
            cnnVNumero.ConnectionString = modstrcnnBDRFC
            cnnVNumero.Open()

            fSQLCom.Connection = cnnVNumero

            Dim SchemaTable As DataTable
            ' GetSchema("Columns") lists every column in the database. Filtering on TABLE_NAME
            ' finds the table under any schema, and only its existence is checked, not its
            ' columns.
            SchemaTable = cnnVNumero.GetSchema("Columns")
            ' The script creates the table, a unique index on Uuid so each UUID can be stored
            ' once, non-unique indexes on Factura plus Serie, on Cli plus Rfc and on Fecha, and a
            ' clustered primary key on id. One row per Factura and Serie is kept only by the
            ' upsert in SaveRfcAnalisisImp.
            If SchemaTable.Select("TABLE_NAME = 'RfcAnaImp'").Length = 0 Then


                'Verifica la tabla RfcAnaImp
                StrCommand = "CREATE TABLE [RfcAnaImp] (
                  [id] int  IDENTITY(1,1) NOT NULL,
                  [RfcAnaImp_Factura] int  NOT NULL,
                  [RfcAnaImp_Serie] varchar(50) COLLATE Modern_Spanish_CI_AS  NULL,
                  [RfcAnaImp_Cli] varchar(5) COLLATE Modern_Spanish_CI_AS  NOT NULL,
                  [RfcAnaImp_Rfc] varchar(20) COLLATE Modern_Spanish_CI_AS  NOT NULL,
                  [RfcAnaImp_Fecha] datetime  NOT NULL,
                  [RfcAnaImp_Uuid] varchar(40) COLLATE Modern_Spanish_CI_AS DEFAULT 0 NOT NULL,
                  [RfcAnaImp_SubTotal] decimal(19,4) DEFAULT 0 NOT NULL,
                  [RfcAnaImp_Descuento] decimal(19,4) DEFAULT 0 NOT NULL,
                  [RfcAnaImp_Total] decimal(19,4) DEFAULT 0 NOT NULL,
                  [RfcAnaImp_Base16] decimal(19,4) DEFAULT 0 NOT NULL,
                  [RfcAnaImp_Base8] decimal(19,4) DEFAULT 0 NOT NULL,
                  [RfcAnaImp_Base0] decimal(19,4) DEFAULT 0 NOT NULL,
                  [RfcAnaImp_BaseEx] decimal(19,4) DEFAULT 0 NOT NULL,
                  [RfcAnaImp_BaseIeps] decimal(19,4) DEFAULT 0 NOT NULL,
                  [RfcAnaimp_BaseIvaRet] decimal(19,4) DEFAULT 0 NOT NULL,
                  [RfcAnaimp_BaseIsrRet] decimal(19,4) DEFAULT 0 NOT NULL,
                  [RfcAnaimp_BaseIepsRet] decimal(19,4) DEFAULT 0 NOT NULL,
                  [RfcAnaImp_BaseIsrTras] decimal(19,4) DEFAULT 0 NOT NULL,
                  [RfcAnaImp_Iva16] decimal(19,4) DEFAULT 0 NOT NULL,
                  [RfcAnaImp_Iva8] decimal(19,4) DEFAULT 0 NOT NULL,
                  [RfcAnaImp_Iva0] decimal(19,4) DEFAULT 0 NOT NULL,
                  [RfcAnaImp_IvaEx] decimal(19,4) DEFAULT 0 NOT NULL,
                  [RfcAnaImp_Ieps] decimal(19,4) DEFAULT 0 NOT NULL,
                  [RfcAnaimp_IvaRet] decimal(19,4) DEFAULT 0 NOT NULL,
                  [RfcAnaImp_IsrRet] decimal(19,4) DEFAULT 0 NOT NULL,
                  [RfcAnaImp_IepsRet] decimal(19,4) DEFAULT 0 NOT NULL,
                  [RfcAnaImp_IsrTras] decimal(19,4) DEFAULT 0 NOT NULL
                );

                CREATE NONCLUSTERED INDEX [Fac-Ser]
                ON [dbo].[RfcAnaImp] (
                  [RfcAnaImp_Factura] ASC,
                  [RfcAnaImp_Serie] ASC
                );

                CREATE NONCLUSTERED INDEX [Cli-Rfc]
                ON [dbo].[RfcAnaImp] (
                  [RfcAnaImp_Cli] ASC,
                  [RfcAnaImp_Rfc] ASC
                );

                CREATE NONCLUSTERED INDEX [Fecha]
                ON [dbo].[RfcAnaImp] (
                  [RfcAnaImp_Fecha] ASC
                );

                CREATE UNIQUE NONCLUSTERED INDEX [Uuid]
                ON [dbo].[RfcAnaImp] (
                  [RfcAnaImp_Uuid] ASC
                );

                ALTER TABLE [RfcAnaImp] ADD CONSTRAINT [PK__RfcAnaIm__3213E83FFE57831C] PRIMARY KEY CLUSTERED ([id]) 
                WITH (PAD_INDEX = OFF, STATISTICS_NORECOMPUTE = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON)   
                ON [PRIMARY];

                "

                ' The whole script runs as one batch through ExecuteNonQuery.
                fSQLCom.CommandText = StrCommand
                fSQLCom.ExecuteNonQuery()

            End If


            ' This is reached only when the check and any creation raised no exception.
            blnResult = True

            cnnVNumero.Close()
            cnnVNumero.Dispose()

        Catch ex As Exception

            ' The message appears only when mMet equals "0", and blnResult stays False.
            If mMet = "0" Then MsgBox("Error al crear tabla RfcAnaImp" & vbNewLine & vbNewLine & ex.Message)
        Finally
            ' Dispose may be called more than once on these ADO.NET objects, so disposing again
            ' after the explicit Dispose in the Try has no further effect.
            If fSQLCom IsNot Nothing Then fSQLCom.Dispose()
            If cnnVNumero IsNot Nothing Then cnnVNumero.Dispose()
        End Try

        Return blnResult
    End Function

End Module
