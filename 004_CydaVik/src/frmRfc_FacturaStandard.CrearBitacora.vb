' Writes a comma-separated log of per-item invoice amounts with a final totals row, loads open
' credit accounts from the point-of-sale database, passes folio data to the receivables tables,
' and reads the newest sale and item rows from the sales database. Crear_Bitacora opens file
' number 1, resets the running totals, formats each davCardex row into shared string fields and
' calls Registrar_Linea, which pads and prints those fields, so Registrar_Linea relies on file 1
' being open and the fields being set. Leer_FacturasCredito and LeerCtaBdPdvVentas replace
' form-level DataViews (davPdv, davCtaP), while LeerCdxBdPdvVentas returns a new DataTable.
' Actualizar_FolioEnCxc reads client data and flags from mVecRfc and hands them to two receivables
' routines.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Imports System.Collections.Generic

Imports System.Net.Mail
Imports System.Security.Cryptography
Imports System.Security
Imports CrystalDecisions.ReportSource
Imports ControlTextBoxEntero
Imports ControlTextBoxDecimal
Imports ControlTextBoxStringNup


Imports System.Data
Imports System.Data.Common


Partial Public Class frmRfc_FacturaStandard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the log file from scratch each time: deletes the old file, writes a header, writes
    ''' one line per davCardex row, then writes one line of column sums.
    ''' </summary>
    Private Sub Crear_Bitacora()
        Try
            ' Kill throws when the file doesn't exist, for example on the first run; the empty
            ' Catch lets that case continue.
            Kill(strArch)
        Catch ex As Exception
        End Try
        ' The file number is fixed at 1 and Registrar_Linea prints to that same number, so the
        ' file must stay open until both row loops and the totals line are written.
        ' OpenMode.Output creates the file or truncates it.
        FileOpen(1, strArch, OpenMode.Output)
        Try
            ' The column order here matches the order Registrar_Linea writes: the row key sits
            ' under Folio and the extension amount sits under Subtotal.
            strLinea = "Folio, Subtotal, Dsc, Ieps, Iva, Total, Base0, Base8, base16"
        Catch ex As Exception
        End Try
        Try
            Print(1, strLinea)
        Catch ex As Exception
        End Try
        ' Print doesn't end the line, so PrintLine with no items adds the line break after the
        ' header.
        PrintLine(1)

#Region "*** Montos para cadena original "" ***"
        ' These totals are form fields that keep their values between calls, so they are zeroed
        ' before each new log is built.
        mIva = 0
        mdecIeps = 0
        decExtX = 0
        decSubX = 0
        decIepsX = 0
        decIvaX = 0
        decBas0X = 0
        decBas8X = 0
        decBas16X = 0
        decTotX = 0
        decDscX = 0
