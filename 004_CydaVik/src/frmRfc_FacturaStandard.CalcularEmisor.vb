' Works out the amounts of a daily summary invoice in one of four modes chosen by cmbTipFac. The
' first two modes total the invoices already issued by card or by cash for a date. The other two
' modes read the day's card or cash sales from a zipped backup, remove IVA, and bill only what
' those invoices do not yet cover. Calcular_Emisor opens cnnBDRFCSum, and every helper uses it.
' The steps also hand values to each other through form fields such as strMetPago, strFechaG,
' decSubTem and decTotal, so each field must be set before the next step reads it. Each mode ends
' by filling the grid row, the subtotal, IVA and total labels, and the amount in words.
#Region "Imports"

Imports System.Data.SqlClient
Imports System.ServiceModel
Imports System.Drawing.Printing

Imports CydaVik.utilerias


Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Window
Imports System.Web.Services.Protocols
Imports System.Xml.XPath

Imports System.Management

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Imports ComponentAce.Compression.ZipForge
Imports ComponentAce.Compression
Imports System.IO

#End Region


Partial Public Class frmRfc_FacturaStandard
   Inherits System.Windows.Forms.Form

   ''' <summary>
   ''' Relies on mEmisor, mEmisor2, decPorcIva and the grid view already being set, because every
   ''' query and IVA figure uses them. An index outside 0 to 3, such as -1 with nothing selected,
   ''' goes straight to Calcula_total with decTotal unchanged.
   ''' </summary>
   Private Sub Calcular_Emisor()

      ' With a 5-second connect timeout, Open fails fast. Open sits outside any Try, so a
      ' connection failure reaches the caller.
      cnnBDRFCSum.ConnectionString = modstrcnnBDRFC + ";Connect Timeout=5"
      cnnBDRFCSum.Open()

      ' An eight-digit text compared against aFecha. Modes 2 and 3 overwrite it inside
      ' Instalar_Venta with the operation date.
      strFechaG = Format(dtpFecEmisor.Value.Date, "yyyyMMdd").ToString

      Select Case cmbTipFac.SelectedIndex
         Case 0
            Cursor.Current = Cursors.WaitCursor
            strTipEmisor = "TARJETA DE CREDITO"
            ' Card mode counts both payment codes 04 and 28. strMetPago is pasted as-is into the
            ' WHERE clauses of Calcular_SubTotal, Calcular_Iva and Calcular_Facturas.
            strMetPago = "(aMetPag = " & PreparaStr("04") & " OR aMetPag = " & PreparaStr("28") & ")"
            mMetPagDes = "04"
            strDesEmi = "FACTURACION CON VOUCHER " & dtpFecEmisor.Value.ToShortDateString & "  (Incluye el total de los consumos/ventas que pidieron FACTURA y pagaron con TARJETA)"
            ' Calcular_SubTotal leaves the summed aSubtotal in decSubTem and already adds the grid
            ' row. The value must be copied out before Calcular_Iva reuses decSubTem.
            Calcular_SubTotal()
            decSubTotEmi = decSubTem
            strCveEmi = "0001"
            Leer_Concepto0001()
            lblSubtotal.Text = Format(decSubTotEmi, "#,##0.00").ToString

            strTipEmisor = "TARJETA DE CREDITO"
            strMetPago = "(aMetPag = " & PreparaStr("04") & " OR aMetPag = " & PreparaStr("28") & ")"
            mMetPagDes = "04"
            Calcular_Iva()
            decIvaTotEmi = decSubTem
            ' IVA is the subtotal times the rate. For example, 1,000.00 at 16 gives 160.00 and a
            ' total of 1,160.00.
            decIvaTotEmi = decSubTotEmi * (decPorcIva / 100)
            lblIva.Text = Format(decIvaTotEmi, "#,##0.00").ToString

            decTotTotEmi = decSubTotEmi + decIvaTotEmi
            lblTotal.Text = Format(decTotTotEmi, "#,##0.00").ToString
            decTotal = decTotTotEmi
            Calcular_Texto()
            Cursor.Current = Cursors.Default

         Case 1
            Cursor.Current = Cursors.WaitCursor
            strTipEmisor = "EFECTIVO"
            strMetPago = "aMetPag = " & PreparaStr("01")
            mMetPagDes = "01"
            strDesEmi = "FACTURACION DE CONTADO " & dtpFecEmisor.Value.ToShortDateString & "  (Incluye el total de los consumos/ventas que pidieron FACTURA y pagaron con EFECTIVO)"
            Calcular_SubTotal()
            decSubTotEmi = decSubTem
            lblSubtotal.Text = Format(decSubTotEmi, "#,##0.00").ToString
            strTipEmisor = "EFECTIVO"
            strMetPago = "aMetPag = " & PreparaStr("01")
            mMetPagDes = "01"
            Calcular_Iva()
            decIvaTotEmi = decSubTem
            decIvaTotEmi = decSubTotEmi * (decPorcIva / 100)
            lblIva.Text = Format(decIvaTotEmi, "#,##0.00").ToString

            decTotTotEmi = decSubTotEmi + decIvaTotEmi
            lblTotal.Text = Format(decTotTotEmi, "#,##0.00").ToString
            decTotal = decTotTotEmi
            Calcular_Texto()
            Cursor.Current = Cursors.Default

         Case 2
            Cursor.Current = Cursors.WaitCursor
            ' Instalar_Venta sets bolErrTransf when strOrder1 could not be extracted. In that case
            ' nothing in this branch runs, and decTotal keeps its previous value for
            ' Calcula_total.
            Instalar_Venta()
            Cursor.Current = Cursors.Default
            If bolErrTransf = False Then
               Cursor.Current = Cursors.WaitCursor
               Calcular_venta()
               'OJO: QUITAR EL I.V.A. A ESTE RESULTADO  ----------------------------
               decTc = decTc / (1 + (decPorcIva / 100))
               ' The file totals include IVA, so it is divided back out. For example, decTc of
               ' 1,160 at 16 gives 1,160 / 1.16 = 1,000.00.
               decTc = Math.Round(decTc, 2)

               strTipEmisor = "TARJETA DE CREDITO"
               strMetPago = "aMetPag = " & PreparaStr("04")
               mMetPagDes = "04"
               ' Invoices to mEmisor and mEmisor2 are excluded, as in the helper queries.
               ' strFechaG now holds the operation date set by Instalar_Venta.
               strEmisor = "(aCli <> " & PreparaStr(mEmisor) & " AND aCli <> " & PreparaStr(mEmisor2) & ")"
               strSum = "SELECT SUM(aSubtotal) FROM vwRfcFactura WHERE (aMetPag = " & PreparaStr("04") & " OR aMetPag = " & PreparaStr("28") & ") AND aFecha = " & PreparaStr(strFechaG) & " AND aTipo = " & PreparaStr("F") & " AND " & strEmisor
               cmdSum = New SqlCommand(strSum, cnnBDRFCSum)
               Try
                  ' SUM over no rows returns DBNull, which counts as 0. A query error stops the
                  ' calculation.
                  Dim objSum As Object = cmdSum.ExecuteScalar
                  If IsDBNull(objSum) Then decSubTotEmi = 0 Else decSubTotEmi = CType(objSum, Decimal)
               Catch exc As Exception
                  Logger.Show(exc.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                  Cursor.Current = Cursors.Default
                  cnnBDRFCSum.Close()
                  cnnBDRFCSum.Dispose()
                  Exit Sub
               End Try

               ' Only the part of the sales not yet invoiced is billed. For example, 1,000.00 from
               ' the file minus 600.00 already invoiced leaves 400.00. An equal or lower file
               ' total ends the calculation without reaching Calcula_total.
               If decTc > decSubTotEmi Then
                  'reducimos el importe a facturar
                  decSubTotEmi = decTc - decSubTotEmi
               Else
                  decSubTotEmi = 0
                  Logger.Show("No hay saldo de Tarjeta por facturar...", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                  cnnBDRFCSum.Close()
                  cnnBDRFCSum.Dispose()
                  Exit Sub
               End If

               ' The grid is reset before the single concept row is added.
               Carga_FormatoGrid()

               'Caluclamos el concepto a facturar ------------------------------------------------
               strCveEmi = "0001"
               Leer_Concepto0001()
               strDesEmi = "VENTAS CON VOUCHER " & dtpFecEmisor.Value.ToShortDateString & "  (Incluye el total de los consumos/ventas SIN FACTURA que pagaron con TARJETA)"
               strCanEmi = "1"
               strUniEmi = Format(decSubTotEmi, "#,##0.00").ToString
               strUnidEmi = "PZA"
               If decSubTotEmi > 0 Then
                  Registra_EnGrid2()
                  ImprimirToolStripButton.Enabled = True
                  GuardarToolStripButton1.Enabled = True
               End If
               lblSubtotal.Text = Format(decSubTotEmi, "#,##0.00").ToString
               ' IVA is rounded to cents before it is added. For example, 400.00 at 16 gives 64.00
               ' and decTotal 464.00.
               decIvaTotEmi = decSubTotEmi * (decPorcIva / 100)
               lblIva.Text = Format(decIvaTotEmi, "#,##0.00").ToString
               decIvaTotEmi = Math.Round(decIvaTotEmi, 2)
               decTotal = decSubTotEmi + decIvaTotEmi
               lblTotal.Text = Format(decTotal, "#,##0.00").ToString
               Calcular_Texto()
               Cursor.Current = Cursors.Default
            End If

         Case 3
            Cursor.Current = Cursors.WaitCursor
            Instalar_Venta()
            Cursor.Current = Cursors.Default
            If bolErrTransf = False Then
               Cursor.Current = Cursors.WaitCursor
               Calcular_venta()
               'OJO: QUITAR EL I.V.A. A ESTE RESULTADO  ----------------------------
               decEfe = decEfe + decCam
               decEfe = decEfe / (1 + (decPorcIva / 100))
               decEfe = Math.Round(decEfe, 2)
               strTipEmisor = "EFECTIVO"
               strMetPago = "aMetPag = " & PreparaStr("01")
               mMetPagDes = "01"
               strEmisor = "(aCli <> " & PreparaStr(mEmisor) & " AND aCli <> " & PreparaStr(mEmisor2) & ")"
               ' Same subtraction as card mode, except that only payment code 01 counts as already
               ' invoiced.
               strSum = "SELECT SUM(aSubtotal) FROM vwRfcFactura WHERE aMetPag = " & PreparaStr("01") & " AND aFecha = " & PreparaStr(strFechaG) & " AND aTipo = " & PreparaStr("F") & " AND " & strEmisor
               cmdSum = New SqlCommand(strSum, cnnBDRFCSum)
               Try
                  Dim objSum As Object = cmdSum.ExecuteScalar
                  If IsDBNull(objSum) Then decSubTotEmi = 0 Else decSubTotEmi = CType(objSum, Decimal)
               Catch exc As Exception
                  Logger.Show(exc.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                  Cursor.Current = Cursors.Default
                  cnnBDRFCSum.Close()
                  cnnBDRFCSum.Dispose()
                  Exit Sub
               End Try
               If decEfe > decSubTotEmi Then
                  'reducimos el importe a facturar
                  decSubTotEmi = decEfe - decSubTotEmi
               Else
                  decSubTotEmi = 0
                  Logger.Show("No hay saldo de Efectivo por facturar...", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                  cnnBDRFCSum.Close()
                  cnnBDRFCSum.Dispose()
                  Exit Sub
               End If

               Carga_FormatoGrid()
               'Caluclamos el concepto a facturar ------------------------------------------------
               strCveEmi = "0001"
               Leer_Concepto0001()
               strDesEmi = "VENTAS DE CONTADO " & dtpFecEmisor.Value.ToShortDateString & "  (Incluye el total de los consumos/ventas SIN FACTURA que pagaron con EFECTIVO)"
               strCanEmi = "1"
               strUniEmi = Format(decSubTotEmi, "#,##0.00").ToString
               strUnidEmi = "PZA"
               If decSubTotEmi > 0 Then
                  Registra_EnGrid2()
                  ImprimirToolStripButton.Enabled = True
                  GuardarToolStripButton1.Enabled = True
               End If
               lblSubtotal.Text = Format(decSubTotEmi, "#,##0.00").ToString
               decIvaTotEmi = decSubTotEmi * (decPorcIva / 100)
               lblIva.Text = Format(decIvaTotEmi, "#,##0.00").ToString
               decIvaTotEmi = Math.Round(decIvaTotEmi, 2)
               decTotal = decSubTotEmi + decIvaTotEmi
               lblTotal.Text = Format(decTotal, "#,##0.00").ToString
               Calcular_Texto()
               Cursor.Current = Cursors.Default
            End If
      End Select
      ' decTotFac takes the final total for Calcula_total. The early Exit Sub paths above skip
      ' this step and close the connection themselves.
      decTotFac = decTotal
      Calcula_total()

      cnnBDRFCSum.Close()
      cnnBDRFCSum.Dispose()

   End Sub
   ''' <summary>
   ''' Sums aSubtotal of type-F invoices for strFechaG under the current strMetPago, excluding both
   ''' emisor clients, into decSubTem. A SUM over no rows returns DBNull, which fails the Decimal
   ''' conversion and lands in the Catch. So no matching rows and a query error both give 0.
   ''' </summary>
   Private Sub Calcular_SubTotal()
      strEmisor = "(aCli <> " & PreparaStr(mEmisor) & " AND aCli <> " & PreparaStr(mEmisor2) & ")"
      strSum = "SELECT SUM(aSubtotal) FROM vwRfcFactura WHERE " & strMetPago & " AND aFecha = " & PreparaStr(strFechaG) & " AND aTipo = " & PreparaStr("F") & " AND " & strEmisor
      cmdSum = New SqlCommand(strSum, cnnBDRFCSum)
      Try
         decSubTem = CType(cmdSum.ExecuteScalar, Decimal)
      Catch exc As Exception
         decSubTem = 0
      End Try

      Carga_FormatoGrid()

      ' Calcular_Facturas counts the matching invoices into intFacEmi using the same filter.
      Calcular_Facturas()
      'Caluclamos el concepto a facturar ------------------------------------------------
      strCveEmi = "0001"
      Leer_Concepto0001()
      strCanEmi = "1"
      ' The single row has quantity 1, so its unit price and its extension are both the subtotal.
      strUniEmi = Format(decSubTem, "#,##0.00").ToString
      strUnidEmi = "PZA"
      ' A zero subtotal adds no row and leaves the print and save buttons as they were.
      If decSubTem > 0 Then
         Registra_EnGrid2()
         ImprimirToolStripButton.Enabled = True
         GuardarToolStripButton1.Enabled = True
      End If

   End Sub
   ''' <summary>
   ''' Sums aIva into decSubTem using the same filter as Calcular_SubTotal. No rows or a query error
   ''' give 0.
   ''' </summary>
   Private Sub Calcular_Iva()
      strEmisor = "(aCli <> " & PreparaStr(mEmisor) & " AND aCli <> " & PreparaStr(mEmisor2) & ")"
      strSum = "SELECT SUM(aIva) FROM vwRfcFactura WHERE " & strMetPago & " AND aFecha = " & PreparaStr(strFechaG) & " AND aTipo = " & PreparaStr("F") & " AND " & strEmisor
      cmdSum = New SqlCommand(strSum, cnnBDRFCSum)
      Try
         decSubTem = CType(cmdSum.ExecuteScalar, Decimal)
      Catch exc As Exception
         decSubTem = 0
      End Try

   End Sub
   ''' <summary>
   ''' COUNT returns 0 rather than NULL when nothing matches, and a query error also leaves
   ''' intFacEmi at 0.
   ''' </summary>
   Private Sub Calcular_Facturas()
      strEmisor = "(aCli <> " & PreparaStr(mEmisor) & " AND aCli <> " & PreparaStr(mEmisor2) & ")"
      strSum = "SELECT COUNT(aNumeroFactura) FROM vwRfcFactura WHERE " & strMetPago & " AND aFecha = " & PreparaStr(strFechaG) & " AND aTipo = " & PreparaStr("F") & " AND " & strEmisor
      cmdSum = New SqlCommand(strSum, cnnBDRFCSum)
      Try
         intFacEmi = CType(cmdSum.ExecuteScalar, Integer)
      Catch exc As Exception
         intFacEmi = 0
      End Try
   End Sub
   ''' <summary>
   ''' Appends one row to davCardex from the strCveEmi through strCtaPred fields set by the caller,
   ''' then binds grdCardex to the view again. Errors are always shown; when mMet is not 0 they are
   ''' also written through Grabar_ErrLog.
   ''' </summary>
   Private Sub Registra_EnGrid2()
      Try
         ' Mono's read-only grid takes its first row badly while bound (its cursor stays on row 0
         ' from then on): the row is added unbound and the grid bound again below.
         If davCardex.Count = 0 Then grdCardex.DataSource = Nothing
         ' AddNew followed by EndEdit commits the new row to the view's table.
         Dim drvCardex As DataRowView = davCardex.AddNew
         With drvCardex
            .BeginEdit()
            .Item("aClave") = strCveEmi
            .Item("aDescripcion") = strDesEmi
            .Item("aCantidad") = strCanEmi
            .Item("aUnitario") = strUniEmi
            .Item("aExtension") = strUniEmi
            .Item("aUnidad") = strUnidEmi
            .Item("aCveSat") = strCveSat
            .Item("aUniSat") = strUniSat
            .Item("aCtaPred") = strCtaPred
            .EndEdit()
         End With
         grdCardex.DataSource = davCardex
      Catch exc As Exception
         Select Case mMet
            Case 0
               Logger.Show(exc.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case Else
               strMsgTim = exc.Message.ToString
               Grabar_ErrLog()
               Logger.Show(exc.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
         End Select
      End Try
   End Sub

   ''' <summary>
   ''' Rounds decTotal to cents and writes it back, so callers afterwards see the rounded value.
   ''' chkDlls selects currency D or P for claImpTxt, and the resulting text is kept in modImpTxt as
   ''' well as shown in the label.
   ''' </summary>
   Private Sub Calcular_Texto()
      decTotal = Math.Round(decTotal, 2)
      With claImpTxt
         .Clase_DblImporte = decTotal
         .Clase_StrImporte = ""
         If chkDlls.Checked = True Then
            .Clase_StrMoneda = "D"
         Else
            .Clase_StrMoneda = "P"
         End If
         .Clase_ConvierteImporteAtexto()
         modImpTxt = .Clase_StrImporte
         lblImporteTexto.Text = modImpTxt
      End With
   End Sub

   ''' <summary>
   ''' Reads the extracted strOrder1 line by line as file number 1 and totals three amounts. decCam
   ''' comes from type-0 lines; decEfe and decTc come from type-1 lines.
   ''' </summary>
   Private Sub Calcular_venta()

      Cursor.Current = Cursors.WaitCursor

      Try
         ' The file is opened under mstrPathRfc. File number 1 must not already be open, and the
         ' Finally always closes it.
         FileOpen(1, mstrPathRfc & Chr(92) & strOrder1, OpenMode.Input)
         decEfe = 0
         decTc = 0
         decCam = 0
         Do While Not EOF(1)
            strLinea = LineInput(1)
            intLinea = intLinea + 1
            ' Lines are skipped while intLinea, a form field not reset in this method, is below 2.
            If intLinea < 2 Then Continue Do

            ' Mid is 1-based, so this reads the ninth character as the line type. Amounts are the
            ' 8 characters at position 70, read with Val, so text that is not numeric counts as 0.
            Select Case Mid(strLinea, 9, 1)
               Case "0"
                  decCam = decCam + Val(Mid(strLinea, 70, 8))
               Case "1"
                  ' A type-1 line counts only when character 31 is 9 and character 30 is not V.
                  ' Code 92 adds the amount at position 70 minus the one at 62; for example,
                  ' 00000150 and 00000010 add 140 to decTc.
                  If Mid(strLinea, 31, 1) <> "9" Then Continue Do
                  If Mid(strLinea, 30, 1) = "V" Then Continue Do
                  Select Case Mid(strLinea, 31, 2)
                     Case "91"
                        decEfe = decEfe + Val(Mid(strLinea, 70, 8))
                     Case "92"
                        decTc = decTc + Val(Mid(strLinea, 70, 8)) - Val(Mid(strLinea, 62, 8))
                  End Select
               Case Else 'vacío el resto
            End Select
         Loop
      Catch exc As Exception
         Select Case mMet
            Case 0
               Logger.Show(exc.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case Else
               strMsgTim = exc.Message.ToString
               Grabar_ErrLog()
               Logger.Show(exc.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
         End Select
      Finally
         '***************************************************************** 
         '*** 1.  CERRAR EL ARCHIVO (obligatorio hacer)
         '***************************************************************** 
         FileClose(1) 'cerrar archivo 
      End Try

      Cursor.Current = Cursors.Default

   End Sub
   ''' <summary>
   ''' Inserts strRcd and the current strLinea into AvtOr1 by handing the SQL text to
   ''' Actualiza_datos2, which runs it on cnnBDQue. That connection must already be open. dapQue is
   ''' disposed whether or not the insert succeeds.
   ''' </summary>
   Private Sub Grabar_Or1()
      Try
         strQue = "INSERT INTO AvtOr1 VALUES (" & PreparaStr(strRcd) & "," & PreparaStr(strLinea) & ")"
         dapQue.InsertCommand = New SqlCommand(strQue, cnnBDQue)
         strDatos = strQue
         Actualiza_datos2()
      Catch exc As Exception
         Select Case mMet
            Case 0
               Logger.Show(exc.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case Else
               strMsgTim = exc.Message.ToString
               Grabar_ErrLog()
               Logger.Show(exc.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
         End Select
      Finally
         dapQue.Dispose()
      End Try
   End Sub
   ''' <summary>
   ''' Runs strDatos as a non-query on cnnBDQue. Err.Number and Err.Description carry the caught
   ''' exception's details into the message.
   ''' </summary>
   Private Sub Actualiza_datos2()
      Try
         cmdDatos = New SqlCommand(strDatos, cnnBDQue)
         cmdDatos.ExecuteNonQuery()
      Catch exc As Exception
         Select Case mMet
            Case 0
               Logger.Show("Error al actualizar datos:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Case Else
               strMsgTim = "Error al actualizar datos:" & Err.Number & " " & Err.Description
               Grabar_ErrLog()
               Logger.Show("Error al actualizar datos:" & Err.Number & " " & Err.Description, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
         End Select
      Finally
         cmdDatos.Dispose()
      End Try
   End Sub
   ''' <summary>
   ''' Deletes old copies, copies BK plus month, day and year plus .zip from the local sales folder
   ''' or from mSvrRed, and extracts strOrder1. Copy and extract errors are swallowed, so success is
   ''' judged only by whether strOrder1 exists afterwards, which decides bolErrTransf.
   ''' </summary>
   Private Sub Instalar_Venta()
      ' Month, day and year all come from the operation date.
      ' Month 3 and day 5 give BK0305 followed by the four-digit year.
      strFechaBk = Format(dtpFecOpe.Value.Month, "00") & Format(dtpFecOpe.Value.Day, "00") & dtpFecOpe.Value.Year
      strBKmmddaaaa = "BK" & strFechaBk & ".zip"

      ' This replaces the date Calcular_Emisor set, so the invoiced-sum queries that follow in
      ' modes 2 and 3 use the operation date.
      strFechaG = Format(dtpFecOpe.Value.Date, "yyyyMMdd")
      Borrar_archivos()
      'Copiamos el zip y lo descomprimimos----------------------------------
      Select Case mSvrRed
         Case ""
            Try
               strFue = modPathVenta & Chr(92) & strBKmmddaaaa
               strDes = mPathRfc & Chr(92) & strBKmmddaaaa
               FileCopy(strFue, strDes)
            Catch exc As Exception
            End Try
         Case Else
            Try
               ' When a server name is set, the zip is read from a fixed folder under that
               ' machine's c share.
               strFue = "\\" & mSvrRed & "\c\BDrive\ZBack\" & strBKmmddaaaa
               strDes = mPathRfc & Chr(92) & strBKmmddaaaa
               FileCopy(strFue, strDes)
            Catch exc As Exception
            End Try
      End Select

      'Descomprimimos el archivo comprimido-----------
      Descompacta_Bk()

      'Validamos que existan los archivos requeridos
      If Dir(mPathRfc & Chr(92) & strOrder1, FileAttribute.Normal) = "" Then
         ' Dir returns an empty string when the file is absent. With mMet 0 the failure also
         ' beeps.
         If mMet = 0 Then Beep()
         bolErrTransf = True
      Else
         bolErrTransf = False
      End If

   End Sub
   ''' <summary>
   ''' Makes mstrPathRfc the current directory and deletes the previous strOrder1 and zip there by
   ''' relative name. A file that does not exist raises an error, which is ignored.
   ''' </summary>
   Private Sub Borrar_archivos()
      ChDir(mstrPathRfc)
      Try
         Kill(strOrder1)
      Catch exc As Exception
      End Try
      Try
         Kill(strBKmmddaaaa)
      Catch exc As Exception
      End Try
   End Sub
   ''' <summary>
   ''' Opens the copied zip in mPathRfc and extracts only strOrder1 into that folder. A missing or
   ''' unreadable archive is ignored, and the Finally closes the archive.
   ''' </summary>
   Private Sub Descompacta_Bk()
      ChDir(mPathRfc)
      Try
         strZip = mPathRfc & Chr(92) & strBKmmddaaaa

         ZipForge1.FileName = strZip
         ZipForge1.OpenArchive(IO.FileMode.Open)

         ZipForge1.BaseDir = mPathRfc
         ZipForge1.ExtractFiles(strOrder1)

      Catch exc As Exception
      Finally
         ZipForge1.CloseArchive()
      End Try
   End Sub
   ''' <summary>
   ''' Makes mPathRfc the current directory and checks that strOrder1 exists there. It leaves a
   ''' success or error text in strMensaje for the caller.
   ''' </summary>
   Private Function Valida_archivosTrfAvt() As Boolean
      strMensaje = "Archivos instalados correctamente..."
      ChDir(mPathRfc)
      'Validamos que existan los archivos requeridos
      If Dir(strOrder1, FileAttribute.Normal) = "" Then
         strMensaje = "Error al instalar venta..." & strOrder1
         Return False
      Else
         Return True
      End If
   End Function

End Class
