' Loads one sale, chosen by folio, from a fixed-width text file into the invoice grid and its
' total labels, and prepares the form's fields, date picker and menu actions. Leer_Order reads the
' file strOrder1 three times: first it finds a type "0" header whose base-40 folio, decoded by
' Convertir_Base40_a_Base10 through the shared strB40 and strB10 fields, equals mFolX. Next it
' finds the line keyed by that header's pointer, and last it walks the type "1" item lines that
' carry the second pointer, passing each to Registra_EnGrid. Every step shares form-level fields
' rather than parameters, so mPathRfc, strOrder1, mFolX and the grid binding from
' Carga_FormatoGrid must be in place before Leer_Order runs.
Option Explicit On
Imports System.Data
Imports System.Data.SqlClient
Imports System.Math
Imports System.Drawing.Color
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Windows
Imports CrystalDecisions.Windows.Forms
Imports CrystalDecisions.Shared


Partial Public Class frmKio_5Imprimir
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reports its outcome through bolexisteFolio, the grid rows and the total labels. Every pass
    ''' uses file number 1, so no other code may hold that number open while this runs.
    ''' </summary>
    Private Sub Leer_Order()
        ' Changing directory first lets strOrder1 be a name relative to mPathRfc.
        ChDir(mPathRfc)
        FileOpen(1, strOrder1, OpenMode.Input)
        bolExiste = False
        Dim StrTipoD As String
        While Not EOF(1)
            strLinea = LineInput(1)
            ' Column 9 holds the record type: "0" lines are read as headers here and "1" lines as
            ' items in the third pass.
            StrTipoD = Mid(strLinea, 9, 1)
            If StrTipoD = "0" Then
                Try
                    ' Columns 46 to 53 hold the header amount. Text that does not convert counts
                    ' as 0, and a header with no positive amount is skipped even when its folio
                    ' matches.
                    decExtX = CDec(Mid(strLinea, 46, 8))
                Catch ex As Exception
                    decExtX = 0
                End Try
                If decExtX > 0 Then
                    Try
                        ' The header tax from columns 54 to 61 is used at the end only when tax is
                        ' not included in prices.
                        decTotIvaX = CDec(Mid(strLinea, 54, 8))
                    Catch ex As Exception
                        decTotIvaX = 0
                    End Try
                    strB40 = Mid(strLinea, 95, 4)
                    ' A failed conversion is ignored, so strB10 then keeps whatever the previous
                    ' header left in it.
                    Try
                        Convertir_Base40_a_Base10()
                    Catch ex As Exception

                    End Try
                    ' "000000" is also the fallback result of the conversion, so headers that
                    ' decode to it never match.
                    If strB10 <> "000000" Then
                        strFolio = strB10
                        If strFolio = mFolX Then
                            ' The five-character pointer at column 117 links the header to the
                            ' next line. Exit While means only the first header with this folio is
                            ' used.
                            strPtrUlt = Mid(strLinea, 117, 5)
                            bolExiste = True
                            Exit While
                        End If
                    End If
                End If
            End If
        End While
        FileClose(1)
        ' Set to True before checking the result. It is reset to False when the folio header or
        ' its pointer line is not found.
        bolexisteFolio = True
        If bolExiste Then
            FileOpen(1, strOrder1, OpenMode.Input)
            bolExiste = False
            While Not EOF(1)
                strLinea = LineInput(1)
                ' The key joins column 16 with columns 1 to 4. For example, a line starting "ABCD"
                ' with "X" in column 16 gives "XABCD", which is compared with the header's
                ' pointer.
                strPtrCta = Mid(strLinea, 16, 1) + Mid(strLinea, 1, 4)
                If strPtrCta = strPtrUlt Then
                    ' strPtrCta is then replaced by this line's own pointer, and the third pass
                    ' selects item lines by that value.
                    strPtrCta = Mid(strLinea, 117, 5)
                    bolExiste = True
                    Exit While
                End If
            End While
            FileClose(1)
            ' If no line carries the pointer, nothing is loaded and the folio is reported as not
            ' found.
            If bolExiste Then
                FileOpen(1, strOrder1, OpenMode.Input)
                ' The per-sale accumulators are cleared before the item pass so totals from an
                ' earlier folio do not carry over.
                decTotNotX = 0
                decPropX = 0
                decAjuTotX = 0
                decAjuX = 0
                While Not EOF(1)
                    strLinea = LineInput(1)
                    Dim Codigo As String = Mid(strLinea, 9, 1)
                    If Codigo = "1" Then
                        ' strPtrUlt is reused to hold each item's pointer, so only items whose
                        ' pointer equals strPtrCta contribute.
                        strPtrUlt = Mid(strLinea, 117, 5)
                        If strPtrCta = strPtrUlt Then
                            ' Lines with "V" in column 30 are skipped entirely. Lines with "9" in
                            ' column 31 are not products and go to the tip and adjustment branch
                            ' below.
                            If Mid(strLinea, 30, 1) <> "V" Then

                                If Mid(strLinea, 31, 1) <> "9" Then

                                    Try
                                        strPluX = Mid(strLinea, 31, 5)
                                    Catch ex As Exception
                                        strPluX = ""
                                    End Try

                                    Try
                                        strSkuX = Mid(strLinea, 49, 12).Trim
                                    Catch ex As Exception
                                        strSkuX = ""
                                    End Try

                                    ' With "G" or "R" in column 80, the description comes from
                                    ' columns 37 to 48 and flag 34 of mVecRfc appends the SKU.
                                    ' Otherwise it comes from columns 46 to 60, falls back to
                                    ' columns 37 to 44 when empty and column 66 is not ".", and
                                    ' flag 34 appends the PLU instead.
                                    If Mid(strLinea, 80, 1) = "G" Or Mid(strLinea, 80, 1) = "R" Then
                                        Try
                                            strDesX = Mid(strLinea, 37, 12).Trim
                                        Catch ex As Exception
                                            strDesX = ""
                                        End Try
                                        If Mid(mVecRfc, 34, 1) = "1" Then 'indica si se muestra SKU
                                            strDesX = strDesX + "  " + strSkuX
                                        End If
                                        strUniX = "PZA"
                                    Else
                                        Try
                                            strDesX = Mid(strLinea, 46, 15).Trim
                                        Catch ex As Exception
                                            strDesX = ""
                                        End Try
                                        strUniX = "PZA"

                                        If Mid(strLinea, 66, 1) = "." Then
                                            Try
                                                strDesX = Mid(strLinea, 46, 15).Trim
                                            Catch ex As Exception
                                                strDesX = ""
                                            End Try
                                            strUniX = "PZA"
                                        Else
                                            If Len(strDesX) = 0 Then
                                                Try
                                                    strDesX = Mid(strLinea, 37, 8).Trim
                                                Catch ex As Exception
                                                    strDesX = ""
                                                End Try
                                                strUniX = "PZA"
                                            End If
                                        End If

                                        If Mid(mVecRfc, 34, 1) = "1" Then
                                            strDesX = strDesX + "  " + strPluX
                                        End If
                                    End If

                                    ' A "." in column 66 marks a decimal quantity in columns 61 to
                                    ' 68; otherwise the quantity is the single digit in column 29.
                                    ' Failed reads and zero both become 1, so the unit price
                                    ' division below always has a nonzero divisor.
                                    If Mid(strLinea, 66, 1) = "." Then
                                        Try
                                            decCanX = CDec(Mid(strLinea, 61, 8))
                                        Catch ex As Exception
                                            decCanX = 1
                                        End Try
                                    Else
                                        Try
                                            decCanX = CDec(Mid(strLinea, 29, 1))
                                        Catch ex As Exception
                                            decCanX = 1
                                        End Try
                                    End If
                                    If decCanX = 0 Then decCanX = 1
                                    Try
                                        decExtX = CDec(Mid(strLinea, 70, 8))
                                    Catch ex As Exception
                                        decExtX = 0
                                    End Try
                                    ' The running sale total takes the raw extension before any
                                    ' tax is removed, so it stays tax-inclusive when
                                    ' modIvaIncluido is "1".
                                    decTotNotX += decExtX

                                    decUniX = decExtX / decCanX
                                    If modIvaIncluido = "1" Then
                                        ' Example: extension 116.00, quantity 2 and modDecIva 16
                                        ' give a unit of 58.00, then 58.00 / 1.16 = 50.00, and the
                                        ' extension is rebuilt as 100.00.
                                        decUniX = Round(decUniX / (1 + (modDecIva / 100)), 2)
                                        decExtX = Round(decCanX * decUniX, 2)
                                    End If

                                    Try
                                        strTabIva = Mid(strLinea, 78, 1)
                                    Catch ex As Exception
                                        strTabIva = "0"
                                    End Try

                                    ' Rows are added only for a positive extension and only when
                                    ' flag 13 is not "1". With flag 13 set, items only feed
                                    ' decTotNotX for the single summary row added later.
                                    If decExtX > 0 Then
                                        If Mid(mVecRfc, 13, 1) <> "1" Then


                                            Registra_EnGrid()
                                        End If
                                    End If

                                Else
                                    Try
                                        decPropX = CDec(Mid(strLinea, 62, 8))
                                    Catch ex As Exception
                                        decPropX = 0
                                    End Try
                                    ' Every non-product line adds its columns 62 to 69 to the tip
                                    ' total.
                                    decPropTotX += decPropX

                                    ' Lines whose code starts with "94" also carry an adjustment
                                    ' in columns 70 to 77, which is summed in decAjuTotX.
                                    If Mid(strLinea, 31, 2) = "94" Then
                                        Try
                                            decAjuX = CDec(Mid(strLinea, 70, 8))
                                        Catch ex As Exception
                                            decAjuX = 0
                                        End Try
                                        decAjuTotX += decAjuX
                                    End If
                                End If
                            End If
                        End If
                    End If
                End While

                ' Adjustments are spread over every grid row as one proportional discount.
                ' Example: a sale total of 200 with 20 in adjustments gives a rate of 0.10, so a
                ' row with extension 116 and quantity 2 becomes 104.40, a unit of 52.20 and an
                ' extension of 104.40. If the division fails, the rate is 0.
                If decAjuTotX > 0 Then
                    If Mid(mVecRfc, 13, 1) <> "1" Then
                        Try
                            decPorDscX = decAjuTotX / decTotNotX
                        Catch ex As Exception
                            decPorDscX = 0
                        End Try
                        For intI = 0 To davCardex.Count - 1
                            ' Each row is reached by moving CurrentRowIndex to it, so the grid
                            ' ends with its last row selected.
                            grdCardex.CurrentRowIndex = intI
                            Try
                                decCanX = CDec(davCardex.Item(grdCardex.CurrentRowIndex).Item("aCantidad"))
                            Catch ex As Exception
                                decCanX = 1
                            End Try
                            Try
                                decExtX = CDec(davCardex.Item(grdCardex.CurrentRowIndex).Item("aExtension"))
                            Catch ex As Exception
                                decExtX = 0
                            End Try
                            Try
                                strTabIva = CStr(CDec(davCardex.Item(grdCardex.CurrentRowIndex).Item("aTabIva")))
                            Catch ex As Exception
                                strTabIva = ""
                            End Try
                            ' The extension is rebuilt from the rounded unit price, so each row's
                            ' extension equals unit times quantity to the cent.
                            decExtX = decExtX * (1 - decPorDscX)
                            decUniX = decExtX / decCanX
                            decUniX = Round(decUniX, 2)
                            decExtX = decUniX * decCanX
                            decExtX = Round(decExtX, 2)

                            '----------------Rutina Actualiza grid ---------------------------
                            davCardex.Item(grdCardex.CurrentRowIndex).Item("aUnidad") = strUniX
                            davCardex.Item(grdCardex.CurrentRowIndex).Item("aCantidad") = decCanX
                            davCardex.Item(grdCardex.CurrentRowIndex).Item("aUnitario") = decUniX
                            davCardex.Item(grdCardex.CurrentRowIndex).Item("aExtension") = decExtX
                            davCardex.Item(grdCardex.CurrentRowIndex).Item("aTabIva") = strTabIva
                        Next
                        ' Totals are recalculated once, after every row has been rewritten.
                        Calcula_total()
                    End If
                End If
                ' The tip total is shown whether or not any adjustments were found.
                decPropina = decPropTotX
                txtPropina.Text = Format(decPropina, "#,##0.00")
                FileClose(1)                              'cierra archivo de KIO

                ' With flag 13 set, the sale becomes one row: the concept from modClaveFacManual,
                ' read by Leer_Concepto2, at quantity 1 for the sale total less adjustments. Tax
                ' is removed from it the same way as for single items.
                If Mid(mVecRfc, 13, 1) = "1" Then
                    strPluX = modClaveFacManual
                    strDesX = strDesConX
                    Leer_Concepto2()
                    If decAjuTotX > 0 Then
                        decTotNotX = decTotNotX - decAjuTotX 'adevolucion
                    End If
                    decCanX = 1
                    decUniX = decTotNotX
                    decExtX = decTotNotX
                    If modIvaIncluido = "1" Then
                        decUniX = Round(decUniX / (1 + (modDecIva / 100)), 2)
                        decExtX = Round(decCanX * decUniX, 2)
                    End If
                    Registra_EnGrid()
                End If

                ' With tax included, the total is the file's tax-inclusive sum and the tax is
                ' whatever remains above the grid subtotal.
                If modIvaIncluido = "1" Then
                    decTotal = decTotNotX
                    decIva = decTotal - decSubtotal
                    lblSubtotal.Text = Format(decSubtotal, "#,##0.00").ToString
                    lblIva.Text = Format(decIva, "##0.00").ToString
                    lblTotal.Text = Format(decTotal, "#,##0.00").ToString
                Else
                    ' Without included tax, the tax is the matched header's tax field. The
                    ' adjustments are already in the subtotal.
                    decTotal = decSubtotal + decTotIvaX
                    decIva = decTotIvaX
                    lblSubtotal.Text = Format(decSubtotal, "#,##0.00").ToString
                    lblIva.Text = Format(decIva, "##0.00").ToString
                    lblTotal.Text = Format(decTotal, "#,##0.00").ToString
                End If
            Else
                ' This message appears when the header was found but no line carries its pointer.
                MessageBox.Show("No existe el Folio " + mFolX + " del " + mFecX + vbCr, "No autorizado a facturar...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                bolexisteFolio = False
            End If
        Else
            ' This message appears when no header matches the folio. The SKU box is then cleared
            ' and focused for a new entry.
            MessageBox.Show("No existe el Folio " + mFolX + " del " + mFecX + vbCr, "No autorizado a facturar...", MessageBoxButtons.OK, MessageBoxIcon.Information)
            bolexisteFolio = False
            txtSku.Text = ""
            txtSku.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Each of the four characters becomes a digit as its character code minus 48, weighted 64000,
    ''' 1600, 40 and 1 from left to right. Example: "0012" gives 1*40 + 2 = 42, padded to "000042".
    ''' A result longer than six digits makes the padding count negative, and it falls back to
    ''' "000000".
    ''' </summary>
    Private Sub Convertir_Base40_a_Base10()
        dblP4 = Asc(Mid(strB40, 1, 1)) - 48                                         '--------------- convierte dato tipo base 40 a tipo base 10.----- 
        dblP3 = Asc(Mid(strB40, 2, 1)) - 48
        dblP2 = Asc(Mid(strB40, 3, 1)) - 48
        dblP1 = Asc(Mid(strB40, 4, 1)) - 48
        dblB10 = dblP1 * 1 + dblP2 * 40 + dblP3 * 1600 + dblP4 * 64000
        strB10 = CStr(dblB10)
        Try
            strB10 = StrDup(6 - Len(strB10), "0") + strB10
        Catch ex As Exception
            strB10 = "000000"
        End Try
    End Sub

    ''' <summary>
    ''' Locks the client and email fields and sets the date range. It then reads the internal folio
    ''' and copies configuration values into checkboxes that the user cannot change.
    ''' </summary>
    Private Sub Inicializa_forma()
        txtCli.Enabled = False          'cliente
        txtClaveRfc.Enabled = True    'rfc
        btnAltCli.Enabled = True

        txtEmail.Text = "" 'email
        txtEmail.Enabled = False

        strMes = Format(Today.Month, "00").ToString
        strAno = CStr(Today.Year)
        ' strAnoOpe takes characters 14 to 17 of modstrBDRFC.
        strAnoOpe = Mid(modstrBDRFC, 14, 4)
        Rango_Fecha()

        If modFechaFac = "1" Then          'fecha  cambio 15mayo09
            dtpFecha.Enabled = True
        Else
            dtpFecha.Enabled = False
        End If

        cmbSistema.SelectedIndex = modTipoSistema
        cmbSistema.Enabled = False

        Leer_FolioInterno()

        chkFacturas.CheckState = modExhibeFactura
        chkFacturas.Enabled = False
        chkIva.CheckState = modIvaIncluido
        chkIva.Enabled = False
        chkProp.CheckState = modPropIncl
        chkProp.Enabled = False

        lblVersion.Text = modVersionFactura

    End Sub
    ''' <summary>
    ''' Limits the picker to year modAno. The full-year range is set before Value so the value
    ''' assignment stays within Min and Max; the maximum is only narrowed to today after the value
    ''' is already today.
    ''' </summary>
    Private Sub Rango_Fecha()
        dtpFecha.MinDate = New Date(modAno, 1, 1)             'asigna rango de año minimo a maximo
        dtpFecha.MaxDate = New Date(modAno, 12, 31)
        If modAno = Today.Year Then
            dtpFecha.Value = Today.Date                       '       si es mismo año a cargar asigna fecha actual
            dtpFecha.MinDate = New Date(modAno, 1, 1)
            dtpFecha.MaxDate = Today
        Else
            dtpFecha.Value = CDate(New Date(modAno, 12, 31).ToString)    'combo defaul fin de año
            dtpFecha.MinDate = New Date(modAno, 1, 1)
            dtpFecha.MaxDate = New Date(modAno, 12, 31)
        End If
        datFecVta = dtpFecha.Value.Date
        ' strGridDate holds the chosen date as eight digits, year then month then day, for grid
        ' rows.
        strFechaG = Format(datFecVta, "yyyyMMdd").ToString         'calcula fecha para grid
    End Sub
    ''' <summary>
    ''' Clears the fields, binds an empty grid, disables the entry groups, then sets the messages
    ''' and tip state, and hides the row edit buttons until a row is chosen.
    ''' </summary>
    Private Sub Proceso_inicializar()               '---- inicializacion de variables y campos de la forma
        Inicializar_camposTxt()
        Carga_FormatoGrid()
        Activar_inactivar()
        Msg_Error()
        Verifica_propina()

        btnBorrar.Visible = False
        btnModificar.Visible = False
    End Sub
    ''' <summary>
    ''' The PDF and XML boxes are hidden in both branches. When flag 1 or flag 22 is set, their
    ''' checked state still follows flags 2 and 3, so later code reading Checked sees the
    ''' configuration.
    ''' </summary>
    Private Sub chkPdfXml()

        If Mid(mVecRfc, 1, 1) = "1" Or Mid(mVecRfc, 22, 1) = "1" Then
            chkPdf.Visible = False
            chkXml.Visible = False

            chkPdf.Enabled = True
            chkXml.Enabled = True


            If Mid(mVecRfc, 2, 1) = "1" Then
                chkPdf.Checked = True
            Else
                chkPdf.Checked = False
            End If

            If Mid(mVecRfc, 3, 1) = "1" Then
                chkXml.Checked = True
            Else
                chkXml.Checked = False
            End If
        Else
            chkPdf.Visible = False
            chkXml.Visible = False
        End If
    End Sub
    Private Sub Activar_inactivar()

        ActivarInactivar_camposFactura(False)           '--------------------Desabilitar campos de Factura, Gral. Cliente, Fiscales y Transporte con falso.
        ActivarInactivar_CantidadUnitario(False)
        ActivarInactivar_propinaFolio(False)
    End Sub
    ''' <summary>
    ''' The query uses the key 'AAAA' to bring back the view's columns, so the grid starts with the
    ''' right layout; davCardex becomes the view that Leer_Order fills and rewrites. The connection
    ''' is closed in Finally even when the query fails.
    ''' </summary>
    Private Sub Carga_FormatoGrid()                '-----------Formato en columnas del grid
        Try
            dasCardex.Clear()                                        ' limpia dataset de pedido de articulos
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            strCardex = "SELECT * FROM vwRfcCardex WHERE aClave='AAAA'"
            dapCardex.SelectCommand = New System.Data.SqlClient.SqlCommand(strCardex, cnnBDRFC)
            dapCardex.Fill(dasCardex, "tblGrid")
            davCardex = New DataView()
            davCardex = dasCardex.Tables("tblGrid").DefaultView
            grdCardex.DataSource = davCardex
        Catch excError As Exception
            MessageBox.Show(excError.Message.ToString)
        Finally
            dapCdx.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try

    End Sub
    Private Sub cmsConCli_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsConCli.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Proceso_consultarClientes()
        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

    Private Sub cmsAltaCli_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsAltaCli.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor


        System.Windows.Forms.Cursor.Current = Cursors.Default
        txtClaveRfc.Focus()
    End Sub

    ''' <summary>
    ''' The form is reset and the date is set again before the month check, so the check compares
    ''' the freshly chosen date's month with modMesOpe.
    ''' </summary>
    Private Sub cmsModPer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsModPer.Click

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        System.Windows.Forms.Cursor.Current = Cursors.Default
        Proceso_inicializar()
        Inicializa_forma()
        If modMesOpe <> Format(dtpFecha.Value.Month, "00").ToString Then      'verifica mes de facturacion
            MessageBox.Show("Mes fuera de período de facturación" + vbCr + "El mes actual de facturación es " +
                modMesOpe + vbCr + "No se permite facturar.  Modifique el mes.",
                    "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cancelar()                'cancela, si el mes tratar de agregar no es el mes asignado para operaciones.
        End If
        txtClaveRfc.Focus()
    End Sub
    
    Private Sub cmsPar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsPar.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor


        System.Windows.Forms.Cursor.Current = Cursors.Default
        Proceso_inicializar()
        Inicializa_forma()
        txtClaveRfc.Focus()
    End Sub

    Private Sub mcConsultaConcepto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mcConsultaConcepto.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Proceso_consultarConceptos()

        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Sub mcAltaConcepto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mcAltaConcepto.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        System.Windows.Forms.Cursor.Current = Cursors.Default
        txtClaveConcepto.Focus()
    End Sub
    ''' <summary>
    ''' A CurrentRowIndex of -1 means no row is selected; otherwise the row is deleted from the view
    ''' and totals are recalculated before the concept fields are cleared.
    ''' </summary>
    Private Sub btnBorrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBorrar.Click
        If grdCardex.CurrentRowIndex <> -1 Then
            davCardex.Delete(grdCardex.CurrentRowIndex)
            Calcula_total()
            btnBorrar.Visible = False
            btnModificar.Visible = False
            Inicializar_camposTxtConcepto()
        End If
        txtClaveConcepto.Enabled = True
        txtClaveConcepto.Focus()
    End Sub

    Private Sub btnModificar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnModificar.Click
        Proceso_BorraModifica()
        txtClaveConcepto.Focus()
    End Sub


End Class