#End Region

        ' Each column read has its own Try, so a missing column or a value that can't be converted
        ' gives 0 (or an empty key). The row is still logged.
        For intI = 0 To davCardex.Count - 1
            Try
                strCve = davCardex(intI).Item("aClave")
            Catch ex As Exception
                strCve = ""
            End Try

            Select Case strCve
                Case "003228", "003279"
                    strCve = strCve
            End Select

            Try
                decExt = davCardex(intI).Item("aExtension")
            Catch ex As Exception
                decExt = 0
            End Try

            ' "###.0000" always shows four decimals but drops the leading zero: 1234.5 becomes
            ' "1234.5000", 0.5 becomes ".5000" and 0 becomes ".0000".
            strExt = Format(decExt, "###.0000").ToString

            Try
                decIeps = davCardex(intI).Item("aIepsNet")
            Catch ex As Exception
                decIeps = 0
            End Try

            strIeps = Format(decIeps, "###.0000").ToString

            Try
                decIva = davCardex(intI).Item("aIva")
            Catch ex As Exception
                decIva = 0
            End Try

            Try
                decDsc = davCardex(intI).Item("aDscNet")
            Catch ex As Exception
                decDsc = 0
            End Try

            strDsc = Format(decDsc, "###.0000").ToString

            Try
                decBas16 = davCardex(intI).Item("aBas16")
            Catch ex As Exception
                decBas16 = 0
            End Try

            strBas16 = Format(decBas16, "###.0000").ToString

            Try
                decBas8 = davCardex(intI).Item("aBas8")
            Catch ex As Exception
                decBas8 = 0
            End Try

            strBas8 = Format(decBas8, "###.0000").ToString
            Try
                decBas0 = davCardex(intI).Item("aBas0")
            Catch ex As Exception
                decBas0 = 0
            End Try

            strBas0 = Format(decBas0, "###.0000").ToString

            ' IVA is recalculated from the taxable bases and the aIva value read above is
            ' discarded. For example, Bas16 = 100 and Bas8 = 50 gives 16 + 4 = 20. The zero-rate
            ' base adds nothing.
            decIva = Convert.ToDouble(decBas16) * 0.16 + Convert.ToDouble(decBas8) * 0.08

            strIeps = Format(decIeps, "###.0000").ToString
            strIva = Format(decIva, "###.0000").ToString

            '*** Montos para cadena original ***'
            mIva = mIva + decIva
            ' mIva and mdecIeps add up the same per-row IVA and IEPS amounts as decIvaX and
            ' decIepsX below. They are zeroed together with those totals at the start.
            mdecIeps = mdecIeps + decIeps
            '*** Montos para cadena original ***'
            Try
                ' Worked example: extension 100, discount 10, Bas16 90 (IVA 14.4), IEPS 0 gives
                ' 100 - 10 + 14.4 + 0 = 104.4. Any failure in the arithmetic leaves 0.
                decTot = decExt - decDsc + decIva + decIeps
            Catch ex As Exception
                decTot = 0
            End Try

            strTot = Format(decTot, "###.0000").ToString
            ' Registrar_Linea reads strCve and the str* fields that were just set for this row.
            Registrar_Linea()

            '*** Montos para cadena original "" ***'
            decExtX = decExtX + decExt
            ' The subtotal sum takes the same extension value as decExtX, so the two totals stay
            ' equal.
            decSubX = decSubX + decExt
            decIepsX = decIepsX + decIeps
            decIvaX = decIvaX + decIva
            decBas0X = decBas0X + decBas0
            decBas8X = decBas8X + decBas8
            decBas16X = decBas16X + decBas16
            decTotX = decTotX + decTot
            decDscX = decDscX + decDsc
        Next

        '*** Ultimo renglon ***'

        strCve = ""
        ' For the totals line the key is blank, so the first column is six spaces. The remaining
        ' columns carry the sums in the same order as the item lines.
        strExt = Format(decExtX, "###.0000").ToString
        strDsc = Format(decDscX, "###.0000").ToString
        strIeps = Format(decIepsX, "###.0000").ToString
        strIva = Format(decIvaX, "###.0000").ToString
        strTot = Format(decTotX, "###.0000").ToString

        strBas0 = Format(decBas0X, "###.0000").ToString
        strBas8 = Format(decBas8X, "###.0000").ToString
        strBas16 = Format(decBas16X, "###.0000").ToString

        Registrar_Linea()
        FileClose(1)
    End Sub

    ''' <summary>
    ''' Builds one fixed-width line. The key is right-aligned to 6 characters and each amount is
    ''' right-aligned to 15 by prefixing 15 minus its length in spaces, with ", " between columns.
    ''' For example, ".5000" (5 characters) gets 10 spaces.
    ''' </summary>
    Private Sub Registrar_Linea()
        strLinea = ""
        ' StrDup throws when its count is negative, which happens for an amount string longer than
        ' 15 characters. The Catch then leaves strLinea holding only the columns built so far, and
        ' that partial line is still printed.
        Try
            ' PadLeft adds spaces on the left up to 6 characters and leaves longer keys unchanged.
            strLinea = strLinea & strCve.PadLeft(6, " ") & ", "
            strLinea = strLinea & StrDup(15 - Len(strExt), " ") & strExt & ", "
            strLinea = strLinea & StrDup(15 - Len(strDsc), " ") & strDsc & ", "
            strLinea = strLinea & StrDup(15 - Len(strIeps), " ") & strIeps & ", "
            strLinea = strLinea & StrDup(15 - Len(strIva), " ") & strIva & ", "
            strLinea = strLinea & StrDup(15 - Len(strTot), " ") & strTot & ", "

            strLinea = strLinea & StrDup(15 - Len(strBas0), " ") & strBas0 & ", "
            strLinea = strLinea & StrDup(15 - Len(strBas8), " ") & strBas8 & ", "
            strLinea = strLinea & StrDup(15 - Len(strBas16), " ") & strBas16

        Catch ex As Exception
        End Try
        Try
            Print(1, strLinea)
        Catch ex As Exception
        End Try
        ' Ends the line, because Print wrote no line break.
        PrintLine(1)
    End Sub

    Private Sub PicLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' The default button is No, so pressing Enter doesn't start the load. The comparison with
        ' MsgBoxResult.Yes works because DialogResult.Yes and MsgBoxResult.Yes have the same
        ' numeric value.
        respuesta = MessageBox.Show("Desea elaborar todas las facturas de crédito ?" & Chr(13) & Chr(13) & "Confirmar...", "Facturas de crédito.", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
        If respuesta = MsgBoxResult.Yes Then
            Leer_FacturasCredito()

        End If
    End Sub

    ''' <summary>
    ''' Reads the open credit accounts from the vwCta view into davPdv. The filter keeps rows with
    ''' aStaAbi '1' and positive a93 and aCli, and drops the four aFolTxt movement types listed.
    ''' </summary>
    Private Sub Leer_FacturasCredito()
        Try
            Try
                strBDPdv = "BDPdv"
                ' Always targets the BDPdv catalog on the mInstPdv instance. The credentials come
                ' from form/module state.
                modstrcnnBDPdv = "Data Source=" & mInstPdv & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & strBDPdv & ";POOLING=FALSE"

                ' POOLING=FALSE makes each Open create a new physical connection. The 5-second
                ' timeout limits the wait when the instance can't be reached.
                cnnBDPdv.ConnectionString = modstrcnnBDPdv & ";Connect Timeout=5"
                cnnBDPdv.Open()

                strPdv = "SELECT * FROM vwCta WHERE aStaAbi = '1' AND NOT (aFolTxt = 'SalEfe' OR aFolTxt = 'EntEfe' OR aFolTxt = 'Antici' OR aFolTxt = 'Cancele') AND a93 > '0' AND aCli > '0'"
                dapPdv.SelectCommand = New SqlCommand(strPdv, cnnBDPdv)
                dasPdv = New DataSet
                ' The table is named "tabPdv" so it can be fetched by name on the next lines.
                dapPdv.Fill(dasPdv, "tabPdv")
                datPdv = dasPdv.Tables("tabPdv")
                ' The view stays in davPdv. If the query fails, the error is shown and
                ' davPdv is left unchanged.
                If Not (dasPdv Is Nothing) Then
                    davPdv = New DataView
                    davPdv = dasPdv.Tables("tabPdv").DefaultView
                End If

            Catch ex As Exception
                Logger.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        Finally
            ' Disposing the adapter and DataSet here doesn't clear the filled table, so davPdv
            ' still holds the rows after the method returns.
            dapPdv.Dispose()
            dasPdv.Dispose()

            cnnBDPdv.Close()
            cnnBDPdv.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Collects the client data for the code in txtCli and computes the classification and dates,
    ''' then updates the receivables tables in two steps: first under the plain note folio, then
    ''' under the document folio.
    ''' </summary>
    Private Sub Actualizar_FolioEnCxc()

        Dim dclienteCx As DatosClienteOpe = DirectCast(Leer_DatosClienteCxC(txtCli.Text.Trim()), DatosClienteOpe)

        Const clasif As Integer = 1

        Dim strNombreCliente As String = dclienteCx.NombreCliente

        Dim strfolioNota As String = Me.strFolio
        ' The document folio is the note folio with "01" appended, so "A123" becomes "A12301".
        Dim strfolio As String = (Me.strFolio & "01")
        Dim intFolioRef As Integer = intFolio
        Dim intDias As Integer = dclienteCx.Dias
        Dim strAgente As String = dclienteCx.Agente
        Dim strNombreAgente As String = dclienteCx.NombreAgente

