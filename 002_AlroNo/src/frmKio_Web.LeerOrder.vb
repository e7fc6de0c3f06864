' Builds this form's invoice screen from a point-of-sale ticket and sets up its controls.
' Leer_Order scans the order file for the sale whose base-40 folio matches mFolX. It then follows
' that sale's record pointers to the item lines, places each item in the grid through
' Registra_EnGrid, and writes subtotal, tax, tip and total to the labels. The routines pass data
' through form fields, not arguments: the line being read, quantity, unit price, extension,
' description, and flags such as bolExiste and bolexisteFolio. davCardex, the grid's row set, is
' created in Carga_FormatoGrid, which Proceso_inicializar runs, so that must happen before
' Leer_Order fills or rescales rows.
Partial Public Class frmKio_Web
    Inherits System.Windows.Forms.Form

#Region "Procesos de carga -> Leer_Order, Convertir_Base40_a_Base10, Inicializa_forma, Proceso_inicializar, chkPdfXml, Activar_inactivar, Carga_FormatoGrid"
    '
    '****************************************************************************
    '*                                                                          *
    '*                            P R O C E S O S   D E   C A R G A             *
    '*                                                                          *
    '****************************************************************************
    '
    Private Sub Leer_Order()
        ' Clase que lee el archivo (Order1.d) donde está el detalle del ticket
        ' para buscar el folio interno de la venta.
        '....+....1....+....2....+....3....+....4....+....5....+....6....+....7
        '
        '
        ChDir(mPathRfc)
        ' Works in three passes over the same file. The first finds the header record of the
        ' wanted folio, the second follows its pointer to a linked record, and the third collects
        ' the item lines that carry that record's pointer. If the file cannot be opened,
        ' bolexisteFolio is set to False and nothing else changes. Because of the directory change
        ' just before, a relative strOrder1 resolves against mPathRfc.
        Try
            FileOpen(1, strOrder1, OpenMode.Input)
        Catch Excep As Exception
            ' Marca que no lo encontro
            bolexisteFolio = False
            Exit Sub
        End Try
        ' Reset before the first pass; decPropTotX gathers tips during the third pass, and strLoc
        ' falls back to sale point 1.
        bolExiste = False
        decPropTotX = 0
        strLoc = "1"
        Do While EOF(1) <> True
            strLinea = LineInput(1)
            ' Detecta si es estado de la transaccion
            If Mid(strLinea, 9, 1) = "0" Then
                ' Valida que el saldo total sea mayor a cero
                Try
                    ' Header records carry the sale total in columns 46 to 53; text that does not
                    ' parse counts as 0, so that header is passed over.
                    decExtX = CDec(Mid(strLinea, 46, 8))
                Catch ex As Exception
                    decExtX = 0
                End Try
                If decExtX > 0 Then
                    ' Lee decimal IVA de la venta
                    Try
                        ' The tax of the whole sale, in columns 54 to 61, is kept for the total
                        ' used when prices do not include tax.
                        decTotIvaX = CDec(Mid(strLinea, 54, 8))
                    Catch ex As Exception
                        decTotIvaX = 0
                    End Try
                    ' Convierte el codigo de base40 a base10
                    strB40 = Mid(strLinea, 95, 4)
                    ' A failed conversion is ignored, and strB10 keeps whatever the previous call
                    ' left in it.
                    Try
                        Convertir_Base40_a_Base10()
                    Catch ex As Exception
                    End Try
                    ' Valida si el numero de folio es mayor a cero
                    If strB10 <> "000000" Then
                        'Obtiene el numero de folio 
                        strFolio = strB10
                        ' Compara el folio buscado con la transaccion y valida que no sea una propina
                        If strFolio = mFolX Then
                            If decExtX > 0 Then
                                ' Only the first header whose folio equals mFolX, with a positive
                                ' total and without "p" in column 122, is taken; its columns 117
                                ' to 121 become the pointer for the second pass.
                                If Mid(strLinea, 122, 1) <> "p" Then
                                    strPtrUlt = Mid(strLinea, 117, 5)
                                    ' Lee le punto de venta donde realizo la compra
                                    strLoc = Mid(strLinea, 111, 1)
                                    ' A blank or zero sale point is forced to 1, so the combo
                                    ' index is never below 1; for example " " gives Val 0 and then
                                    ' index 1.
                                    If Val(strLoc) < 1 Then strLoc = "1"
                                    cmbLoc.SelectedIndex = CInt(Val(strLoc))
                                    ' Marca con el primer registro encontrado del folio
                                    bolExiste = True
                                    ' Salida del ciclo de lectura
                                    Exit Do
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Loop
        ' bolexisteFolio is set True here even when no header matched; the Else branch at the end
        ' sets it back to False in that case.
        FileClose(1)
        ' Marca que si lo encontro
        bolexisteFolio = True
        ' ***********************************************************************************************
        ' Localiza en el archivo de order el total de la venta para veriticar si afecto el estado de cuenta
        ' ***********************************************************************************************
        If bolExiste Then
            ' In the second pass a record matches when its column 16 character followed by columns
            ' 1 to 4 equals the five-character pointer from the header; for example pointer
            ' "A1234" matches a line starting "1234" with "A" in column 16. That record's columns
            ' 117 to 121 then replace strPtrCta.
            FileOpen(1, strOrder1, OpenMode.Input)
            bolExiste = False
            Do While EOF(1) <> True
                strLinea = LineInput(1)
                strPtrCta = Mid(strLinea, 16, 1) & Mid(strLinea, 1, 4)
                If strPtrCta = strPtrUlt Then
                    strPtrCta = Mid(strLinea, 117, 5)
                    ' Marca que si lo encontro
                    bolExiste = True
                    ' Salida del ciclo de lectura
                    Exit Do
                End If
            Loop
            FileClose(1)
            If bolExiste Then
                ' The third pass runs only when the linked record was found; the running totals
                ' for extensions, tips and adjustments start from zero here.
                FileOpen(1, strOrder1, OpenMode.Input)
                decTotNotX = 0
                decPropX = 0
                decAjuTotX = 0
                decAjuX = 0
                Do While EOF(1) <> True
                    strLinea = LineInput(1)
                    ' Only records with "1" in column 9 are read, and only those whose columns 117
                    ' to 121 equal the pointer taken from the linked record; lines marked "V" in
                    ' column 30 are skipped.
                    Select Case Mid(strLinea, 9, 1)
                        Case "1"
                            strPtrUlt = Mid(strLinea, 117, 5)
                            If strPtrCta = strPtrUlt Then
                                If Mid(strLinea, 30, 1) <> "V" Then
                                    Select Case Mid(strLinea, 31, 1)
                                        ' Codes starting with "9" in column 31 carry no item.
                                        ' Columns 62 to 69 add to the tip total, and code "94"
                                        ' also adds columns 70 to 77 to the adjustment total,
                                        ' which later works as a discount.
                                        Case "9"
                                            Try
                                                decPropX = CDec(Mid(strLinea, 62, 8))
                                            Catch ex As Exception
                                                decPropX = 0
                                            End Try
                                            decPropTotX += decPropX
                                            If Mid(strLinea, 31, 2) = "94" Then
                                                Try
                                                    decAjuX = CDec(Mid(strLinea, 70, 8))
                                                Catch ex As Exception
                                                    decAjuX = 0
                                                End Try
                                                decAjuTotX += decAjuX
                                            End If
                                        Case Else
                                            ' Lee codigo PLU
                                            Try
                                                ' Any other code is an item; columns 31 to 35 hold
                                                ' its code, which may be appended to the
                                                ' description.
                                                strPluX = Mid(strLinea, 31, 5)
                                            Catch ex As Exception
                                                strPluX = ""
                                            End Try
                                            ' Lee descripcion
                                            strSkuX = ""
                                            ' With "G" or "R" in column 80, the description is
                                            ' columns 37 to 48 and the second code is columns 49
                                            ' to 60. Otherwise the description is columns 46 to
                                            ' 60, falling back to columns 37 to 44 when that is
                                            ' blank and column 66 is not a decimal point.
                                            If Mid(strLinea, 80, 1) = "G" Or Mid(strLinea, 80, 1) = "R" Then
                                                Try
                                                    strDesX = Mid(strLinea, 37, 12).Trim
                                                Catch ex As Exception
                                                    strDesX = ""
                                                End Try
                                                Try
                                                    strSkuX = Mid(strLinea, 49, 12).Trim
                                                Catch ex As Exception
                                                    strSkuX = ""
                                                End Try
                                                ' When position 34 of mVecRfc is "1", the code is
                                                ' appended after two spaces; for example "SHIRT" and
                                                ' "12345" give "SHIRT  12345".
                                                If Mid(mVecRfc, 34, 1) = "1" Then
                                                    strDesX = strDesX & "  " & strSkuX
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
                                                    ' Lee descripcion alterna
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
                                                    strDesX = strDesX & "  " & strPluX
                                                End If
                                            End If
                                            ' Lee la cantidad de piezas vendidas
                                            If Mid(strLinea, 66, 1) = "." Then
                                                ' A decimal point in column 66 means a fractional
                                                ' quantity in columns 61 to 68; otherwise the
                                                ' quantity is the single digit in column 29. Text
                                                ' that fails to parse gives 1.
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
                                            ' Zero becomes 1, so the unit price division below
                                            ' cannot divide by zero.
                                            If decCanX = 0 Then decCanX = 1
                                            ' ****************************************************************************************
                                            ' Obtiene el valor de la extension para ver si todas o no tienen iva
                                            If modDecIva = 0 Then
                                                modDecIva = 1
                                            End If
                                            ' Toma las extensiones para validar si todas tienen iva incluido
                                            Try
                                                ' The extension in columns 70 to 77 is added to
                                                ' decTotNotX before any tax is taken out, so that
                                                ' sum keeps tax-included amounts.
                                                decExtX = CDec(Mid(strLinea, 70, 8))
                                            Catch ex As Exception
                                                decExtX = 0
                                            End Try
                                            ' suma extension
                                            decTotNotX += decExtX
                                            ' Calcula el precio unitario de la pieza
                                            decUniX = decExtX / decCanX
                                            ' Valida si el producto o servicio trae iva incluido para separar el valor
                                            If modIvaIncluido = "1" Then
                                                ' When prices include tax, the unit price is divided
                                                ' by one plus the rate and rounded to six places,
                                                ' and the extension is rebuilt from it. For example,
                                                ' with modDecPorIva 16, quantity 2 and extension
                                                ' 232, the unit price 116 becomes 100 and the
                                                ' extension 200.
                                                decUniX = Math.Round(CDec(decUniX / (1 + (modDecPorIva / 100))), 6)
                                                decExtX = Math.Round(CDec(decCanX * decUniX), 6)
                                            End If
                                            ' Lee el status de iva del producto
                                            Try
                                                ' Column 78 holds the item's tax status.
                                                strTabIva = Mid(strLinea, 78, 1)
                                            Catch ex As Exception
                                                strTabIva = "0"
                                            End Try
                                            ' Items with a zero or negative extension are not
                                            ' placed in the grid, and no item is placed when
                                            ' position 13 of mVecRfc is "1". The call passes no
                                            ' item values as arguments; the item fields are set
                                            ' just before it.
                                            If decExtX > 0 Then
                                                If Mid(mVecRfc, 13, 1) <> "1" Then
                                                    Call Registra_EnGrid(False, "", "", Nothing, 0, 0)
                                                End If
                                            End If
                                    End Select
                                End If
                            End If
                    End Select
                Loop
                ' When there is an adjustment, the grid rows are scaled down by the discount share
                ' decPorDscX, which is adjustments divided by the sum of extensions. For example,
                ' 10 on 100 gives 0.1, and a row of 2 pieces at 50 becomes 45 with unit price
                ' 22.5. A zero sum raises a division error that sets the share to 0.
                If decAjuTotX > 0 Then
                    If Mid(mVecRfc, 13, 1) <> "1" Then
                        Try
                            decPorDscX = decAjuTotX / decTotNotX
                        Catch ex As Exception
                            decPorDscX = 0
                        End Try
                        For intI = 0 To davCardex.Count - 1
                            ' Setting CurrentRowIndex before reading keeps the grid cursor and
                            ' davCardex on the same row; this depends on the grid handle created
                            ' in Carga_FormatoGrid.
                            grdCardex.CurrentRowIndex = intI
                            Try
                                decCanX = CDec(davCardex.Item(grdCardex.CurrentRowIndex)("aCantidad"))
                            Catch ex As Exception
                                decCanX = 1
                            End Try
                            Try
                                decExtX = CDec(davCardex.Item(grdCardex.CurrentRowIndex)("aExtension"))
                            Catch ex As Exception
                                decExtX = 0
                            End Try
                            decExtX = decExtX * (1 - decPorDscX)
                            decUniX = CDec(decExtX / decCanX)
                            decUniX = Math.Round(decUniX, 6)
                            decExtX = CDec(decUniX * decCanX)
                            decExtX = Math.Round(decExtX, 6)
                            ' Each row gets strUniX, which every item branch above sets to "PZA".
                            davCardex.Item(grdCardex.CurrentRowIndex)("aUnidad") = strUniX
                            davCardex.Item(grdCardex.CurrentRowIndex)("aCantidad") = decCanX
                            davCardex.Item(grdCardex.CurrentRowIndex)("aUnitario") = decUniX
                            davCardex.Item(grdCardex.CurrentRowIndex)("aExtension") = decExtX
                        Next
                        ' Calcula_total runs on the discounted rows before the totals below are
                        ' formed.
                        Call Calcula_total()
                    End If
                End If

                decPropina = decPropTotX
                txtPropina.Text = Format(CDec(decPropina), "#,##0.00")
                FileClose(1)
                ' When position 13 of mVecRfc is "1", the item detail is replaced by a single
                ' concept line. It uses code modClaveFacManual, description strDesConX, quantity
                ' 1, and a price equal to the ticket total less adjustments.
                If Mid(mVecRfc, 13, 1) = "1" Then
                    strPluX = modClaveFacManual
                    strDesX = strDesConX
                    Call Leer_Concepto2()
                    If decAjuTotX > 0 Then
                        decTotNotX = decTotNotX - decAjuTotX
                    End If
                    decCanX = 1
                    ' Calcula el precio unitario de la pieza
                    decUniX = decTotNotX
                    decExtX = decTotNotX
                    Call Registra_EnGrid(False, "", "", Nothing, 0, 0)
                    ' Valida si el producto o servicio trae iva incluido para separar el valor
                    If modIvaIncluido = "1" Then
                        ' With tax included, the single line is split the same way, and
                        ' decSubtotal takes its pre-tax amount; for example 116 at 16 percent
                        ' leaves 100.
                        decUniX = Math.Round(CDec(decUniX / (1 + (modDecPorIva / 100))), 6)
                        decExtX = Math.Round(CDec(decCanX * decUniX), 6)
                        decSubtotal = decExtX
                    End If
                End If

                ' With tax included, the total is the sum of extensions less adjustments (already
                ' subtracted in single-line mode), and tax is the total minus decSubtotal.
                ' Otherwise the tax comes from the header and is added to decSubtotal. The tax
                ' label uses a format without a thousands separator.
                If modIvaIncluido = "1" Then
                    If Mid(mVecRfc, 13, 1) <> "1" Then
                        decTotal = decTotNotX - decAjuTotX
                    Else
                        decTotal = decTotNotX
                    End If
                    decIva = decTotal - decSubtotal
                    lblSub.Text = Format((decSubtotal), "#,##0.00").ToString
                    lblIva.Text = Format((decIva), "##0.00").ToString
                    lblTot.Text = Format((decTotal), "#,##0.00").ToString
                Else
                    decTotal = decSubtotal + decTotIvaX
                    decIva = decTotIvaX
                    lblSub.Text = Format((decSubtotal), "#,##0.00").ToString
                    lblIva.Text = Format((decIva), "##0.00").ToString
                    lblTot.Text = Format((decTotal), "#,##0.00").ToString
                End If
                ' modDecIva now holds the computed tax, replacing the 1 it may have been forced to
                ' while items were read.
                modDecIva = decIva
                ' **************************************************************************************
                ' Si el descuento es mayor a cero ajuste dividiendo el precio unitario para el grid
                If decAjuTotX > 0 Then
                    ' After the totals are fixed, each row's unit price and extension are divided
                    ' by one minus the discount share, restoring the undiscounted values.
                    ' Continuing the example above, 22.5 and 45 become 25 and 50. When the share
                    ' is 1 the division fails and the catch branches run.
                    For intI = 0 To davCardex.Count - 1
                        decCanX = CDec(davCardex.Item(intI)("aCantidad"))
                        decUniX = CDec(davCardex.Item(intI)("aUnitario"))
                        decExtX = CDec(davCardex.Item(intI)("aExtension"))
                        Try
                            decUniX = decUniX / (1 - decPorDscX)
                        Catch ex As Exception
                            decUniX = decUni
                        End Try
                        decUniX = Math.Round(decUniX, 6)
                        davCardex.Item(intI)("aUnitario") = decUniX
                        Try
                            decExtX = decExtX / (1 - decPorDscX)
                        Catch ex As Exception
                            decExtX = decExtX
                        End Try
                        decExtX = Math.Round(decExtX, 6)
                        davCardex.Item(intI)("aExtension") = decExtX
                    Next
                End If
                ' **************************************************************************************
            End If
        Else
            ' Localiza folio interno
            bolexisteFolio = False
        End If
    End Sub
    '
    '----------------------------------------------------------------------------
    Private Sub Convertir_Base40_a_Base10()
        ' Convierte de base40 a 10 los folios
        '...........+ ..1.........2.........3.........4..
        dblP4 = Asc(Mid(strB40, 1, 1)) - 48
        ' Each of the four characters of strB40 becomes a digit by subtracting 48 from its
        ' character code; the first character is the most significant.
        dblP3 = Asc(Mid(strB40, 2, 1)) - 48
        dblP2 = Asc(Mid(strB40, 3, 1)) - 48
        dblP1 = Asc(Mid(strB40, 4, 1)) - 48
        ' The weights are powers of 40; for example "0012" gives 1×40 + 2 = 42, and "1000" gives
        ' 64000.
        dblB10 = (dblP1 * 1) + (dblP2 * 40) + (dblP3 * 1600) + (dblP4 * 64000)
        strB10 = dblB10
        Try
            ' Left-pads the value to six characters, so 42 becomes "000042". A value of seven or
            ' more digits makes StrDup fail, and "000000" then tells Leer_Order that no folio was
            ' found.
            strB10 = StrDup(6 - Len(strB10), "0") & strB10
        Catch Excep As Exception
            strB10 = "000000"
        End Try
    End Sub
    '
    '----------------------------------------------------------------------------
    Private Sub Inicializa_forma()
        ' coloca el cliente(Nombre Fiscal) en false, rfc en true
        txtCli.Enabled = False
        ' Sets up the header controls from parameters. The RFC box is editable while the name box
        ' is not, and the system, invoice, tax and tip choices are shown from module settings but
        ' locked.
        txtRfc.Enabled = True
        txtEma.Text = ""
        strMes = Format(Today.Month, "00").ToString
        strAno = Today.Year
        ' strAnoOpe takes characters 14 to 17 of modstrBDRFC; the date range itself comes from
        ' modAno in Rango_Fecha.
        strAnoOpe = Mid(modstrBDRFC, 14, 4)
        Call Rango_Fecha()
        ' The invoice date can be changed only when modFechaFac is "1".
        If modFechaFac = "1" Then
            dtpFecha.Enabled = True
        Else
            dtpFecha.Enabled = False
        End If
        cmbSistema.SelectedIndex = modTipoSistema
        ' anula la eleccion de sistema
        cmbSistema.Enabled = False
        Call Leer_FolioInterno()
        chkFacturas.CheckState = modExhibeFactura
        chkFacturas.Enabled = False
        chkIva.CheckState = modIvaIncluido
        ' anula la eleccion de impuesto
        chkIva.Enabled = False
        chkProp.CheckState = modPropIncl
        ' anula la eleccion si se quiere propina en la factura
        chkProp.Enabled = False
        lblVersion.Text = modVersionFactura
        cmbTimeZone.SelectedIndex = mZonaHoraria
    End Sub
    '
    '----------------------------------------------------------------------------
    Private Sub Rango_Fecha()
        ' Asigna fecha minima y maxima al seleccionador de dias.
        dtpFecha.MinDate = New Date(modAno, 1, 1)
        ' Limits the date picker to the year modAno; the whole year is set first so that the Value
        ' assigned next always lies inside the range.
        dtpFecha.MaxDate = New Date(modAno, 12, 31)
        ' In the current year the picker opens on today and later days are blocked; in any other
        ' year it opens on 31 December.
        If modAno = Today.Year Then
            dtpFecha.Value = Today.Date
            dtpFecha.MinDate = New Date(modAno, 1, 1)
            dtpFecha.MaxDate = Today
        Else
            dtpFecha.Value = New Date(modAno, 12, 31).ToString
            dtpFecha.MinDate = New Date(modAno, 1, 1)
            dtpFecha.MaxDate = New Date(modAno, 12, 31)
        End If
        ' The chosen date is also kept as datFecVta and as strFechaG, an eight-digit year, month,
        ' day text.
        datFecVta = dtpFecha.Value.Date
        strFechaG = Format(datFecVta, "yyyyMMdd").ToString
    End Sub
    '
    '----------------------------------------------------------------------------
    Private Sub Proceso_inicializar()
        ' Carga parametros
        Call Leer_Parametros2()
        ' Inicializa campos de texto del encabezado
        Call Inicializar_camposTxt()
        ' Contenedor del grid dataview
        Call Carga_FormatoGrid()
        ' Proceso que activa o inactiva todos los campos de captura y del grid.
        Call Activar_inactivar()
        ' Order matters here: parameters are read first, then the header fields, then the grid
        ' layout creates davCardex, and only then are controls disabled.
        Call Msg_Error()
        Call Verifica_propina()
        ' Acepta las sucursales del cedis
        If mBolCedisRfc = True And mBolTmp = True Then
            mSuc = mSucTmp
            mFeSer = mFeSerTmp
            mStrRfcSuc = mStrRfcSucTmp
            mInstPdv = mInstPdvTmp
            mSvrRed = mSvrRedTmp
            mBolTmp = False
        End If
        ' anula los botones de borrar y modificar
        btnBorrar.Visible = False
        btnModificar.Visible = False
    End Sub
    '
    '----------------------------------------------------------------------------
    Private Sub chkPdfXml()
        ' Verifica que pude o no elegir entre PDF o XML al grabar la factura.
        '....+....1....+....2....+....3....+....4....+....5....+....6....+....7
        If Mid(mVecRfc, 1, 1) = "1" Or Mid(mVecRfc, 22, 1) = "1" Then
            ' When position 1 or 22 of mVecRfc is "1", positions 2 and 3 decide whether PDF and
            ' XML are checked; the boxes stay hidden in both cases.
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
    '
    '----------------------------------------------------------------------------
    Private Sub Activar_inactivar()
        ' Inactiva dependiendo de la elección en los parámetros.
        ' Desactiva todos los controles de captura del encabezado
        ' y del grid   marca el valor false
        Call ActivarInactivar_camposFactura(False)
        ' Each of the three calls passes False.
        Call ActivarInactivar_CantidadUnitario(False)
        Call ActivarInactivar_propinaFolio(False)
    End Sub
    '
    '----------------------------------------------------------------------------
    Private Sub Carga_FormatoGrid()
        ' Contenedor del formato del grid
        '....+....1....+....2....+....3....+....4....+....5....+....6....+....7
        Try
            ' Clears the data set and refills tblGrid from vwRfcCardex filtered on key 'AAAA'.
            ' davCardex, that table's default view, is the row set that Leer_Order adds to and
            ' rescales by column name.
            dasCardex.Clear()
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            ' Carga los productos de venta al grid.
            strCardex = "SELECT * FROM vwRfcCardex WHERE aClave=" & "'" & "AAAA" & "'"
            dapCardex.SelectCommand = New SqlClient.SqlCommand(strCardex, cnnBDRFC)
            dapCardex.Fill(dasCardex, "tblGrid")
            davCardex = New DataView
            davCardex = dasCardex.Tables("tblGrid").DefaultView
            ' The grid is never shown; Mono's DataGrid moves its cursor (CurrentRowIndex) only once
            ' it has a window.
            Dim hndGrid As IntPtr = grdCardex.Handle
            ' Binding after the handle exists lets CurrentRowIndex, as set in Leer_Order, follow
            ' the rows of davCardex.
            grdCardex.DataSource = davCardex
        Catch ex As Exception
            ' When mMet is 0 the error is shown in a message box, and when it is 1 it is written
            ' to the error log through strMsgLog; any other value drops it silently.
            Select Case mMet
                Case 0
                    MessageBox.Show(ex.Message.ToString)
                Case 1
                    strMsgLog = "Carga formato grid - " & ex.Message
                    Grabar_ErrLog()
            End Select
        Finally
            ' Runs on success or failure, so the connection is closed each time.
            dapCardex.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub
#End Region

#Region "Eventos de controles -> Controles de la barra de herrmientas y el botón de inicializar"
    '
    '****************************************************************************
    '*                                                                          *
    '*                   E V E N T O S    D E L    S I S T E M A                 *
    '*                                                                          *
    '****************************************************************************
    '
    Private Sub cmsConCli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsConCli.Click
        ' Aparece la forma de alta y consulta parcial de clientes
        Cursor.Current = Cursors.WaitCursor
        ' The wait cursor is shown while the client lookup runs.
        Call Proceso_consultarClientes()
        Cursor.Current = Cursors.Default
    End Sub
    '
    '----------------------------------------------------------------------------
    Private Sub cmsAltaCli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsAltaCli.Click
        ' Changes the cursor and restores it at once, then only moves focus to the RFC box.
        Cursor.Current = Cursors.WaitCursor
        Cursor.Current = Cursors.Default
        txtRfc.Focus()
    End Sub
    '
#End Region

End Class
