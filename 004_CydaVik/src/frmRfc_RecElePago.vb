' Looks up an invoice and a client in SQL Server, fills the form's shared fields from them, and
' records a payment's applications to invoices. Leer_cli and Leer_Factura read one row each by
' column position into module fields, using a per-field default when a read fails.
' Asignar_EmisorReceptor then uses the client fields together with the company bank fields to set
' emitter and receiver data. Grabar_cardex keeps one connection open while Grabar_Cardex2 and
' Actualiza_DatosCdx insert one row per entry of davCdx. Modificar_FolioXml writes intFolio into
' an XML file, and Actualiza_Datos runs whatever statement is in strDatos on its own connection.
Imports System.Data.SqlClient ' Libreria Microsoft SQL Server
Imports System.Data.OleDb ' Libreria Microsoft oledb 
Imports System.Math
Imports System.IO  ' STREAM
Imports System.Xml ' Libreria de XML
Imports ZXing  ' QRCodeWriter
Imports ZXing.QrCode.Internal  ' ErrorCorrectionLevel


Partial Public Class frmRfc_RecElePago
    Inherits Form

#Region " Definicion de Variables Programa"
#End Region

#Region "Funciones Propias"

    ''' <summary>
    ''' Picks the emitter and receiver bank data from the first two characters of the selected
    ''' payment form, so items must begin with a two-digit code. For an item starting "03" the
    ''' client RFC, bank and account go to the emitter, and the company's go to the receiver. For a
    ''' code not listed in any case, no field is assigned, so the values from the previous call
    ''' remain.
    ''' </summary>
    Private Sub Asignar_EmisorReceptor()
        Select Case Mid(cmbForPag.SelectedItem, 1, 2)
            Case "01", "08", "12", "13", "14", "15", "17", "23", "24", "25", "26", "27", "30"
                strRfcEmi = ""
                strBcoEmi = ""
                strCtaEmi = ""

                strRfcRec = ""
                strBcoRec = ""
                strCtaRec = ""
            Case "02", "03", "04", "28", "29"
                strRfcEmi = mCliRfc
                strBcoEmi = mBcoEmi
                strCtaEmi = mCtaEmi

                strRfcRec = mRfcEmp
                strBcoRec = mBcoEmp
                strCtaRec = mCtaEmp
            Case "05"
                strRfcEmi = mCliRfc
                strBcoEmi = ""
                strCtaEmi = mCtaEmi

                strRfcRec = mRfcEmp
                strBcoRec = ""
                strCtaRec = mCtaEmp
            Case "06"
                strRfcEmi = mCliRfc
                strBcoEmi = ""
                strCtaEmi = mCtaEmi

                strRfcRec = ""
                strBcoRec = ""
                strCtaRec = ""
        End Select
    End Sub

    ''' <summary>
    ''' Opens cnnBDRFC once for the whole loop, because Actualiza_DatosCdx runs its commands on that
    ''' connection without opening or closing it. Each row of davCdx is copied into the shared
    ''' fields that Grabar_Cardex2 reads, so the copy must come before that call.
    ''' </summary>
    Private Sub Grabar_cardex()
        cnnBDRFC.ConnectionString = modstrcnnBDRFC
        cnnBDRFC.Open()
        Try
        ' An error on one row is shown by Actualiza_DatosCdx and does not stop the loop, so the
        ' remaining rows are still inserted.
        For intI = 0 To davCdx.Count - 1
            strFac = davCdx(intI).Item("aFac")
            strSer = davCdx(intI).Item("aSerFac")
            decSalAnt = davCdx(intI).Item("aSalAnt")
            strNumPar = davCdx(intI).Item("aNumPar")
            decImp = davCdx(intI).Item("aCdxPag")
            strCliFac = davCdx(intI).Item("aCli")
            strUuidFac = davCdx(intI).Item("aUuidFac")
            strMon = davCdx(intI).Item("aMonFac")
            decTcaFac = davCdx(intI).Item("aTcaFac")
            strMetPagFac = davCdx(intI).Item("aMetPagFac")
            decAplIva = davCdx(intI).Item("aAplIva")
            Grabar_Cardex2()
        Next
        Finally
            ' Closes the connection even if a row read throws, such as a column missing from
            ' davCdx.
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs the statement the caller has placed in strDatos on a connection that it opens and
    ''' closes itself. Errors are shown to the user and not raised to the caller.
    ''' </summary>
    Private Sub Actualiza_Datos()
        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDRFC)
            cmdDatos.ExecuteNonQuery()

        Catch ex As Exception
            MessageBox.Show("Error al actualizar datos: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Builds an INSERT with no column list, so the values must follow the column order of
    ''' RfcCdxPag: folio first, then the invoice data, and the applied VAT last. strFac is reused to
    ''' hold the SQL text, which replaces the invoice number it held before.
    ''' </summary>
    Private Sub Grabar_Cardex2()
        strFac = "INSERT INTO RfcCdxPag VALUES (" & _
                                PreparaStr(intFolio) & "," & _
                                PreparaStr(strFac) & "," & _
                                PreparaStr(strSer) & "," & _
                                PreparaStr(decSalAnt) & "," & _
                                PreparaStr(strNumPar) & "," & _
                                PreparaStr(decImp) & "," & _
                                PreparaStr(strCliFac) & "," & _
                                PreparaStr(strUuidFac) & "," & _
                                PreparaStr(strMon) & "," & _
                                PreparaStr(decTcaFac) & "," & _
                                PreparaStr(strMetPagFac) & "," & _
                                PreparaStr(decAplIva) & _
                                ")"

        'Ejecutamos el Comando 
        dapFac.InsertCommand = New SqlClient.SqlCommand(strFac, cnnBDRFC)
        ' Actualiza_DatosCdx takes its statement from strDatos.
        strDatos = strFac
        Actualiza_DatosCdx()
    End Sub

    ''' <summary>
    ''' Needs cnnBDRFC to be open already, as Grabar_cardex arranges. Only the command is disposed
    ''' here, so the connection stays open for the next row.
    ''' </summary>
    Private Sub Actualiza_DatosCdx()
        Try
            cmdDatos = New SqlCommand(strDatos, cnnBDRFC)
            cmdDatos.ExecuteNonQuery()

        Catch ex As Exception
            MessageBox.Show("Error al actualizar datos: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the XML file at strDocXml, sets the Folio attribute of the first Comprobante element
    ''' in the namespace it names, and saves over the same file.
    ''' </summary>
    Private Sub Modificar_FolioXml()
        Dim atributos As XmlAttributeCollection
        Dim xmldoc As New XmlDocument
        Dim xmlnode As XmlNodeList

        'Cargamos el documento XML 
        xmldoc.Load(strDocXml)

        ' Buscamos el nodo que queremos modificar 
        xmlnode = xmldoc.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/4")
        'nodo Comprobante, atributos 
        atributos = xmlnode(0).Attributes

        ' If no such element exists, xmlnode(0) is Nothing and this line throws, and the error
        ' reaches the caller because nothing here catches it.
        atributos("Folio").Value = intFolio

        'Guardamos el fichero XML, que ya hemos modificado 
        xmldoc.Save(strDocXml)

    End Sub

    ''' <summary>
    ''' Replaces punctuation and characters that are invalid in file names with spaces, then
    ''' shortens runs of spaces. For example, "S.A. de C.V." becomes "S A  de C V " and then "S A de
    ''' C V ". Trailing spaces are kept.
    ''' </summary>
    Private Sub Eliminar_CaracteresRfc()
        Try
            mCli = Replace(mCli, ".", " ")
            mCli = Replace(mCli, "-", " ")
            mCli = Replace(mCli, ",", " ")
            mCli = Replace(mCli, "'", " ")
            mCli = Replace(mCli, "\", " ")
            mCli = Replace(mCli, "/", " ")
            mCli = Replace(mCli, ":", " ")
            mCli = Replace(mCli, "*", " ")
            mCli = Replace(mCli, "?", " ")
            mCli = Replace(mCli, "<", " ")
            mCli = Replace(mCli, ">", " ")
            mCli = Replace(mCli, "|", " ")
            mCli = Replace(mCli, """", " ")
            ' The passes run in the order four, three, two, and each pass replaces runs left to
            ' right without overlap. A run of five spaces becomes two after this pass, and the
            ' two-space pass then leaves one.
            mCli = Replace(mCli, "    ", " ")
            mCli = Replace(mCli, "   ", " ")
            mCli = Replace(mCli, "  ", " ")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Clears the results first so that a failed lookup leaves defaults and bolExisteFac set to
    ''' False.
    ''' </summary>
    Private Sub Leer_Factura()
        Try
            'Inicializamos CxC
            mUuidRel = ""
            decImp = 0

            strSer = ""
            strMonFac = "MXN"
            strRfcPag = ""  ' 030424
            bolExisteFac = False
            ' intFacBD selects the current database (0) or one of two alternate ones (1, 2). For
            ' any other value the connection stays closed, ExecuteReader throws, and the catch
            ' below shows the message.
            Select Case intFacBD
                Case 0
                    cnnBDRFCFac.ConnectionString = modstrcnnBDRFC
                    cnnBDRFCFac.Open()
                Case 1
                    cnnBDRFCFac.ConnectionString = strcnnBDRfcAnt
                    cnnBDRFCFac.Open()
                Case 2
                    cnnBDRFCFac.ConnectionString = strcnnBDRfcAnt2
                    cnnBDRFCFac.Open()
            End Select

            ' CInt throws if the invoice box is empty or not numeric, and the catch below reports
            ' it.
            strFac = "SELECT * FROM RfcFacturas " &
                                       "WHERE RfcFacturas_Factura = " & PreparaStr(CInt(txtFac.Text))
            cmdFac = New SqlCommand(strFac, cnnBDRFCFac)
            dapFac.SelectCommand = New SqlCommand(strFac, cnnBDRFCFac)
            dasFac = New DataSet()
            ' The same query runs twice: Fill loads the DataSet behind davFac, and the reader
            ' below supplies the field values.
            dapFac.Fill(dasFac, "tabFac")
            darFac = cmdFac.ExecuteReader()
            If darFac.HasRows = True Then
                davFac = New DataView()
                davFac = dasFac.Tables("tabFac").DefaultView
                If darFac.Read Then
                    ' Each column is read by position in its own Try, so a null or a column of the
                    ' wrong type gives that field's default and does not end the read.
                    Try
                        strRfcPag = darFac.GetString(1).Trim 'rfc cte
                    Catch ex As Exception
                        strRfcPag = ""
                    End Try
                    Try
                        decSub = darFac.GetDecimal(3)
                    Catch ex As Exception
                        decSub = 0
                    End Try
                    Try
                        decIva = darFac.GetDecimal(4)
                    Catch ex As Exception
                        decIva = 0
                    End Try
                    Try
                        decRetIva = darFac.GetDecimal(6)
                    Catch ex As Exception
                        decRetIva = 0
                    End Try
                    Try
                        decRetIsr = darFac.GetDecimal(7)
                    Catch ex As Exception
                        decRetIsr = 0
                    End Try
                    Try
                        decIeps = darFac.GetDecimal(47)
                    Catch ex As Exception
                        decIeps = 0
                    End Try
                    Try
                        strTipSis = darFac.GetString(39).Trim
                    Catch ex As Exception
                        strTipSis = "0"
                    End Try
                    ' The invoice total depends on the system type. With subtotal 100, VAT 16,
                    ' withheld VAT 10.67, withheld ISR 10 and IEPS 0, type "1" gives 95.33, type
                    ' "3" gives 126.67, and type "0" gives 116.
                    Select Case strTipSis
                        Case "0"
                            decImpFac = decSub + decIva + decIeps
                        Case "1", "2"
                            decImpFac = decSub + decIva - decRetIva - decRetIsr + decIeps
                        Case "3"
                            decImpFac = decSub + decIva + decRetIva + decIeps
                        Case Else
                            decImpFac = decSub + decIva + decIeps
                    End Select
                    Try
                        strSer = darFac.GetString(20).Trim
                    Catch ex As Exception
                        strSer = ""
                    End Try
                    Try
                        strCliFac = darFac.GetString(25).Trim
                    Catch ex As Exception
                        strCliFac = ""
                    End Try
                    Try
                        mUuidRel = darFac.GetString(27)
                    Catch ex As Exception
                        mUuidRel = ""
                    End Try
                    Try
                        decTcaFac = darFac.GetDecimal(34)
                    Catch ex As Exception
                        decTcaFac = 1
                    End Try
                    Try
                        strMonFac = darFac.GetString(35)
                    Catch ex As Exception
                        strMonFac = "0"
                    End Try
                    ' Currency "0" means pesos and forces the exchange rate to 1. "1" keeps the
                    ' stored rate as USD. Any other stored text is kept as it is.
                    Select Case strMonFac
                        Case "0"
                            strMonFac = "MXN"
                            decTcaFac = 1
                        Case "1"
                            strMonFac = "USD"
                    End Select
                    Try
                        ' Keeps only the first three characters of the method-of-payment column,
                        ' and uses "PUE" when the column can't be read.
                        strMetPagFac = Mid(darFac.GetString(13), 1, 3)
                    Catch ex As Exception
                        strMetPagFac = "PUE"
                    End Try

                    ' mFeSer is saved in mFeSerTmp first so that it can be restored if the column
                    ' read fails.
                    If mBolCedisRfc Then
                        'Fecha de Factura Cedis
                        mFeSerTmp = mFeSer
                        mBolTmp = True
                        Try
                            mFeSer = darFac.GetString(20)
                        Catch ex As Exception
                            mFeSer = mFeSerTmp
                        End Try
                        mFeSer = mFeSer.Trim
                    End If

                    ' Set only after a row was actually read.
                    bolExisteFac = True
                End If
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            If cmdFac IsNot Nothing Then cmdFac.Dispose()
            dapFac.Dispose()
            If darFac IsNot Nothing Then darFac.Close()
            cnnBDRFCFac.Close()
            cnnBDRFCFac.Dispose()
        End Try


    End Sub

    ''' <summary>
    ''' These fields are cleared before the Try so that Asignar_EmisorReceptor gets blanks when the
    ''' client is not found.
    ''' </summary>
    Private Sub Leer_cli()

        mCliRfc = ""
        mBcoEmi = ""
        mCtaEmi = ""
        mCliRfcXml = ""
        Try
            bolExisteCli = False

            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()


            strCli = "SELECT * FROM RfcClientes " &
                                       "WHERE RfcClientes_Cli = @Cli"

            cmdCli = New SqlCommand(strCli, cnnBDRFC)
            ' The client key is passed as a parameter, so quotes in the text box do not change the
            ' query.
            cmdCli.Parameters.AddWithValue("@Cli", txtCli.Text.ToString)
            dapCli.SelectCommand = New SqlCommand(strCli, cnnBDRFC)
            dapCli.SelectCommand.Parameters.AddWithValue("@Cli", txtCli.Text.ToString)
            darCli = cmdCli.ExecuteReader()
            If darCli.HasRows = True Then

                If darCli.Read Then
                    mCliCve = txtCli.Text.Trim
                    Try
                        mCliRfc = darCli.GetString(1).Trim 'rfc cte 
                    Catch ex As Exception
                        mCliRfc = ""
                    End Try
                    mCliRfcXml = mCliRfc
                    Try
                        mCliCurp = darCli.GetString(2).Trim 'curp 
                    Catch ex As Exception
                        mCliCurp = ""
                    End Try
                    Try
                        lblCli.Text = darCli.GetString(3).Trim 'nom/rzn cte 
                    Catch ex As Exception
                        lblCli.Text = ""
                    End Try
                    mCliNom = lblCli.Text.Trim
                    Try
                        mCliDom = darCli.GetString(4).Trim 'dom cte 
                    Catch ex As Exception
                        mCliDom = ""
                    End Try
                    Try
                        mCliCol = darCli.GetString(5).Trim 'col cte 
                    Catch ex As Exception
                        mCliCol = ""
                    End Try
                    Try
                        mCliCp = darCli.GetString(6).Trim 'cp cte 
                    Catch ex As Exception
                        mCliCp = ""
                    End Try
                    Try
                        strCveCiu = darCli.GetString(9).Trim 'cve ciudad 
                    Catch ex As Exception
                        strCveCiu = ""
                    End Try
                    ' Leer_Ciudad and the later calls to Leer_Iva and Leer_BancoSat run right
                    ' after their input fields are set, so they must stay after those reads.
                    Leer_Ciudad() 'Busca Cd en tabla de SAT 
                    Try
                        mCliFol = darCli.GetString(10).Trim 'Num Cte 
                    Catch ex As Exception
                        mCliFol = ""
                    End Try
                    Try
                        strClaveIva = darCli.GetString(12).Trim
                    Catch ex As Exception
                        strClaveIva = ""
                    End Try
                    Leer_Iva()          ' Tasas e in de cliente

                    Try
                        strEmail = darCli.GetString(14).Trim
                    Catch ex As Exception
                        strEmail = ""
                    End Try
                    strEmail1 = strEmail

                    Try
                        mCliNum = darCli.GetString(15).Trim
                    Catch ex As Exception
                        mCliNum = ""
                    End Try
                    Try
                        mCliMun = darCli.GetString(16).Trim
                    Catch ex As Exception
                        mCliMun = ""
                    End Try
                    Try
                        strEmail2 = darCli.GetString(17).Trim
                    Catch ex As Exception
                        strEmail2 = ""
                    End Try
                    Try
                        strAddenda = darCli.GetString(18).Trim
                    Catch ex As Exception
                        strAddenda = ""
                    End Try

                    strNomTim = strAddenda
                    Try
                        ' The timbrado-name flag is the first character of column 18: "1" checks
                        ' chkNomTim, and anything else clears it.
                        If Mid(strNomTim, 1, 1) = "1" Then
                            intNomTim = 1
                        Else
                            intNomTim = 0
                        End If
                    Catch ex As Exception
                        intNomTim = 0
                    End Try
                    Select Case intNomTim
                        Case 0
                            chkNomTim.Checked = False
                        Case 1
                            chkNomTim.Checked = True
                    End Select
                    Try
                        mBcoEmi = darCli.GetString(22).Trim 'Bco de Emisor 
                    Catch ex As Exception
                        mBcoEmi = ""
                    End Try

                    Try
                        mCtaEmi = darCli.GetString(23).Trim 'Cta de Emisor 
                    Catch ex As Exception
                        mCtaEmi = ""
                    End Try
                    mCtaBcoEmi = mCtaEmi
                    Try
                        ' The SAT bank key is the first three characters of the same column that
                        ' holds the emitter bank.
                        strBcoSat = darCli.GetString(22).Trim 'Bco del SAT 
                        strBcoSat = Mid(strBcoSat, 1, 3)
                    Catch ex As Exception
                        strBcoSat = ""
                    End Try
                    Leer_BancoSat() 'Busca Descripcion Bco en tabla de SAT 


                    Try 'Regimen Fiscal
                        ' mCliCol, which held the colonia, is reused here for the tax regime code.
                        mCliCol = darCli.GetString(26).Trim 'reg fis SAT 
                    Catch ex As Exception
                        mCliCol = ""
                    End Try

                    ' Steps cmbRegFis through indexes 0 to 19 and matches on the first three
                    ' characters. On a match, mCliCol and mRegFis take the full item text, for
                    ' example "601" becomes the whole combo entry that starts with "601". With no
                    ' match, mCliCol keeps the bare code, mRegFis is left unchanged, and the combo
                    ' stays at index 19. If the combo has fewer than 20 items, setting
                    ' SelectedIndex throws and the catch below reports it.
                    For intI = 0 To 19
                        cmbRegFis.SelectedIndex = intI
                        If Mid(cmbRegFis.SelectedItem, 1, 3) = mCliCol Then
                            mCliCol = cmbRegFis.SelectedItem
                            mRegFis = mCliCol
                            Exit For
                        End If
                    Next


                    bolExisteCli = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            ' Runs even after a failed lookup, so the connection is closed again for the next
            ' caller that opens cnnBDRFC.
            cmdCli.Dispose()
            dapCli.Dispose()
            If darCli IsNot Nothing Then darCli.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try

    End Sub
#End Region
End Class