#Region "Validación de factura Des-naturalizada"
        'Los días de alta de facturas, nota de creedito o pago 
        Dim dtFseLimit As Date = Date.Now.Date
        'Variable para guardar un periodo de tiempo en días, afecta la fehca de versión y vencimientoi
        Dim intDatosDias As Integer = 30
        'Variable local para definir o no el periodo de tiempo 
        Dim bolActivar30Dias As Boolean = False
        Dim bolActivaPagadas As Boolean = False
        Dim intClasific As Integer = 1
        ' The due date is today plus the client's credit days. With Dias = 30 it falls 30 days
        ' after today.
        Dim dtFechaCita As Date = Date.Now.Date.AddDays(intDias)
        '/* POLITICA BACK - Barcode 1.2 - 2025-08-12
        ' Se aplica validación por proceso
        bolActivar30Dias = False
        bolActivaPagadas = False
        ' Mid is 1-based and returns an empty string when mVecRfc is shorter than the position, so
        ' a short vector leaves both flags False.
        If Mid(mVecRfc, 65, 1) = "1" Then bolActivar30Dias = True
        If Mid(mVecRfc, 66, 1) = "1" Then bolActivaPagadas = True


        intClasific = 1
        ' Maps the two flags to a classification: neither gives 1, only position 65 gives 2, only
        ' position 66 gives 3, and both give 4.
        If bolActivar30Dias = True And bolActivaPagadas = True Then
            intClasific = 4
        ElseIf bolActivar30Dias = True And bolActivaPagadas = False Then
            intClasific = 2
        ElseIf bolActivar30Dias = False And bolActivaPagadas = True Then
            intClasific = 3
        Else
            intClasific = 1
        End If

        ' validacion de nombre del cliente
        If (Mid(mVecRfc, 70, 1) = "1") And mbol5000 Then
            ' When position 70 of mVecRfc is "1" and mbol5000 is True, the agent code and client
            ' name are passed on as Nothing. The agent name is still passed.
            strAgente = Nothing
            strNombreCliente = Nothing
        End If
