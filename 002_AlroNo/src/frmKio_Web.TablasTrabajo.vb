Imports System.IO
Imports System.Data.SqlClient

Partial Public Class frmKio_Web

    ''' <summary>
    ''' Timbra la factura CFDI 4.0: arma el XML, lo firma, lo valida y lo manda al PAC; reintenta
    ''' hasta cinco veces mientras el PAC no regrese 200 o 307. bolTimbrar queda True si se timbró.
    ''' </summary>
    Private Sub Timbrar40()

        CertificadoPac = mUsuPac.Trim
        ClaveCertPac = mPswPac.Trim
        certificadoSello = Replace(mFeRutCer, ".cer", ".pfx")
        claveCertSello = mFeSelPsw
        xsltCadenaoriginal = strPF & strDirSie & strDirCfdi & "40\cadenaoriginal_4_0.xslt"
        esquemaCFDv4 = strPF & strDirSie & strDirCfdi & "40\cfdv40.xsd"

        bolTimbrar = False
        strMsgTim = ""

        If IsConnectionAvailable() Then

            CFDICompleto = New System.Xml.XmlDocument
            CreaCFDI40_XMLWriter()
            remueveBlancos40()
            FirmaCFDI40()

            If okValida Then
                If Valida40() Then
                    TimbraCFDI40()
                    Dim intTim As Integer = 1
                    Do While bolTimbrar = False And intTim < 5
                        intTim += 1
                        Proceso_Timbrar()
                    Loop
                End If
            End If

        Else
            strMsgTim = "No hay conexión.  Falla de conexion a internet"
        End If

    End Sub

    ''' <summary>
    ''' Revisa que la fecha no sea anterior a la última factura y que el mes sea el de facturación,
    ''' y entonces emite la factura electrónica (reporte 14) con Proceso_imprimir.
    ''' </summary>
    Private Sub Imprimir_Factura()
        Try
            cnnBDRfcFec.ConnectionString = modstrcnnBDRFC
            cnnBDRfcFec.Open()
            strFec = "SELECT MAX(RfcFacturas_Fecha) FROM RfcFacturas WHERE RfcFacturas_Tip = @Tip"
            cmdFec = New SqlCommand(strFec, cnnBDRfcFec)
            cmdFec.Parameters.AddWithValue("@Tip", "F")
            datFecha = cmdFec.ExecuteScalar
        Catch ex As Exception
            datFecha = Today
        Finally
            cnnBDRfcFec.Close()
        End Try

        If dtpFecha.Value.Date < datFecha.Date Then
            strMsgLog = "La fecha " & dtpFecha.Value.ToShortDateString & " de la factura, es menor que la última fecha " & datFecha.Date.ToShortDateString & " facturada."
            Select Case mMet
                Case 0
                    MessageBox.Show(strMsgLog & vbCr & "no se permite facturar...", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case 1
                    lstFacSemMsg.Add(strMsgLog)
                    Grabar_ErrLog()
            End Select
            Exit Sub
        End If

        If mMet = 0 And modMesOpe <> Format(dtpFecha.Value.Month, "00").ToString Then
            MessageBox.Show("Mes fuera de período de facturación" & Chr(13) & _
                            "El mes actual de facturación es " & modMesOpe & Chr(13) & _
                            "No se permite facturar.  Modifique el mes.", "Status", _
                            MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Exit Sub
        End If

        modRep = 14
        Proceso_imprimir()
    End Sub

    ''' <summary>
    ''' Trae el respaldo BK del día del ticket (de modPathVenta o del servidor de la tienda) a
    ''' mstrPathRfc y le extrae order1.que. bolErrTransf queda True si no se obtuvo la venta.
    ''' </summary>
    Private Sub Instalar_Venta()
        Try
            ChDir(mstrPathRfc)
            Kill(strOrder1)
        Catch ex As Exception
        End Try
        bolErrTransf = False
        strFue = modPathVenta & "\" & strBKmmddaaaa
        If Not File.Exists(strFue) Then
            Try
                strFue = "\\" & mSvrRed & "\c\BDrive\ZBack\" & strBKmmddaaaa
                strDes = modPathVenta & "\" & strBKmmddaaaa
                FileCopy(strFue, strDes)
            Catch ex As Exception
                strMsgLog = "Instalar_Venta - " & ex.Message
                Grabar_ErrLog()
            End Try
        End If
        Try
            strFue = modPathVenta & "\" & strBKmmddaaaa
            strDes = mstrPathRfc & "\" & strBKmmddaaaa
            FileCopy(strFue, strDes)
        Catch ex As Exception
            strMsgLog = "Instalar_Venta - " & ex.Message
            Grabar_ErrLog()
            bolErrTransf = True
            Exit Sub
        End Try

        Try
            With ZipForge1
                .FileName = mstrPathRfc & "\" & strBKmmddaaaa
                .OpenArchive(FileMode.Open)
                .BaseDir = mstrPathRfc
                .ExtractFiles(strOrder1)
            End With
        Catch ex As Exception
            strMsgLog = "Instalar_Venta - " & ex.Message
            Grabar_ErrLog()
        Finally
            ZipForge1.CloseArchive()
        End Try

        If Not File.Exists(mstrPathRfc & "\" & strOrder1) Then bolErrTransf = True
    End Sub

    ''' <summary>
    ''' Lee la fecha de operación (MMDDYY, columnas 41 a 46) del encabezado de order1.que.
    ''' </summary>
    Private Sub Leer_Fecha()
        FileOpen(1, strOrder1, OpenMode.Input)
        strLinea = LineInput(1)
        datFecO = DateSerial(CInt("20" & Mid(strLinea, 45, 2)), CInt(Mid(strLinea, 41, 2)), CInt(Mid(strLinea, 43, 2)))
        strFecOG = datFecO.ToShortDateString
        FileClose(1)
    End Sub

    ''' <summary>
    ''' Tablas de trabajo vacías (sólo columnas) que llenan Registrar_Cuenta y
    ''' Registrar_Transacciones: cuentas, conceptos, pagos, descuentos y propinas.
    ''' </summary>
    Private Sub Leer_Cta()
        strCta = "SELECT '' AS aPtr, '' AS aFol, '' AS aFec, 0.00 AS aSub, 0.00 AS aDsc, 0.00 AS aNet, 0.00 AS aIva, 0.00 AS aTot, 0.00 AS aPro, 0.00 AS aBru, 0.00 AS aSub2, 0.00 AS aDsc2, '' AS aSta, '' AS aMetPag, 0.00 AS aCam "
        Leer_Tabla(strCta, cnnBDCta, dasCta, datCta, davCta, "tabCta")
    End Sub

    Private Sub Leer_Cdx()
        strCdx = "SELECT '' AS aPtr, '' AS aFol, '' AS aFec, '' AS aPlu, '' AS aDes, 0.00 AS aCan, 0.00 AS aUni, 0.00 AS aUniNet, '' AS aUnd, '' AS aReg, '' AS aCar "
        Leer_Tabla(strCdx, cnnBDCdx, dasCdx, datCdx, davCdx, "tabCdx")
    End Sub

    Private Sub Leer_Pag()
        strPag = "SELECT '' AS aPtr, '' AS aFol, '' AS aFec, '' AS aPlu, '' AS aDes, 0.00 AS aImp, '' AS aReg, 0.00 AS aNet, '' AS aMetPag "
        Leer_Tabla(strPag, cnnBDPag, dasPag, datPag, davPag, "tabPag")
    End Sub

    Private Sub Leer_Dsc()
        strDsc = "SELECT '' AS aPtr, '' AS aFol, '' AS aFec, '' AS aPlu, '' AS aDes, 0.00 AS aImp, '' AS aReg "
        Leer_Tabla(strDsc, cnnBDDsc, dasDsc, datDsc, davDsc, "tabDsc")
    End Sub

    Private Sub Leer_Pro()
        strPro = "SELECT '' AS aPtr, '' AS aFol, '' AS aFec, '' AS aPlu, '' AS aDes, 0.00 AS aImp, '' AS aReg "
        Leer_Tabla(strPro, cnnBDPro, dasPro, datPro, davPro, "tabPro")
    End Sub

    Private Sub Leer_Tabla(ByVal strSql As String, ByVal cnn As SqlConnection, ByRef das As DataSet, ByRef dat As DataTable, ByRef dav As DataView, ByVal strTabla As String)
        Dim dap As New SqlDataAdapter
        Try
            dap.SelectCommand = New SqlCommand(strSql, cnn)
            das = New DataSet
            dap.Fill(das, strTabla)
            dat = das.Tables(strTabla)
            dav = das.Tables(strTabla).DefaultView
        Catch ex As Exception
            strMsgLog = "Leer_Tabla " & strTabla & " - " & ex.Message
            Grabar_ErrLog()
        Finally
            dap.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Recalcula los totales de la cuenta y el precio unitario neto de cada concepto según su
    ''' parte del descuento y si el IVA viene incluido.
    ''' </summary>
    Private Sub Actualizar_Tablas()
        Dim intC As Integer
        For intC = 0 To (davCta.Count - 1)
            Try
                dr1 = dasCta.Tables("tabCta").Rows(intC)
                Try
                    decSub = dr1.Item("aSub")
                Catch ex As Exception
                    decSub = 0
                End Try
                Try
                    decPro = datPro.Compute("SUM(aImp)", "")
                Catch ex As Exception
                    decPro = 0
                End Try
                Try
                    decDsc = datDsc.Compute("SUM(aImp)", "")
                Catch ex As Exception
                    decDsc = 0
                End Try
                decSub2 = decSub
                decDsc2 = decDsc
                If strIvaInc = "1" Then
                    decTot = decSub - decDsc
                    decNet = decTot / (1 + decPorIva / 100)
                    decNet = Math.Round(decNet, 2)
                    decIva = decTot - decNet
                    decBru = decTot + decPro
                    decSub = decSub / (1 + decPorIva / 100)
                    decSub = Math.Round(decSub, 2)
                    decDsc = decSub - decNet
                Else
                    Try
                        decIva = datPro.Compute("SUM(aIva)", "")
                    Catch ex As Exception
                        decIva = 0
                    End Try
                    decNet = decSub - decDsc
                    decTot = decNet + decIva
                    decBru = decTot + decPro
                End If
            Catch ex As Exception
            End Try
        Next

        Dim decPorDscX As Decimal, decUniNetX As Decimal
        For intJ = 0 To (davCdx.Count - 1)
            Try
                decUni = davCdx(intJ).Item("aUNi")
            Catch ex As Exception
                decUni = 0
            End Try
            Try
                decSub2 = davCdx(intJ).Item("aSub2")
            Catch ex As Exception
                decSub2 = 0
            End Try
            Try
                decDsc2 = davCdx(intJ).Item("aDsc2")
            Catch ex As Exception
                decDsc2 = 0
            End Try
            If decSub2 > 0 Then
                decPorDscX = decDsc2 / decSub2
            Else
                decPorDscX = 0
            End If
            If strIvaInc = "1" Then
                decUniNetX = decUni / (1 + decPorIva / 100)
                decUniNetX = decUniNetX * (1 - decPorDscX)
            Else
                decUniNetX = decUni * (1 - decPorDscX)
            End If
            decUniNetX = Math.Round(decUniNetX, 2)
            Try
                davCdx(intJ).Item("aSub") = decUniNetX
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Envía la factura (PDF y XML) al correo del cliente; bolInter queda True si se envió.
    ''' </summary>
    Private Sub Enviar_Email()
        bolInter = Enviar_Correo(strEmail1, strEmail2, mFac & " " & mFec & mAsuEmi, mMsgEmi, Archivo_Pdf(), strDocXml)
    End Sub

    ''' <summary>
    ''' Envía sólo el PDF de la factura al correo del cliente; bolInter queda True si se envió.
    ''' </summary>
    Private Sub Enviar_EmailPdf()
        bolInter = Enviar_Correo(strEmail1, strEmail2, mFac & " " & mFec & mAsuEmi, mMsgEmi, Archivo_Pdf())
    End Sub

    ''' <summary>
    ''' Manda el resumen de la facturación periódica (lstFacSemMsg) al correo de avisos de
    ''' RfcParametros (strEmailFacSemMsg).
    ''' </summary>
    Private Sub SendErrorsLogEmail()
        If String.IsNullOrEmpty(strEmailFacSemMsg) OrElse strEmailFacSemMsg.Trim = "" Then Exit Sub
        If Not Enviar_Correo(strEmailFacSemMsg, "", "Facturación periódica de notas a crédito " & Today.ToShortDateString, _
                             String.Join(vbCrLf, lstFacSemMsg.ToArray())) Then
            strMsgLog = "SendErrorsLogEmail - No se envió el correo a " & strEmailFacSemMsg
            Grabar_ErrLog()
        End If
    End Sub

    Private WithEvents tmrPicCfd As New Timer

    ''' <summary>
    ''' Consulta de clientes desde el logo CFD, como en frmKio_Kiosco y frmKio_5Imprimir: abre
    ''' frmKio_ConCli con los clientes del RFC capturado y carga el cliente elegido. Se abre al
    ''' pasar el tiempo de doble clic, para que un doble clic llegue a PicCfd_DoubleClick.
    ''' </summary>
    Private Sub PicCfd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PicCfd.Click
        tmrPicCfd.Interval = SystemInformation.DoubleClickTime
        tmrPicCfd.Start()
    End Sub

    Private Sub tmrPicCfd_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrPicCfd.Tick
        tmrPicCfd.Stop()
        mCliRfc = txtRfc.Text.Trim
        Cursor.Current = Cursors.WaitCursor
        Dim frmNew As New frmKio_ConCli()
        frmNew.ShowDialog()
        Cursor.Current = Cursors.Default
        Proceso_consultarClientes()
        If modClaveCli <> "" Then Leer_Cli()
    End Sub

End Class
