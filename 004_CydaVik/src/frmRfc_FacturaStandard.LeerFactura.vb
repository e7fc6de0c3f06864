' Reads and writes invoice data for this form through SQL Server. It draws an internal folio,
' records the invoice lines in RfcCardex, looks up invoices, related invoices and SAT country
' names, and checks the authorised folio range, the private-key password and the certificate's
' expiry date. The query routines each open their own connection from a connection string plus a
' five-second timeout and release it before leaving. Results come back through form-level fields
' and flags, except in the three Validar functions, which return Boolean. Grabar_cardex needs
' intFolio from Genera_FolioInterno and calls Grabar_Cardex2 once per grid row on the connection
' it has opened.
#Region " Imports "

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing.Printing

#End Region

Partial Public Class frmRfc_FacturaStandard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Replaces each punctuation mark in mCli, and each character Windows forbids in file names (\
    ''' / : * ? " &lt; &gt; |), with a space, then shrinks runs of spaces. For example, "A.-B"
    ''' becomes "A -B", then "A  B", and the final two-space pass leaves "A B".
    ''' </summary>
    Private Sub Eliminar_CaracteresMcli()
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
            ' Longer runs are collapsed first, so one pass of each line handles most runs; six
            ' spaces become three after this line and one after the next.
            mCli = Replace(mCli, "    ", " ")
            mCli = Replace(mCli, "   ", " ")
            mCli = Replace(mCli, "  ", " ")
        Catch ex As Exception
            ' If a Replace fails, mCli keeps the replacements already made and no error is
            ' reported.
            Exit Sub
        End Try

    End Sub
    Private Sub Grabar_cardex()
        '************************************************************************************************************************************
        'Graba en el Cardex (RfcCardex) las partidas que conforman la factura, visualizadas en el dataGridView
        '************************************************************************************************************************************
        cnnBDRFC.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
        ' The connection is opened outside the Try, so a failed open reaches the caller without
        ' the Finally running. Once the connection is open, Grabar_Cardex2 uses it for every row.
        cnnBDRFC.Open()
        Try
        'Almacena valores en las columnas del cardex
        intFac = intFolio
        ' These header values are set once, so every row written for this invoice shares the same
        ' folio, RFC key and timestamp. intFac is copied from intFolio, which Genera_FolioInterno
        ' fills.
        strRfc = txtClaveRfc.Text.Trim
        ' The timestamp is stored as text in yyyyMMdd HH:mm:ss form and is taken only once, before
        ' the loop.
        strFecha = Format(Now, "yyyyMMdd HH:mm:ss").ToString
        strStatusFactura = strStatusFactura

        ' Walks davCardex, the rows shown in the grid, from 0 to Count - 1. An empty view writes
        ' nothing but still opens and closes the connection.
        For intI = 0 To davCardex.Count - 1
            strClave = davCardex.Item(intI).Item("aClave")
            strDes = davCardex.Item(intI).Item("aDescripcion")
            Try
                ' Each line takes its own rate; if the read fails it is empty.
                strTabIva = davCardex.Item(intI).Item("aTabIva")
            Catch exp As Exception
                strTabIva = ""
            End Try
            ' Each numeric column follows the same pattern: a value that cannot be read or
            ' converted, such as DBNull, becomes 0 instead of stopping the save.
            Try
                decCan = davCardex.Item(intI).Item("aCantidad")
            Catch exp As Exception
                decCan = CDec("0")
            End Try
            Try
                decUni = davCardex.Item(intI).Item("aUnitario")
            Catch exp As Exception
                decUni = CDec("0")
            End Try
            Try
                decIeps = davCardex.Item(intI).Item("aIepsNet")
            Catch exp As Exception
                decIeps = CDec("0")
            End Try

            Try
                decBasNet = davCardex.Item(intI).Item("aBasNet")
            Catch exp As Exception
                decBasNet = CDec("0")
            End Try

            Try
                decDscNet = davCardex.Item(intI).Item("aDscNet")
            Catch exp As Exception
                decDscNet = CDec("0")
            End Try

            Try
                decIva = davCardex.Item(intI).Item("aIva")
            Catch exp As Exception
                decIva = CDec("0")
            End Try

            ' aClave, aDescripcion and aUnidad have no fallback. A failure on any of them ends the
            ' loop and skips the remaining rows; the Finally still closes the connection before
            ' the exception reaches the caller.
            strUnidad = davCardex.Item(intI).Item("aUnidad")

            'Inserta un nuevo registro (Partida) en la tabla RfcCardex
            Grabar_Cardex2()

        Next intI

        Finally
            ' Closing in Finally releases the connection whether the loop completes or a row
            ' throws.
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
        ' Focus returns to the RFC box only when every row was processed without an exception.
        txtClaveRfc.Focus()

    End Sub
    ''' <summary>
    ''' Prepares one INSERT into RfcCardex from the fields Grabar_cardex has just loaded. It must be
    ''' called with cnnBDRFC already open and those fields set.
    ''' </summary>
    Private Sub Grabar_Cardex2()
        '************************************************************************************************************************************
        'Agrega a la tabla "RfcCardex" los valores de las partidas desplegadas en el grid
        '************************************************************************************************************************************

        strFacturas = "INSERT INTO RfcCardex VALUES (" & _
                        "@Fac," & _
                        "@Rfc," & _
                        "@Fecha," & _
                        "@Status," & _
                        "@Clave," & _
                        "@Des," & _
                        "@Can," & _
                        "@Uni," & _
                        "@Unidad," & _
                        "@TabIva," & _
                        "@Cero," & _
                        "@DscNet," & _
                        "@BasNet," & _
                        "@Iva," & _
                        "@Ieps," & _
                        "@Tipo," & _
                        "@Cero," & _
                "@Cero)"

        ' The VALUES list names no columns, so its 18 positions must match the RfcCardex column
        ' order exactly. @Cero fills positions 11, 17 and 18, and @Tipo is the fixed text "00".
        ' Each call builds a new command, replacing the previous InsertCommand.
        dapFacturas.InsertCommand = New SqlCommand(strFacturas, cnnBDRFC)
        dapFacturas.InsertCommand.Parameters.AddWithValue("@Fac", intFac)
        dapFacturas.InsertCommand.Parameters.AddWithValue("@Rfc", strRfc)
        dapFacturas.InsertCommand.Parameters.AddWithValue("@Fecha", strFecha)
        dapFacturas.InsertCommand.Parameters.AddWithValue("@Status", strStatusFactura)
        dapFacturas.InsertCommand.Parameters.AddWithValue("@Clave", strClave)
        dapFacturas.InsertCommand.Parameters.AddWithValue("@Des", strDes)
        dapFacturas.InsertCommand.Parameters.AddWithValue("@Can", decCan)
        dapFacturas.InsertCommand.Parameters.AddWithValue("@Uni", decUni)
        dapFacturas.InsertCommand.Parameters.AddWithValue("@Unidad", strUnidad)
        dapFacturas.InsertCommand.Parameters.AddWithValue("@TabIva", strTabIva)
        ' A single @Cero parameter is enough although the SQL uses it three times; the server
        ' substitutes the same decimal 0 at each occurrence.
        dapFacturas.InsertCommand.Parameters.AddWithValue("@Cero", CDec("0"))
        dapFacturas.InsertCommand.Parameters.AddWithValue("@DscNet", decDscNet)
        dapFacturas.InsertCommand.Parameters.AddWithValue("@BasNet", decBasNet)
        dapFacturas.InsertCommand.Parameters.AddWithValue("@Iva", decIva)
        dapFacturas.InsertCommand.Parameters.AddWithValue("@Ieps", decIeps)
        ' AddWithValue infers each parameter's SQL type from the .NET value it receives.
        dapFacturas.InsertCommand.Parameters.AddWithValue("@Tipo", "00")
        ' Nothing is executed here. The prepared dapFacturas.InsertCommand, and a copy of its SQL
        ' text in strDatos, are left for Actualiza_DatosCdx.
        strDatos = strFacturas
        Actualiza_DatosCdx()

    End Sub
    ''' <summary>
    ''' Runs the SQL held in strIncFolio on its own connection and stores the first column of the
    ''' first row in intFolio. Grabar_cardex later uses that value as the invoice folio.
    ''' </summary>
    Private Sub Genera_FolioInterno()
        Try
            cnnBDRFCfolio.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
            cnnBDRFCfolio.Open()

            cmdFolio = New SqlCommand(strIncFolio, cnnBDRFCfolio)
            ' If the open or the query fails, intFolio keeps its earlier value and the error is
            ' handled below.
            intFolio = cmdFolio.ExecuteScalar

        Catch ex As Exception
            ' With mMet = 0 the message is only shown. With any other value it is also copied to
            ' strMsgTim and written by Grabar_ErrLog before being shown.
            If mMet = 0 Then
                Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                strMsgTim = ex.Message.ToString
                Grabar_ErrLog()
                Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Finally
            ' The command and connection are released whether or not the query succeeded.
            cmdFolio.Dispose()
            cnnBDRFCfolio.Close()
            cnnBDRFCfolio.Dispose()

        End Try
    End Sub
    ''' <summary>
    ''' Runs the SQL the caller left in strFactura against the database chosen by intFacBD, and
    ''' exposes the result as davFactura, the default view of table tblFactura.
    ''' </summary>
    Private Sub Leer_Factura2()
        Try
            ' 0 uses the current database, 1 the string in strcnnBDRfcAnt and 2 the one in
            ' strcnnBDRfcAnt2. Any other value opens no connection here.
            Select Case intFacBD
                Case 0 'Datos
                    cnnBDRFCfactura.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
                    cnnBDRFCfactura.Open()
                Case 1 'Datos Antes
                    cnnBDRFCfactura.ConnectionString = strcnnBDRfcAnt & ";Connect Timeout=5"
                    cnnBDRFCfactura.Open()
                Case 2 'Datos Ant al Anterior
                    cnnBDRFCfactura.ConnectionString = strcnnBDRfcAnt2 & ";Connect Timeout=5"
                    cnnBDRFCfactura.Open()
            End Select

            dapFactura.SelectCommand = New SqlCommand(strFactura, cnnBDRFCfactura)
            dasFactura = New DataSet()

            ' The rows are stored under the name tblFactura, which the view lookup below depends
            ' on.
            dapFactura.Fill(dasFactura, "tblFactura")
            If dasFactura IsNot Nothing Then
                davFactura = New DataView()
                ' davFactura refers to the DataTable itself, not to the adapter that filled it.
                davFactura = dasFactura.Tables("tblFactura").DefaultView
            End If
        Catch ex As Exception
            ' Same error handling as in Genera_FolioInterno.
            If mMet = 0 Then
                Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                strMsgTim = ex.Message.ToString
                Grabar_ErrLog()
                Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Finally
            'Libera los objetos utilizados
            dapFactura.Dispose()
            dasFactura.Dispose()
            cnnBDRFCfactura.Close()
            cnnBDRFCfactura.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Looks up SAT country code strPaiSat in RfcPaiSat and puts the second column of the matching
    ''' row, trimmed, in mNomPaiSat. The value stays empty when no row matches and becomes "0" when
    ''' that column cannot be read as a string.
    ''' </summary>
    Private Sub Leer_NomPaiSat()
        'Abre la tabla de Países del SAT y busca el nombre del País
        '************************************************************************************************************************************
        Try
            mNomPaiSat = ""

            cnnBDRFCfactura.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
            cnnBDRFCfactura.Open()
            ' strFactura is overwritten here, so any query a caller left in it for Leer_Factura2
            ' is replaced.
            strFactura = "SELECT * FROM RfcPaiSat WHERE RfcPaiSat_Cve = @PaiSat"

            ' Two commands carry the same query: the adapter's fills davFactura and the reader
            ' supplies the name. The adapter runs first so its reader is finished before the
            ' second reader opens on the same connection.
            cmdFactura = New SqlCommand(strFactura, cnnBDRFCfactura)
            cmdFactura.Parameters.AddWithValue("@PaiSat", strPaiSat)

            'Crea el objeto Adapter
            dapFactura.SelectCommand = New SqlCommand(strFactura, cnnBDRFCfactura)
            dapFactura.SelectCommand.Parameters.AddWithValue("@PaiSat", strPaiSat)
            dasFactura = New DataSet()

            'LLena el objeto DataSet con la tabla del adapator
            dapFactura.Fill(dasFactura, "tblFactura")

            darFactura = cmdFactura.ExecuteReader()

            ' davFactura is replaced only when a row exists; otherwise it keeps the view from the
            ' previous query.
            If darFactura.HasRows Then
                'Crea el dataview con la información de la tabla
                davFactura = New DataView()
                davFactura = dasFactura.Tables("tblFactura").DefaultView

                If darFactura.Read Then
                    'Graba la información en variables
                    Try
                        ' Index 1 is the second column of RfcPaiSat, whatever its name. A DBNull
                        ' there makes GetString throw, which yields "0".
                        mNomPaiSat = darFactura.GetString(1).Trim
                    Catch ex As Exception
                        mNomPaiSat = "0"
                    End Try

                End If
            End If

        Catch ex As Exception
            ' Same error handling as in Genera_FolioInterno.
            If mMet = 0 Then
                Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                strMsgTim = ex.Message.ToString
                Grabar_ErrLog()
                Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Finally
            'Libera los objetos utilizados
            dapFactura.Dispose()
            dasFactura.Dispose()
            cnnBDRFCfactura.Close()
            cnnBDRFCfactura.Dispose()
        End Try
    End Sub
    Private Sub Leer_FacturaG()
        '************************************************************************************************************************************
        'Lee la Tabla de Facturas para obtener su estructura (Folio inexistente)
        '************************************************************************************************************************************
        Try
            cnnBDRFCfactura2.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
            cnnBDRFCfactura2.Open()

            '************************************************************************************************************************************
            strFactura2 = "SELECT * FROM vwRfcFactura  WHERE aNumeroFactura = " & PreparaStr(99999999)
            '************************************************************************************************************************************

            dapFactura2.SelectCommand = New SqlCommand(strFactura2, cnnBDRFCfactura2)
            dasFactura2 = New DataSet()
            ' The result is used only for its columns: davFactura2 carries the structure of
            ' vwRfcFactura and, since the folio is absent, holds no rows.
            dapFactura2.Fill(dasFactura2, "tblfactura2")

            If dasFactura2 IsNot Nothing Then
                davFactura2 = New DataView()
                davFactura2 = dasFactura2.Tables("tblfactura2").DefaultView
            End If

        Catch ex As Exception
            ' Same error handling as in Genera_FolioInterno.
            If mMet = 0 Then
                Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                strMsgTim = ex.Message.ToString
                Grabar_ErrLog()
                Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Finally
            'Libera los objetos utilizados
            dapFactura2.Dispose()
            dasFactura2.Dispose()
            cnnBDRFCfactura2.Close()
            cnnBDRFCfactura2.Dispose()

        End Try
    End Sub
    ''' <summary>
    ''' Finds the invoice numbered intFacRel for client txtCli in the current database and stores
    ''' its column at index 53 in mUuidRel. mUuidRel stays empty when no row or no readable value is
    ''' found. Leer_FacRel does the same on the database picked by intFacBD and also sets
    ''' bolExisteFac.
    ''' </summary>
    Private Sub Leer_Factura3()
        'Abre la tabla de Facturas y busca si existe el Folio de la Factura
        '************************************************************************************************************************************
        Try
            mUuidRel = ""
            bolExisteRegistro = False

            cnnBDRFCfactura.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
            cnnBDRFCfactura.Open()
            ' Left-pads the client code with zeros to five characters and writes it back to the
            ' box; for example, "42" becomes "00042". A code longer than five gives StrDup a
            ' negative count, which throws and is reported by the Catch.
            txtCli.Text = StrDup(5 - Len(txtCli.Text.Trim), "0") & txtCli.Text.Trim
            '************************************************************************************************************************************
            strFactura = "SELECT * FROM vwRfcFactura WHERE aNumeroFactura = @FacRel" & _
                        " AND aCli = @Cli"
            '************************************************************************************************************************************

            cmdFactura = New SqlCommand(strFactura, cnnBDRFCfactura)
            cmdFactura.Parameters.AddWithValue("@FacRel", intFacRel)
            cmdFactura.Parameters.AddWithValue("@Cli", txtCli.Text)

            'Crea el objeto Adapter
            dapFactura.SelectCommand = New SqlCommand(strFactura, cnnBDRFCfactura)
            dapFactura.SelectCommand.Parameters.AddWithValue("@FacRel", intFacRel)
            dapFactura.SelectCommand.Parameters.AddWithValue("@Cli", txtCli.Text)
            dasFactura = New DataSet()

            'LLena el objeto DataSet con la tabla del adapator
            dapFactura.Fill(dasFactura, "tblFactura")

            darFactura = cmdFactura.ExecuteReader()

            If darFactura.HasRows Then
                'Crea el dataview con la información de la tabla
                davFactura = New DataView()
                davFactura = dasFactura.Tables("tblFactura").DefaultView

                If darFactura.Read Then
                    'Graba la información en variables
                    Try
                        ' Index 53 is the 54th column of vwRfcFactura, so this read depends on the
                        ' view's column order. A DBNull there leaves mUuidRel empty.
                        mUuidRel = darFactura.GetString(53)
                    Catch ex As Exception
                        mUuidRel = ""
                    End Try

                End If
            End If

        Catch ex As Exception
            ' Same error handling as in Genera_FolioInterno.
            If mMet = 0 Then
                Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                strMsgTim = ex.Message.ToString
                Grabar_ErrLog()
                Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Finally
            'Libera los objetos utilizados
            cmdFactura.Dispose()
            dapFactura.Dispose()
            If darFactura IsNot Nothing Then darFactura.Close()
            cnnBDRFCfactura.Close()
            cnnBDRFCfactura.Dispose()
        End Try
    End Sub
    Private Sub Leer_Factura()
        '************************************************************************************************************************************
        'Abre la tabla de Facturas y busca si existe el Folio de la Factura
        '
        'Devuelve:  "bolFac" "True" si lo encontro. Pasa la "False Si No lo encontro.
        '************************************************************************************************************************************
        bolFac = False
        ' bolFac is cleared before the Try, so any failure, including a failed connection, leaves
        ' it False.
        Try
            '************************************************************************************************************************************
            cnnBDRFCfolio.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
            cnnBDRFCfolio.Open()

            '************************************************************************************************************************************
            strFolioF = "SELECT * FROM rfcFacturas WHERE rfcFacturas_Factura = @Factura"

            cmdFolioF = New SqlCommand(strFolioF, cnnBDRFCfolio)
            ' The folio is matched as the label's text, not as a number.
            cmdFolioF.Parameters.AddWithValue("@Factura", lblFactura.Text)

            'Crea el objeto Adapter
            dapFolioF.SelectCommand = New SqlCommand(strFolioF, cnnBDRFCfolio)
            dapFolioF.SelectCommand.Parameters.AddWithValue("@Factura", lblFactura.Text)

            darFolioF = cmdFolioF.ExecuteReader()

            ' Only existence is checked: one or more rows set bolFac, and no column is read.
            If darFolioF.HasRows Then
                'Existe Folio
                bolFac = True

            End If

        Catch ex As Exception
            ' Same error handling as in Genera_FolioInterno.
            If mMet = 0 Then
                Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                strMsgTim = ex.Message.ToString
                Grabar_ErrLog()
                Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Finally
            'Libera los objetos utilizados
            cmdFolioF.Dispose()
            dapFolioF.Dispose()
            If darFolioF IsNot Nothing Then darFolioF.Close()
            cnnBDRFCfolio.Close()
            cnnBDRFCfolio.Dispose()
        End Try
    End Sub
    Private Sub Leer_FacRel()
        'Abre la tabla de Facturas y busca si existe el Folio de la Factura
        '************************************************************************************************************************************
        Try
            mUuidRel = ""
            bolExisteRegistro = False
            bolExisteFac = False
            ' Same database selection as in Leer_Factura2.
            Select Case intFacBD
                Case 0 'Datos
                    cnnBDRFCfactura.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
                    cnnBDRFCfactura.Open()
                Case 1 'Datos Antes
                    cnnBDRFCfactura.ConnectionString = strcnnBDRfcAnt & ";Connect Timeout=5"
                    cnnBDRFCfactura.Open()
                Case 2 'Datos Ant al Anterior
                    cnnBDRFCfactura.ConnectionString = strcnnBDRfcAnt2 & ";Connect Timeout=5"
                    cnnBDRFCfactura.Open()
            End Select

            ' Same five-character zero padding as in Leer_Factura3, applied before the code is
            ' used as @Cli.
            txtCli.Text = StrDup(5 - Len(txtCli.Text.Trim), "0") & txtCli.Text.Trim
            '************************************************************************************************************************************
            strFactura = "SELECT * FROM vwRfcFactura WHERE aNumeroFactura = @FacRel" & _
                        " AND aCli = @Cli"
            '************************************************************************************************************************************

            cmdFactura = New SqlCommand(strFactura, cnnBDRFCfactura)
            cmdFactura.Parameters.AddWithValue("@FacRel", intFacRel)
            cmdFactura.Parameters.AddWithValue("@Cli", txtCli.Text)

            'Crea el objeto Adapter
            dapFactura.SelectCommand = New SqlCommand(strFactura, cnnBDRFCfactura)
            dapFactura.SelectCommand.Parameters.AddWithValue("@FacRel", intFacRel)
            dapFactura.SelectCommand.Parameters.AddWithValue("@Cli", txtCli.Text)
            dasFactura = New DataSet()

            'LLena el objeto DataSet con la tabla del adapator
            dapFactura.Fill(dasFactura, "tblFactura")

            darFactura = cmdFactura.ExecuteReader()

            If darFactura.HasRows Then
                'Crea el dataview con la información de la tabla
                davFactura = New DataView()
                davFactura = dasFactura.Tables("tblFactura").DefaultView

                If darFactura.Read Then
                    'Graba la información en variables
                    Try
                        mUuidRel = darFactura.GetString(53)
                    Catch ex As Exception
                        mUuidRel = ""
                    End Try

                    ' bolExisteFac becomes True once a row has been read, even when the UUID
                    ' column itself could not be read.
                    bolExisteFac = True

                End If
            End If

        Catch ex As Exception
            ' Same error handling as in Genera_FolioInterno.
            If mMet = 0 Then
                Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                strMsgTim = ex.Message.ToString
                Grabar_ErrLog()
                Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Finally
            'Libera los objetos utilizados
            cmdFactura.Dispose()
            dapFactura.Dispose()
            If darFactura IsNot Nothing Then darFactura.Close()
            cnnBDRFCfactura.Close()
            cnnBDRFCfactura.Dispose()
        End Try
    End Sub
    Private Function Validar_FolioAutorizado() As Boolean
        '************************************************************************************************************************************
        'Valida Que el Folio Asignado para Facturar esta Autorizado (Dentro del Rango de Folios Autorizados)
        '************************************************************************************************************************************
        Try
            ' The approval number and year are cleared first, so a failed lookup leaves them empty
            ' while the labels keep whatever they showed before.
            mFeNumApr = ""
            mFeAnoApr = ""

            cnnBDRfcFeFol.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
            cnnBDRfcFeFol.Open()
            ' Selects every range where RfcFeFol_Ini <= mFeFol <= RfcFeFol_Fin, with both ends
            ' included. For example, with a range of 1 to 500, folios 1, 120 and 500 match and 501
            ' does not.
            strFolFe = "SELECT * FROM RfcFeFol WHERE " & _
                        "@FeFol >= RfcFeFol_Ini AND " & _
                        "@FeFol <= RfcFeFol_Fin"

            cmdFolFe = New SqlCommand(strFolFe, cnnBDRfcFeFol)
            cmdFolFe.Parameters.AddWithValue("@FeFol", mFeFol)

            'Crea el objeto Adapter
            dapFolFe.SelectCommand = New SqlCommand(strFolFe, cnnBDRfcFeFol)
            dapFolFe.SelectCommand.Parameters.AddWithValue("@FeFol", mFeFol)

            darFolFe = cmdFolFe.ExecuteReader()

            If darFolFe.HasRows Then
                ' Only the first matching row is read; if ranges overlap, the one used depends on
                ' the order the server returns them.
                If darFolFe.Read Then
                    'Graba la información en las variables
                    fraFe.Visible = True
                    Try
                        ' Columns are read by position: 0 feeds lblFolIni, 1 lblFolFin, 4 the
                        ' approval number, 5 the approval year and 6 the approval date. An
                        ' unreadable start or end shows as an empty label.
                        strFolIni = darFolFe.GetInt32(0).ToString
                    Catch exp As Exception
                        strFolIni = ""
                    End Try
                    lblFolIni.Text = strFolIni

                    Try
                        strFolFin = darFolFe.GetInt32(1).ToString
                    Catch exp As Exception
                        strFolFin = ""
                    End Try
                    lblFolFin.Text = strFolFin
                    Try
                        mFeNumApr = darFolFe.GetString(4).Trim
                    Catch ex As Exception
                        mFeNumApr = ""
                    End Try
                    lblNumApr.Text = mFeNumApr

                    Try
                        mFeAnoApr = darFolFe.GetString(5).ToString
                    Catch exp As Exception
                        mdatFecApr = Today.Date
                    End Try
                    lblAnoApr.Text = mFeAnoApr
                    Try
                        ' An unreadable approval date falls back to today's date.
                        mdatFecApr = darFolFe.GetDateTime(6)
                    Catch ex As Exception
                        mdatFecApr = Today.Date
                    End Try

                    ' mFeNumCer and mFeCadCer are not read from this query; they must already be
                    ' loaded for these labels to show them.
                    lblCer.Text = mFeNumCer
                    lblCad.Text = mFeCadCer
                    'Libera los objetos utilizados
                    cmdFolFe.Dispose()
                    dapFolFe.Dispose()
                    darFolFe.Close()
                    cnnBDRfcFeFol.Close()
                    cnnBDRfcFeFol.Dispose()

                    ' There is no Finally, so each branch releases the command, adapter, reader
                    ' and connection itself. True is returned only on this path.
                    Validar_FolioAutorizado = True

                Else
                    ' A reader that reports rows but then fails to read hides the frame and
                    ' returns False.
                    fraFe.Visible = False
                    'Libera los objetos utilizados
                    cmdFolFe.Dispose()
                    dapFolFe.Dispose()
                    darFolFe.Close()
                    cnnBDRfcFeFol.Close()
                    cnnBDRfcFeFol.Dispose()

                    Validar_FolioAutorizado = False
                End If
            Else
                ' No range contains mFeFol, so the frame is hidden and the function returns False.
                fraFe.Visible = False
                'Libera los objetos utilizados
                cmdFolFe.Dispose()
                dapFolFe.Dispose()
                darFolFe.Close()
                cnnBDRfcFeFol.Close()
                cnnBDRfcFeFol.Dispose()

                Validar_FolioAutorizado = False
            End If

        Catch ex As Exception
            'Libera los objetos utilizados
            cmdFolFe.Dispose()
            ' Errors here are neither shown nor logged; any exception simply makes the function
            ' return False.
            dapFolFe.Dispose()
            darFolFe.Close()
            cnnBDRfcFeFol.Close()
            cnnBDRfcFeFol.Dispose()

            Validar_FolioAutorizado = False
        End Try

    End Function
    Private Function Validar_PasswordDeSelloDig() As Boolean
        '************************************************************************************************************************************
        'Valida el Password de la llave Privada del Certificado
        '************************************************************************************************************************************
        strCadOri = "||2.0|A|1|2009-08-16T16:30:00|1|2009|ingreso|" & _
                    "Una sola exhibición|350.00|5.25|397.25|ISP900909Q88|Industrias del Sur Poniente, S.A. de C.V." & _
                    "|Alvaro Obregón|37|3|Col. Roma Norte|México|Cuauhtémoc|Distrito Federal|México|06700|Pino Suarez|23|Centro|" & _
                    "Monterrey|Monterrey|Nuevo Léon|México|95460|CAUR390312S87|Rosa María Calderón Uriegas|Topochico|52|Jardines " & _
                    "del Valle|Monterrey|Monterrey|Nuevo León|México|95465|10|Caja|Vasos decorados|20.00|200|1|pieza|Charola metálica|" & _
                    "150.00|150|IVA|15.00|52.50||"
        ' Signs a fixed pipe-delimited sample text using the key file at mFeRutSel and the
        ' password in mFeSelPsw. The text matters only as input, since just the length of the
        ' resulting seal is checked.
        mFeSelDig = CydaVik.CFD.CryptoCFD.Cifrar(mFeRutSel, New System.Text.StringBuilder(mFeSelPsw), strCadOri)
        If Len(mFeSelDig) = 0 Then ' Verifica que se haya podido sellar la cadena con la llave privada.
            If mMet = 0 Then
                ' The beep happens only when mMet = 0; otherwise the failure shows only in the
                ' returned value.
                Beep()
            End If
            Validar_PasswordDeSelloDig = False
        Else
            Validar_PasswordDeSelloDig = True
        End If
    End Function
    Private Function Validar_Caducidad() As Boolean
        '************************************************************************************************************************************
        'Valida que la Fecha de Caducidad del certificado este vigente
        '************************************************************************************************************************************
        datFecCad = DateSerial(Mid(mFeCadCer, 1, 4), Mid(mFeCadCer, 6, 2), Mid(mFeCadCer, 9, 3))     'Carga la Fecha de Caducidad.
        ' mFeCadCer is split by position: characters 1-4 give the year, 6-7 the month and the day
        ' starts at 9, which fits yyyy-MM-dd text. Only a date before today fails, so a
        ' certificate that expires today is still accepted.
        If datFecCad < Today.Date Then
            If mMet = 0 Then
                Beep()
            End If
            Validar_Caducidad = False
        Else
            Validar_Caducidad = True
        End If

    End Function

End Class