#End Region

        ' The order matters: the note-folio call gets the client name, reference folio, today's
        ' date and the due date, and the "01" folio call then gets the agent data and mFeSer with
        ' the same classification.
        ActualizarTablasCxCDocCdx(strfolioNota, strNombreCliente, intFolioRef, dtFseLimit, dtFechaCita, intClasific)
        ActualizarOInsertarCxcDox(strfolio, strAgente, strNombreAgente, mFeSer, intFolioRef, intClasific)

    End Sub

    ''' <summary>
    ''' Single-connection form of the receivables update. When position 65 of mVecRfc is "1", one
    ''' SQL batch sets the reference folio and resets the operation and due dates in both CxcDoc and
    ''' CxcCdx. Otherwise only CxcDoc's reference is set.
    ''' </summary>
    Private Sub Actualizar_FolioEnCxc_Old()
        Try
            Dim intDiasVenc As Integer
            Dim strFecOpe As String
            Dim strFecVen As String

            bolExisteFolio = False
            cnnBDCxc.ConnectionString = modstrcnnBDCxc & ";Connect Timeout=5"
            cnnBDCxc.Open()

#Region "Validación de factura Des-naturalizada"
            'Los días de alta de facturas, nota de creedito o pago 
            'Variable para guardar un periodo de tiempo en días, afecta la fehca de versión y vencimientoi
            'Variable local para definir o no el periodo de tiempo 
            If Mid(mVecRfc, 65, 1) = "1" Then
                intDiasVenc = Leer_DiasVencClientesCxC(txtCli.Text.Trim())
                ' Date.Now.Date has no time part, so both strings always end in " 00:00:00". The
                ' due date adds the client's credit days read from receivables.
                strFecOpe = Date.Now.Date.ToString("yyyyMMdd HH:mm:ss")
                strFecVen = Date.Now.Date.AddDays(intDiasVenc).ToString("yyyyMMdd HH:mm:ss")

                ' /* POLITICA BACK - Barcode 1.1 - 2025-08-09
                '    Correccion: Se genera Acualización de Fechas de Venta y emisión
                strCxc = " UPDATE CxcDoc SET CxcDoc_Ref = " & PreparaStr(CStr(intFolio)) & ", " &
                                                 "  CxcDoc_Fec = " & PreparaStr(strFecOpe) & ", " &
                                                 "  CxcDoc_Ven = " & PreparaStr(strFecVen) &
                                            "  WHERE CxcDoc_Doc = " & PreparaStr(strFolio) & ";" &
                         " UPDATE CxcCdx SET CxcCdx_Fec = " & PreparaStr(strFecOpe) & ", " &
                                                 "  CxcCdx_Ven = " & PreparaStr(strFecVen) &
                                            "  WHERE CxcCdx_Doc = " & PreparaStr(strFolio) & ";"
            Else
                ' se condiciona la actulización de las tablas de Cobraza Generar Insert 
                strCxc = "UPDATE CxcDoc SET CxcDoc_Ref = " & PreparaStr(CStr(intFolio)) & " WHERE CxcDoc_Doc = " & PreparaStr(strFolio)
            End If
#End Region

            dapCxc.UpdateCommand = New SqlCommand(strCxc, cnnBDCxc)

            cmdCxc = New SqlCommand(strCxc, cnnBDCxc)
            ' Both UPDATE statements in the batch run in one ExecuteNonQuery call. Any error is
            ' shown through Logger.Show.
            cmdCxc.ExecuteNonQuery()

        Catch ex As Exception
            Logger.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdCxc.Dispose()
            dapCxc.Dispose()

            cnnBDCxc.Close()
            cnnBDCxc.Dispose()
        End Try
    End Sub

    Private Sub cmbLoc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLoc.SelectedIndexChanged
        ' mLoc always follows the item currently selected in cmbLoc.
        mLoc = cmbLoc.SelectedItem
    End Sub

#Region "Obtner de la BD Pdv_Ventas MasReciente "

    ''' <summary>
    ''' Loads the latest sale row for each requested folio into davCtaP. The folio list is joined as
    ''' plain integers, for example {10, 12} becomes "10,12". An empty list produces "IN ()", which
    ''' the server rejects, so bolError ends up True.
    ''' </summary>
    Private Sub LeerCtaBdPdvVentas(fol As List(Of Integer))
        Dim strNumfol As String = String.Join(",", fol.Select(Function(t) CStr(t)).ToArray())

        Dim strCtaP As String = "SELECT PdvCta.PdvCta_Con AS aCon, PdvCta.PdvCta_Hor AS aHor, PdvCta.PdvCta_Fec AS aFec, PdvCta.PdvCta_Pos AS aPos, PdvCta.PdvCta_Cta AS aCta, PdvCta.PdvCta_Per AS aPer, PdvCta.PdvCta_Not AS aNot, PdvCta.PdvCta_Abr AS aAbr, PdvCta.PdvCta_Cla AS aCla, PdvCta.PdvCta_Cli AS aCli, PdvCta.PdvCta_Sub AS aSub, PdvCta.PdvCta_Iva AS aIva, PdvCta.PdvCta_Cre AS aCre, PdvCta.PdvCta_Cam AS aCam, PdvCta.PdvCta_Caj AS aCaj, PdvCta.PdvCta_Fol AS aFol, PdvCta.PdvCta_Loc AS aLoc, PdvCta.PdvCta_Hrc AS aHrc, PdvCta.PdvCta_Sta AS aStaCta, PdvEmp.PdvEmp_NomL AS aNomL, PdvEmp.PdvEmp_NomC AS aNomC, PdvEmp.PdvEmp_Sta AS aStaEmp, PdvCta.PdvCta_Env AS aEnv, PdvCta.PdvCta_NomCta AS aNomCta, '-' AS aMinEsp, PdvCta.PdvCta_NumImp AS aNumImp, PdvCta.PdvCta_TipVxt AS aTipVxt, PdvCta.PdvCta_StaAbi AS aStaAbi, PdvCta.PdvCta_FolTxt AS aFolTxt, PdvCta.PdvCta_Dia AS aDia, PdvCta.PdvCta_Pro AS aPro, PdvCta.PdvCta_p91 AS a91, PdvCta.PdvCta_p92 AS a92, PdvCta.PdvCta_p93 AS a93, PdvCta.PdvCta_p94 AS a94, PdvCta.PdvCta_p95 AS a95, PdvCta.PdvCta_p96 AS a96, PdvCta.PdvCta_p97 AS a97, PdvCta.PdvCta_p98 AS a98, PdvCta.PdvCta_p99 AS a99, PdvCta.PdvCta_Sub + PdvCta.PdvCta_Iva AS aVtaTot, PdvCta.PdvCta_Sub + PdvCta.PdvCta_Iva - PdvCta.PdvCta_p94 AS aVtaNet, PdvCta.PdvCta_p91 + PdvCta.PdvCta_Cam AS aEfeNet, PdvCta.PdvCta_Tip AS aTip, PdvTpo.PdvTpo_Des AS aDesTip, PdvCta.PdvCta_Hom AS aHom, PdvCta.PdvCta_Per - PdvCta.PdvCta_Hom AS aMuj, PdvCta.PdvCta_Fwd AS aFwd, PdvCta.PdvCta_Nota AS aNota, PdvCta.PdvCta_StaEsEfe AS aStaEsEfe, PdvCta.PdvCta_NumPro AS aNumPro, PdvCta.PdvCta_SubCalc AS aSubCalc, PdvCta.PdvCta_IvaCalc AS aIvaCalc, PdvEmp.PdvEmp_Aut AS aAut, PdvCta.PdvCta_IepsCalc AS aIepsCalc, PdvCta.PdvCta_DscCalc AS aDscCalc, PdvCta.PdvCta_FechaVenta AS aFecVta FROM     PdvCta INNER JOIN PdvTpo ON PdvCta.PdvCta_Tip = PdvTpo.PdvTpo_Cve LEFT OUTER JOIN PdvEmp ON PdvCta.PdvCta_Abr = PdvEmp.PdvEmp_Cve WHERE   PdvCta.PdvCta_Fol in (" & strNumfol & ") ORDER BY PdvCta.PdvCta_Fol ASC;"


        ' ROW_NUMBER restarts for each folio and numbers rows from the newest PdvCta_Fechaventa,
        ' so rn = 1 keeps one row per folio. For example, if folio 10 has two sales, only the
        ' later one is returned.
        strCtaP = "WITH MasRecientes AS (     SELECT         PdvCta.PdvCta_Con AS aCon,         PdvCta.PdvCta_Hor AS aHor,         PdvCta.PdvCta_Fec AS aFec,         PdvCta.PdvCta_Pos AS aPos,         PdvCta.PdvCta_Cta AS aCta,         PdvCta.PdvCta_Per AS aPer,         PdvCta.PdvCta_Not AS aNot,         PdvCta.PdvCta_Abr AS aAbr,         PdvCta.PdvCta_Cla AS aCla,         PdvCta.PdvCta_Cli AS aCli,         PdvCta.PdvCta_Sub AS aSub,         PdvCta.PdvCta_Iva AS aIva,         PdvCta.PdvCta_Cre AS aCre,         PdvCta.PdvCta_Cam AS aCam,         PdvCta.PdvCta_Caj AS aCaj,         PdvCta.PdvCta_Fol AS aFol,         PdvCta.PdvCta_Loc AS aLoc,         PdvCta.PdvCta_Hrc AS aHrc,         PdvCta.PdvCta_Sta AS aStaCta,         PdvEmp.PdvEmp_NomL AS aNomL,         PdvEmp.PdvEmp_NomC AS aNomC,         PdvEmp.PdvEmp_Sta AS aStaEmp,         PdvCta.PdvCta_Env AS aEnv,         PdvCta.PdvCta_NomCta AS aNomCta,         '-' AS aMinEsp,         PdvCta.PdvCta_NumImp AS aNumImp,         PdvCta.PdvCta_TipVxt AS aTipVxt,         PdvCta.PdvCta_StaAbi AS aStaAbi,         PdvCta.PdvCta_FolTxt AS aFolTxt,         PdvCta.PdvCta_Dia AS aDia,         PdvCta.PdvCta_Pro AS aPro,         PdvCta.PdvCta_p91 AS a91,         PdvCta.PdvCta_p92 AS a92,         PdvCta.PdvCta_p93 AS a93,         PdvCta.PdvCta_p94 AS a94,         PdvCta.PdvCta_p95 AS a95,         PdvCta.PdvCta_p96 AS a96,         PdvCta.PdvCta_p97 AS a97,         PdvCta.PdvCta_p98 AS a98,         PdvCta.PdvCta_p99 AS a99,         PdvCta.PdvCta_Sub + PdvCta.PdvCta_Iva AS aVtaTot,         PdvCta.PdvCta_Sub + PdvCta.PdvCta_Iva - PdvCta.PdvCta_p94 AS aVtaNet,         PdvCta.PdvCta_p91 + PdvCta.PdvCta_Cam AS aEfeNet,         PdvCta.PdvCta_Tip AS aTip,         PdvTpo.PdvTpo_Des AS aDesTip,         PdvCta.PdvCta_Hom AS aHom,         PdvCta.PdvCta_Per - PdvCta.PdvCta_Hom AS aMuj,         PdvCta.PdvCta_Fwd AS aFwd,         PdvCta.PdvCta_Nota AS aNota,         PdvCta.PdvCta_StaEsEfe AS aStaEsEfe,         PdvCta.PdvCta_NumPro AS aNumPro,         PdvCta.PdvCta_SubCalc AS aSubCalc,         PdvCta.PdvCta_IvaCalc AS aIvaCalc,         PdvEmp.PdvEmp_Aut AS aAut,         PdvCta.PdvCta_IepsCalc AS aIepsCalc,         PdvCta.PdvCta_DscCalc AS aDscCalc,         PdvCta.PdvCta_Fechaventa AS aFecVta,         ROW_NUMBER() OVER (             PARTITION BY PdvCta.PdvCta_Fol             ORDER BY PdvCta.PdvCta_Fechaventa DESC         ) AS rn     FROM             PdvCta         INNER JOIN PdvTpo ON PdvCta.PdvCta_Tip = PdvTpo.PdvTpo_Cve         LEFT OUTER JOIN PdvEmp ON PdvCta.PdvCta_Abr = PdvEmp.PdvEmp_Cve     WHERE         PdvCta.PdvCta_Fol IN (" & strNumfol & ") ) SELECT * FROM MasRecientes WHERE rn = 1 ORDER BY aFol ASC; "

        Try
            ' CompareMethod.Text makes the replace case-insensitive, and a count of -1 replaces
            ' every match. The connection therefore keeps the same server and credentials but
            ' points at BDPdv_Ventas.
            Dim modstrcnnBDPdvBk As String = Replace(modstrcnnBDPdv, "bdpdv", "BDPdv_Ventas", 1, -1, CompareMethod.Text)
            ' Failures are not shown to the user. bolError is the only signal, and davCtaP keeps
            ' its previous view when the read fails.
            bolError = False

            cnnBDCtaP.ConnectionString = modstrcnnBDPdvBk
            cnnBDCtaP.Open()

            dapCtaP.SelectCommand = New SqlCommand(strCtaP, cnnBDCtaP)
            dasCtaP = New DataSet
            dapCtaP.Fill(dasCtaP, "tabCtaP")
            datCtaP = dasCtaP.Tables("tabCtaP")
            If Not (dasCtaP Is Nothing) Then
                davCtaP = New DataView
                davCtaP = dasCtaP.Tables("tabCtaP").DefaultView
            End If

        Catch ex As Exception
            bolError = True
        Finally
            dapCtaP.Dispose()
            dasCtaP.Dispose()
            cnnBDCtaP.Close()
            cnnBDCtaP.Dispose()
        End Try

    End Sub


    ''' <summary>
    ''' Returns the item lines for one folio text from BDPdv_Ventas. On error it shows the message
    ''' and returns the table as filled so far, which is often empty but never Nothing.
    ''' </summary>
    Private Function LeerCdxBdPdvVentas(ByVal foltxt As String) As DataTable
        Dim dtResultados As New DataTable()

        Try

            Dim modstrcnnBDPdvBk As String = Replace(modstrcnnBDPdv, "bdpdv", "BDPdv_Ventas", 1, -1, CompareMethod.Text)

            ' Consulta con filtros y ordenamiento
            Dim strCxcB As String
            strCxcB = "SELECT * FROM pdvcdx WHERE pdvcdx_ctafoltxt = @foltxt AND pdvcdx_vod <> 'V' AND NOT pdvcdx_fwd = 'f' AND NOT SUBSTRING ( pdvcdx_plu, 1, 2 ) >= '88' AND pdvcdx_sub > '0' ORDER BY pdvcdx_cve ASC; "
            strCxcB = "SELECT * FROM pdvcdx WHERE pdvcdx_ctafoltxt = @foltxt AND pdvcdx_vod <> 'V' AND NOT SUBSTRING ( pdvcdx_plu, 1, 2 ) >= '88' AND pdvcdx_sub > '0' ORDER BY pdvcdx_cve ASC; "

            ' Keeps only the newest upload for each folio, key and PLU combination. Voided lines,
            ' lines with a subtotal of zero or less, and PLUs whose first two characters compare
            ' at or above "88" are left out. Rows are ordered by sale date, then by key.
            strCxcB = "WITH MasRecientes AS (     SELECT *,         ROW_NUMBER() OVER (             PARTITION BY pdvcdx_ctafoltxt, pdvcdx_cve, pdvcdx_plu             ORDER BY pdvcdx_uploaddate DESC         ) AS rn     FROM pdvcdx     WHERE          pdvcdx_ctafoltxt = @foltxt         AND pdvcdx_vod <> 'V'         AND NOT (SUBSTRING(pdvcdx_plu, 1, 2) >= '88')         AND pdvcdx_sub > 0 ) SELECT * FROM MasRecientes WHERE rn = 1 ORDER BY pdvcdx_fechaventa ASC, pdvcdx_cve ASC; "

            ' No Open call is needed because Fill opens the closed connection and closes it again.
            ' The Using blocks then dispose the command and connection.
            Using cnnx As New SqlConnection(modstrcnnBDPdvBk)
                Using cmd As New SqlCommand(strCxcB, cnnx)
                    cmd.CommandType = CommandType.Text
                    ' The folio text is sent as a parameter instead of being joined into the SQL
                    ' text, so quotes in foltxt don't change the query.
                    cmd.Parameters.AddWithValue("@foltxt", foltxt)
                    Using da As New SqlDataAdapter(cmd)
                        da.Fill(dtResultados)
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Logger.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return dtResultados
    End Function
#End Region

End Class
