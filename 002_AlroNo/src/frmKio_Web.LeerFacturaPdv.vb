' Loads a point-of-sale ticket, found by folio intTkt, into this invoicing form. It reads the
' PdvCta header, then the ticket's item lines through Leer_Cdx2, and sends each line with a
' positive extension to Registra_EnGrid. It then takes the payment method from the highest PdvPag
' payment and, when there is an adjustment, recomputes subtotal, IVA and total. All data moves
' through form-level fields, so order matters: intPtr must come from the header before Leer_Cdx2,
' the payment query and the vwPag sum use it. Duplica_Cdx copies davCardex into a grid that
' Carga_FormatoGrid2 has just shaped, and Leer_Cli2 fills strNomF from strCliF.
Option Strict Off
Option Explicit On

Imports System.Text
Imports System.Net.Mail
Imports System.Drawing.Rectangle
Imports System.Drawing.Imaging
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class frmKio_Web
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the form from ticket intTkt. Nothing after the first Try runs unless the header row
    ''' was read, which sets bolexisteFolio.
    ''' </summary>
    Private Sub Leer_FacturaPdv()
        Try

            ' Every accumulator is reset first, so a folio that is not found leaves zeros, strLoc
            ' "1" and an empty cashier instead of values from the previous ticket.
            decSubTot = 0
            decTotIva = 0
            decTotal = 0
            decDscx = 0
            strLoc = "1"
            dec91 = 0
            dec92 = 0
            dec93 = 0
            dec95 = 0
            dec96 = 0
            strCajero = String.Empty

            bolexisteFolio = False
            cnnBDFacPdv.ConnectionString = Module1.modstrcnnBDPdv ' Cadena de conexión
            cnnBDFacPdv.Open() ' Abrir conexión

            ' The same SELECT runs twice: once through dapFacPdv into davFacPdv, and once as a
            ' reader. Only the reader's first row feeds the values below.
            strFacPdv = "SELECT * FROM PdvCta WHERE PdvCta_Fol = " + PreparaStr(intTkt)
            cmdFacPdv = New SqlClient.SqlCommand(strFacPdv, cnnBDFacPdv)
            dapFacPdv.SelectCommand = New SqlClient.SqlCommand(strFacPdv, cnnBDFacPdv) ' Cadena de selección
            dasFacPdv = New DataSet ' Se instancia el DataSet
            dapFacPdv.Fill(dasFacPdv, "tblFacPdv") ' Se llena el DataSet a través del DataAdapter

            darFacPdv = cmdFacPdv.ExecuteReader 'Se llena el DataReader

            If darFacPdv.HasRows Then ' Si hay información en el DataAdapter ...
                davFacPdv = New DataView ' Se instancia el DataView
                davFacPdv = dasFacPdv.Tables("tblFacPdv").DefaultView ' Se llena el DataView
                If darFacPdv.Read Then
                    Try
                        ' Each column is read by ordinal in its own Try. A NULL or a type mismatch
                        ' in one column sets only that value to its default and does not abandon
                        ' the header.
                        decSubTot = darFacPdv.GetDecimal(10)
                    Catch ex As Exception
                        decSubTot = 0
                    End Try
                    Try
                        decTotIva = darFacPdv.GetDecimal(11)
                    Catch ex As Exception
                        decTotIva = 0
                    End Try
                    Try
                        dec91 = darFacPdv.GetDecimal(25)
                    Catch ex As Exception
                        dec91 = 0
                    End Try
                    Try
                        dec92 = darFacPdv.GetDecimal(26)
                    Catch ex As Exception
                        dec92 = 0
                    End Try
                    Try
                        dec93 = darFacPdv.GetDecimal(27)
                    Catch ex As Exception
                        dec93 = 0
                    End Try


                    ' strCreCon becomes "1" when dec93 is positive or mMet is 1, and "0"
                    ' otherwise.
                    If dec93 > 0 Or mMet = 1 Then
                        strCreCon = "1"
                    Else
                        strCreCon = "0"
                    End If

                    Try
                        dec95 = darFacPdv.GetDecimal(29)
                    Catch ex As Exception
                        dec95 = 0
                    End Try
                    Try
                        dec96 = darFacPdv.GetDecimal(30)
                    Catch ex As Exception
                        dec96 = 0
                    End Try
                    Try
                        decDsc = darFacPdv.GetDecimal(28)
                    Catch ex As Exception
                        decDsc = 0
                    End Try
                    ' Net of the discount: for example 1000 + 160 - 50 = 1110. The same sum is
                    ' repeated after the connection closes.
                    decTotal = decSubTot + decTotIva - decDsc


                    Try
                        ' intPtr is the key for the vwCdx, PdvPag and vwPag queries below. If
                        ' column 0 cannot be read as Int32, those queries run with 0.
                        intPtr = darFacPdv.GetInt32(0)

                    Catch ex As Exception
                        intPtr = 0
                    End Try

                    Try
                        strLoc = darFacPdv.GetString(16)
                    Catch ex As Exception
                        strLoc = "1"
                    End Try

                    ' strLocPdv receives the same store value, including the "1" default.
                    strLocPdv = strLoc


                    Try
                        strCajero = darFacPdv.GetString(14)
                    Catch ex As Exception
                        strCajero = String.Empty
                    End Try


                    ' Set only after the first row was read. An exception anywhere above leaves it
                    ' False, and the form is not updated.
                    bolexisteFolio = True
                End If
            End If

        Catch ex As Exception
            ' Failures are logged through strMsgLog and Grabar_ErrLog. The Finally releases the
            ' command, the adapter and the connection even when Open or the query failed.
            strMsgLog = "Leer_FacturaPdv - " + ex.Message
            Grabar_ErrLog()
        Finally
            cmdFacPdv.Dispose()
            dapFacPdv.Dispose()
            cnnBDFacPdv.Close()
            cnnBDFacPdv.Dispose()
        End Try

        ' The rest of the method is outside the Try, so an exception from here on reaches the
        ' caller.
        If bolexisteFolio Then
            decSubtotal = decSubTot
            decIva = decTotIva
            decTotal = decSubTot + decTotIva - decDsc

            ' IVA is formatted without a thousands separator, unlike the subtotal and the total.
            lblSub.Text = Format(decSubtotal, "#,##0.00").ToString
            lblIva.Text = Format(decIva, "##0.00").ToString
            lblTot.Text = Format(decTotal, "#,##0.00").ToString

            ' Needs intPtr from the header just read. It leaves the item lines in davCdx.
            Leer_Cdx2()

            ' These three connections stay open for the whole line loop, which calls the IVA and
            ' IEPS lookups. They are closed right after the loop.
            cnnBDRFCiva.ConnectionString = Module1.modstrcnnBDRFC ' Cadena de conexión RfcValida
            cnnBDRFCiva.Open() 'Abrir conexión RfcValida

            cnnBDIeps.ConnectionString = modstrcnnBDPdv 'Cadena de conexión 
            cnnBDIeps.Open() 'Abrir conexión 

            cnnBDIva.ConnectionString = modstrcnnBDPdv ' Cadena de conexión Iva
            cnnBDIva.Open() ' Abre conexión con BD 

            ' decTotTkt keeps the header total before Leer_decAjuTotX and the recalculation below.
            decTotTkt = decTotal

            Leer_decAjuTotX()


            ' The line values go into form fields (strPluX, decCanX, decExtX, and so on).
            ' Registra_EnGrid receives no line values as arguments, so it sees only what these
            ' fields hold when it is called.
            For intJ = 0 To davCdx.Count - 1
                Try
                    strPluX = davCdx(intJ).Item("aPlu")
                Catch ex As Exception
                    strPluX = ""
                End Try
                Try
                    strDesX = davCdx(intJ).Item("aNomPluL")
                Catch ex As Exception
                    strDesX = ""
                End Try
                Try
                    decCanX = davCdx(intJ).Item("aCan")
                Catch ex As Exception
                    decCanX = 0
                End Try
                Try
                    decUniX = davCdx(intJ).Item("aUni")
                Catch ex As Exception
                    decUniX = 0
                End Try
                Try
                    decExtX = davCdx(intJ).Item("aSub")
                Catch ex As Exception
                    decExtX = 0
                End Try

                ' decExtXX keeps the extension as read, because in IVA-included mode decExtX is
                ' recomputed from quantity and unit price.
                decExtXX = decExtX

                strUniX = "PZA"

                Try
                    strTabIva = davCdx(intJ).Item("aTabIva")
                Catch ex As Exception
                    strTabIva = "0"
                End Try

                Try
                    strSkuX = davCdx(intJ).Item("aSku").Trim
                Catch ex As Exception
                    strSkuX = ""
                End Try

                ' "00" stays unless the IVA-included path with a SKU takes the two characters at
                ' position 99 of strVecSku.
                strTabIeps = "00"

                ' Only IVA-included lines with a SKU get their rates from the point-of-sale
                ' lookups. In every other case decPorcIva is the configured modDecPorIva.
                If modIvaIncluido = "1" Then
                    If strSkuX <> "" Then
                        Leer_TabIesp(0)
                        Try
                            strTabIeps = Mid(strVecSku, 99, 2)
                        Catch ex As Exception
                            strTabIeps = "00"
                        End Try
                        Leer_PorcIvaPdv(0)
                        Leer_PorcIepsPdv(0)
                    Else
                        decPorcIva = modDecPorIva
                    End If
                Else
                    decPorcIva = modDecPorIva
                End If

                If modIvaIncluido = "1" Then

                    ' When character 58 of mVecRfc is "1", Leer_Iva runs after the lookups above
                    ' with the line's aTabIva. Whatever rate it leaves is the one the division
                    ' below uses.
                    If Mid(mVecRfc, 58, 1) = "1" Then
                        strClaveIva = strTabIva
                        Leer_Iva()
                    End If

                    ' Only lines without a SKU have IVA removed from the unit price. At 16%, 116
                    ' becomes 116 / 1.16 = 100.000000.
                    If strSkuX = "" Then
                        decUniX = decUniX / (1 + (decPorcIva / 100))
                        decUniX = Math.Round(decUniX, 6)
                    End If

                    ' The extension is rebuilt from quantity times the net unit price, for example
                    ' 3 × 100 = 300, rounded to 6 decimals.
                    decExtX = decCanX * decUniX
                    decExtX = Math.Round(decExtX, 6)

                End If

                ' Lines whose extension is zero or negative are never added to the grid.
                If decExtX > 0 Then
                    Registra_EnGrid(False, "", "", Nothing, 0, 0)
                End If

            Next intJ

            cnnBDIva.Close()
            cnnBDIva.Dispose()

            cnnBDIeps.Close()
            cnnBDIeps.Dispose()
            cnnBDRFCiva.Close()
            cnnBDRFCiva.Dispose()

            cnnBDFacPdv.ConnectionString = Module1.modstrcnnBDPdv ' Cadena de conexión
            cnnBDFacPdv.Open() ' Abrir conexión

            ' Payments are sorted by amount descending, so row 0 is the payment with the highest
            ' PdvPag_Imp, and its PdvPag_Plu decides the method. If that value cannot be read, "01
            ' Efectivo" is used.
            strFacPdv = "SELECT * FROM PdvPag WHERE PdvPag_Ptr = " + PreparaStr(intPtr) + " ORDER By PdvPag_Imp DESC"
            cmdFacPdv = New SqlClient.SqlCommand(strFacPdv, cnnBDFacPdv)
            dapFacPdv.SelectCommand = New SqlClient.SqlCommand(strFacPdv, cnnBDFacPdv) ' Cadena de selección
            dasFacPdv = New DataSet ' Se instancia el DataSet
            dapFacPdv.Fill(dasFacPdv, "tblFacPdv") ' Se llena el DataSet a través del DataAdapter

            darFacPdv = cmdFacPdv.ExecuteReader 'Se llena el DataReader


            If darFacPdv.HasRows Then ' Si hay información en el DataAdapter ...
                davFacPdv = New DataView ' Se instancia el DataView
                davFacPdv = dasFacPdv.Tables("tblFacPdv").DefaultView ' Se llena el DataView

                Try
                    strPlu = davFacPdv.Item(0)("PdvPag_Plu")
                Catch ex As Exception
                    strPlu = "01 Efectivo"
                End Try


                ' cnnBDRFC is opened only around Leer_strMetPag and closed before
                ' Asignar_mMetPagDes fills mMetPagDes for txtMetPag.
                cnnBDRFC.ConnectionString = Module1.modstrcnnBDRFC ' Cadena de conexión
                cnnBDRFC.Open() ' Abrir conexión

                Leer_strMetPag()

                cnnBDRFC.Close()
                cnnBDRFC.Dispose()

                Asignar_mMetPagDes()

                txtMetPag.Text = mMetPagDes

                bolexisteFolio = True
            End If

            cnnBDFacPdv.Close()
            cnnBDFacPdv.Dispose()

            ' In IVA-included mode the adjustment is the sum of aImp for this intPtr whose aPlu
            ' starts with "94". SUM over no rows returns DBNull, which fails the Decimal
            ' conversion and gives 0. In the other mode the header discount decDsc is used.
            If modIvaIncluido = "1" Then

                cnnBDSum.ConnectionString = modstrcnnBDPdv
                cnnBDSum.Open() 'Abre conexión 
                strSum = "SELECT SUM(aImp) FROM vwPag WHERE aPtr = " + PreparaStr(intPtr) + " AND SUBSTRING(aPlu, 1, 2) = " + PreparaStr("94")
                cmdSum = New SqlClient.SqlCommand(strSum, cnnBDSum)

                Try
                    decAjuTotX = cmdSum.ExecuteScalar
                Catch ex As Exception
                    decAjuTotX = 0
                End Try

                decDsc = decAjuTotX

                cnnBDSum.Close()
                cnnBDSum.Dispose()

            Else

                decAjuTotX = decDsc

            End If

            ' Totals are recalculated only when there is a positive adjustment. Otherwise the
            ' header figures shown earlier remain.
            If decAjuTotX > 0 Then

                ' The adjustment becomes a ratio of the subtotal, for example 100 / 1000 = 0.1. A
                ' zero subtotal throws DivideByZeroException, and the ratio becomes 0.
                If modIvaIncluido = "1" Then
                    Try
                        decPorDscX = decAjuTotX / decSubTot
                    Catch ex As Exception
                        decPorDscX = 0
                    End Try
                Else
                    Try
                        decPorDscX = decAjuTotX / decSubtotal
                    Catch ex As Exception
                        decPorDscX = 0
                    End Try
                End If

                If modIvaIncluido = "1" Then

                    If modSinIva = "1" Then

                        ' Per-line split: each aSub is discounted, then IVA is removed at that
                        ' line's own rate. For example, 116 × 0.9 = 104.4, and 104.4 / 1.16 = 90
                        ' subtotal plus 14.4 IVA.
                        If Mid(mVecRfc, 58, 1) = "1" Then

                            cnnBDRFCiva.ConnectionString = Module1.modstrcnnBDRFC ' Cadena de conexión
                            cnnBDRFCiva.Open() ' Abrir conexión

                            decSubSiva = 0
                            decSubtotal = 0
                            decIva = 0
                            decDsc = 0


                            For intJ = 0 To davCdx.Count - 1

                                Try
                                    decExtX = davCdx(intJ).Item("aSub")
                                Catch ex As Exception
                                    decExtX = 0
                                End Try

                                Try
                                    strTabIva = davCdx(intJ).Item("aTabIva")
                                Catch ex As Exception
                                    strTabIva = "0"
                                End Try

                                decExtX = decExtX * (1 - decPorDscX)
                                strClaveIva = strTabIva
                                Leer_Iva()
                                decExtX = decExtX / (1 + (decPorcIva / 100))
                                decSubtotal = decSubtotal + decExtX
                                decIva = decIva + (decExtX * (decPorcIva / 100))

                                ' Writes davCdx row intJ back into davCardex row intJ. This relies
                                ' on both views holding the same lines in the same order.
                                davCardex(intJ).Item("aCantidad") = davCdx(intJ).Item("aCan")
                                davCardex(intJ).Item("aUnitario") = davCdx(intJ).Item("aUni")
                                davCardex(intJ).Item("aExtension") = davCdx(intJ).Item("aSub")

                                ' decDsc collects each line's share of the adjustment on its
                                ' undiscounted amount, for example 116 × 0.1 = 11.6.
                                decDsc = decDsc + (davCdx(intJ).Item("aSub") * decPorDscX)


                            Next intJ


                            cnnBDRFCiva.Close()
                            cnnBDRFCiva.Dispose()
                            decIva = Math.Round(decIva, 6)
                        Else
                            ' Single-rate split of the discounted total: (1160 - 116) / 1.16 = 900
                            ' subtotal, then 144 IVA and 1044 total.
                            decSubSiva = 0
                            decSubtotal = (decSubTot - decAjuTotX) / (1 + (decPorcIva / 100))
                            decIva = decSubtotal * (decPorcIva / 100)
                            decIva = Math.Round(decIva, 6)
                            decTotal = decSubtotal + decIva
                        End If

                    Else
                        decSubSiva = 0
                        ' The adjustment comes off the VAT-inclusive subtotal first, for example
                        ' 1276 - 116 = 1160.
                        decTotal = decSubtotal - decAjuTotX
                        ' Here decSubtotal less the adjustment is treated as a VAT-inclusive amount and split at the
                        ' configured rate: 1160 becomes 1000 plus 160 IVA.
                        decSubtotal = decTotal / (1 + (decPorcIva / 100))
                        decSubtotal = Math.Round(decSubtotal, 6)
                        ' IVA is taken as the remainder, so subtotal plus IVA equals decTotal
                        ' exactly after the subtotal is rounded.
                        decIva = decTotal - decSubtotal
                    End If

                Else
                    ' Outside IVA-included mode the prices are net. The subtotal is the header
                    ' subtotal minus the adjustment, and IVA is added per line on each discounted
                    ' aSub: 100 × 0.9 × 0.16 = 14.4.
                    decSubSiva = 0

                    decSubtotal = decSubTot - decAjuTotX
                    decIva = 0

                    cnnBDRFCiva.ConnectionString = Module1.modstrcnnBDRFC ' Cadena de conexión
                    cnnBDRFCiva.Open() ' Abrir conexión

                    For intJ = 0 To davCdx.Count - 1
                        Try
                            decExtX = davCdx(intJ).Item("aSub")
                        Catch ex As Exception
                            decExtX = 0
                        End Try

                        Try
                            strTabIva = davCdx(intJ).Item("aTabIva")
                        Catch ex As Exception
                            strTabIva = "0"
                        End Try

                        decExtX = decExtX * (1 - decPorDscX)
                        strClaveIva = strTabIva
                        Leer_Iva()
                        decIva = decIva + (decExtX * (decPorcIva / 100))

                    Next intJ

                    cnnBDRFCiva.Close()
                    cnnBDRFCiva.Dispose()
                    decIva = Math.Round(decIva, 6)

                End If

                ' decSubSiva is 0 in every branch above. decPropCdx, set elsewhere, is added to
                ' the subtotal before the total, and txtPropina is filled only when it is
                ' non-zero.
                decSubtotal = Math.Round(decSubtotal, 6)
                decIva = Math.Round(decIva, 6)
                decSubtotal = decSubtotal + decSubSiva + decPropCdx
                decTotal = decSubtotal + decIva
                If decPropCdx <> 0 Then
                    txtPropina.Text = Format(decPropCdx, "#,##0.00").ToString
                End If
                lblSub.Text = Format(decSubtotal, "#,##0.00").ToString
                lblIva.Text = Format(decIva, "##0.00").ToString
                lblTot.Text = Format(decTotal, "#,##0.00").ToString
            End If

            ' After a successful load, SKU entry and the payment combos are switched off, the
            ' frames change, and focus moves to an empty txtRfc.
            txtSku.Enabled = False
            cmbMetPag.Visible = False
            cmbForPag.Visible = False

            Inactivar_Fra1()

            Activar_Fra2()
            txtRfc.Text = ""
            txtRfc.Enabled = True
            txtRfc.Focus()

        End If

    End Sub

    ''' <summary>
    ''' Loads intPtr's item lines from vwCdx, without rows whose aVod is "V", in aCve order. It
    ''' leaves them in davCdx for Leer_FacturaPdv's loops.
    ''' </summary>
    Private Sub Leer_Cdx2()
        Try
            cnnBDCdx.ConnectionString = Module1.modstrcnnBDPdv ' Cadena de conexión
            cnnBDCdx.Open() ' Abrir conexión

            strCdx = " SELECT * FROM vwCdx  WHERE aPtr = " + PreparaStr(intPtr) + " AND NOT aVod = " + PreparaStr("V") + " ORDER BY aCve ASC "

            dapCdx.SelectCommand = New SqlClient.SqlCommand(strCdx, cnnBDCdx)
            dasCdx = New DataSet ' Se instancia el DataSet
            dapCdx.Fill(dasCdx, "tabCdx") ' Se llena el DataSet a través del DataAdapter
            ' datCdx refers to the same table that davCdx views.
            datCdx = dasCdx.Tables("tabCdx")

            If Not dasCdx Is Nothing Then ' Si hay información en el DataAdapter ...
                davCdx = New DataView ' Se instancia el DataView
                davCdx = dasCdx.Tables("tabCdx").DefaultView ' Se llena el DataView
            End If

        Catch ex As Exception
            ' On failure davCdx is left empty, so the caller finds no lines.
            davCdx = New DataView(New DataTable)
            strMsgLog = "Leer_Cdx2 - " + ex.Message
            Grabar_ErrLog()
        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDCdx.Close()
            cnnBDCdx.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Looks up customer strCliF in rfcClientes. strNomF gets the trimmed text of column 3, and
    ''' bolExisteFac becomes True only when a row was read. Both are reset first, so a miss or an
    ''' error leaves them empty and False.
    ''' </summary>
    Private Sub Leer_Cli2()
        bolExisteFac = False
        strNomF = ""
        Try
            cnnBDRFCcli.ConnectionString = Module1.modstrcnnBDRFC ' Cadena de conexión
            cnnBDRFCcli.Open() ' Abrir conexión

            strClientes = "SELECT * FROM rfcClientes WHERE rfcClientes_Cli = @Cli"
            cmdClientes = New SqlClient.SqlCommand(strClientes, cnnBDRFCcli)
            ' A Nothing strCliF is sent as an empty string, because AddWithValue with Nothing
            ' gives a parameter with no value.
            cmdClientes.Parameters.AddWithValue("@Cli", If(strCliF, String.Empty))
            ' The adapter gets its own command, and each SqlCommand needs its own @Cli parameter.
            ' Only the reader's result is used below.
            dapClientes.SelectCommand = New SqlClient.SqlCommand(strClientes, cnnBDRFCcli) ' Cadena de selección
            dapClientes.SelectCommand.Parameters.AddWithValue("@Cli", If(strCliF, String.Empty))
            darClientes = cmdClientes.ExecuteReader

            If darClientes.Read Then
                If darClientes.HasRows Then
                    Try
                        strNomF = darClientes.GetString(3).Trim
                    Catch ex As Exception
                        strNomF = ""
                    End Try
                    bolExisteFac = True

                End If
            End If

        Catch ex As Exception
            ' A message box appears only when mMet is not 1. The error is logged either way.
            If mMet <> 1 Then
                MessageBox.Show(ex.Message.ToString)
            End If
            strMsgLog = "Leer_Cli2 - " + ex.Message
            Grabar_ErrLog()
        Finally
            ' The null checks cover failures that happen before the command or the reader was
            ' created.
            If cmdClientes IsNot Nothing Then cmdClientes.Dispose()
            dapClientes.Dispose()
            If darClientes IsNot Nothing Then darClientes.Close()
            cnnBDRFCcli.Close()
            cnnBDRFCcli.Dispose()
        End Try


    End Sub

    Private Sub X()

    End Sub

    ''' <summary>
    ''' Rebuilds davCardex2 as a copy of davCardex, column by column, for the nine listed columns. A
    ''' row that fails is reported and logged, and the loop goes on with the next row.
    ''' </summary>
    Private Sub Duplica_Cdx()

        ' Must run first: it clears dasCardex2 and sets davCardex2 to the tblGrid2 view that
        ' AddNew writes into.
        Carga_FormatoGrid2()

        For intK = 0 To davCardex.Count - 1
            Try
                Dim drwRowEdit = davCardex2.AddNew() ' Se crea una nueva fila en el DataView
                drwRowEdit.BeginEdit() ' Se habilita la fila para su edición

                drwRowEdit("aClave") = davCardex(intK).Item("aClave")
                drwRowEdit("aDescripcion") = davCardex(intK).Item("aDescripcion")
                drwRowEdit("aCantidad") = davCardex(intK).Item("aCantidad")
                drwRowEdit("aUnitario") = davCardex(intK).Item("aUnitario")
                drwRowEdit("aExtension") = davCardex(intK).Item("aExtension")
                drwRowEdit("aUnidad") = davCardex(intK).Item("aUnidad")
                drwRowEdit("aTabIva") = davCardex(intK).Item("aTabIva")
                drwRowEdit("aCveSat") = davCardex(intK).Item("aCveSat")
                drwRowEdit("aUniSat") = davCardex(intK).Item("aUniSat")

                drwRowEdit.EndEdit() ' Se deshabilita la fila para su edición
            Catch ex As Exception
                If mMet <> 1 Then
                    MessageBox.Show(ex.Message.ToString) ' Se despliega el texto de la expción en caso de que no se haya hecho la inserción del registro
                End If
                strMsgLog = "Duplica_Cdx - " + ex.Message
                Grabar_ErrLog()
            End Try
        Next intK

    End Sub

    ''' <summary>
    ''' Gives davCardex2 the column layout of vwRfcCardex. Clearing dasCardex2 first keeps repeated
    ''' calls from stacking rows in tblGrid2.
    ''' </summary>
    Private Sub Carga_FormatoGrid2()
        Try
            dasCardex2.Clear()

            cnnBDRFC.ConnectionString = Module1.modstrcnnBDRFC ' Cadena de conexión
            cnnBDRFC.Open() ' Abrir conexión


            ' The filter only serves to get tblGrid2's columns. Any rows it matches stay in the
            ' view ahead of the rows Duplica_Cdx copies.
            strCardex2 = "SELECT * FROM vwRfcCardex WHERE aClave='AAAA'"
            dapCardex2.SelectCommand = New SqlClient.SqlCommand(strCardex2, cnnBDRFC)
            dapCardex2.Fill(dasCardex2, "tblGrid2") ' Método Fill del DataAdapter para llenar el dataset
            davCardex2 = New DataView ' Se instancia el DataView
            ' Because davCardex2 is the table's DefaultView, rows added through it go straight
            ' into tblGrid2.
            davCardex2 = dasCardex2.Tables("tblGrid2").DefaultView ' Se llena el DataView

        Catch ex As Exception
            If mMet <> 1 Then
                MessageBox.Show(ex.Message.ToString) ' Se despliega el texto de la expción en caso de que no se haya hecho la inserción del registro
            End If
            strMsgLog = "Carga_FormatoGrid2 - " + ex.Message
            Grabar_ErrLog()
        Finally
            dapCardex2.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub

End Class
