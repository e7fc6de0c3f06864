Imports ComponentAce.Compression.Archiver
Imports System.Xml

Partial Public Class frmKio_5Imprimir
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Grabar_Temp reads strTem and strArch, so each pair is set right before its call. ChDir comes
    ''' first because the bare file names resolve against the current directory.
    ''' </summary>
    Private Sub Crear_Temps()
        ChDir(strPathDocs)

        strTem = "Temp1.dat"
        strArch = modPathSvrSieSqlHtp
        Grabar_Temp()

        strTem = "Temp2.dat"
        strArch = modPathCarpPcHtp
        Grabar_Temp()

        strTem = "Temp3.dat"
        strArch = modPathCarpSvrSieHtp
        Grabar_Temp()

        strTem = "Temp4.dat"
        strArch = modArchHtp
        Grabar_Temp()

        strTem = "Temp5.dat"
        strArch = modTitHtp
        Grabar_Temp()
    End Sub

    ''' <summary>
    ''' Kill throws when the file does not exist, and that error is ignored, so a first run still
    ''' writes.
    ''' </summary>
    Private Sub Grabar_Temp()
        Dim exc As Exception
        Try
            Kill(strTem)
        Catch exc
        End Try

        strRegTem.RegTem = strArch

        Dim exc2 As Exception
        Try
            ' The file uses random mode with 128-byte records. FilePut with no record number
            ' writes record 1, and any write error is swallowed. File number 1 is shared with the
            ' other file routines, so none of them may hold it open here.
            FileOpen(1, strTem, OpenMode.Random, , , 128)
            FilePut(1, strRegTem)
            FileClose(1)
        Catch exc2
        Finally
            FileClose(1)
        End Try
    End Sub

    ''' <summary>
    ''' This deletes the same five names Crear_Temps wrote. ChDir is needed again because Borra uses
    ''' bare names.
    ''' </summary>
    Private Sub Borrar_Temp()
        ChDir(strPathDocs)

        strTem = "Temp1.dat"
        Borra()
        strTem = "Temp2.dat"
        Borra()
        strTem = "Temp3.dat"
        Borra()
        strTem = "Temp4.dat"
        Borra()
        strTem = "Temp5.dat"
        Borra()
    End Sub

    Private Sub Borra()
        Try
            Kill(strTem)
        Catch exc As Exception
        End Try
    End Sub

    ''' <summary>
    ''' This extracts only the entry strOrder1 from the backup zip into mstrPathRfc. Errors are
    ''' swallowed, and Leer_FechaOrder1 falls back to today when that file is absent.
    ''' </summary>
    Private Sub Descompacta_Bk()
        ChDir(mstrPathRfc)
        Try
            strZip = mstrPathRfc & "\" & strBKmmddaaaa

            With ZipForge1
                .FileName = strZip
                .OpenArchive(IO.FileMode.Open)
                .BaseDir = mstrPathRfc
                .ExtractFiles(strOrder1)
            End With
        Catch exc As Exception
        Finally
            ZipForge1.CloseArchive()
        End Try
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        mPan = 0
        Cursor.Current = Cursors.WaitCursor
        Close()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' mEma "1" marks an emailed invoice. Imprimir_FacturaEma sets mPan to 0 when nothing was
    ''' stamped, which closes the form here.
    ''' </summary>
    Private Sub btnEnviar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnviar.Click
        Cursor.Current = Cursors.WaitCursor
        mPan = 1 : mEma = "1"
        frmProcesando.Show("PROCESANDO FACTURA", "POR FAVOR ESPERE...", "GRACIAS POR SER ECOLOGICO")
        Imprimir_FacturaEma()
        frmProcesando.Hide()
        Cursor.Current = Cursors.Default
        If mPan = 0 Then Close()
    End Sub

    Public Sub remueveBlancos()
        ' The document is copied into LINQ, cleaned, and loaded back into doc, replacing its
        ' content. The UTF-8 declaration is then put back in front of the root.
        Dim linqDoc = XDocument.Load(doc.CreateNavigator().ReadSubtree)
        Dim root = linqDoc.Root
        root = RemoveAllemptys(linqDoc.Root, True)
        doc.Load(root.CreateReader())

        Dim declaration = doc.CreateXmlDeclaration("1.0", "UTF-8", Nothing)
        Dim newroot = doc.DocumentElement
        doc.InsertBefore(declaration, newroot)
        doc.PreserveWhitespace = False
    End Sub

    ''' <summary>
    ''' The walk runs from the last attribute back and saves PreviousAttribute before Remove,
    ''' because a removed attribute no longer links to its siblings. Empty sello, noCertificado and
    ''' certificado are kept. For example, Serie="" is dropped while sello="" stays.
    ''' </summary>
    Private Function RemoveAllemptys(el As XElement, Optional includeChildNodes As Boolean = False) As XElement
        Dim attr As Object = el.LastAttribute
        Dim temp As Object
        While attr IsNot Nothing
            temp = attr.PreviousAttribute
            If attr.Value = "" Then
                If attr.Name <> "sello" AndAlso attr.Name <> "noCertificado" AndAlso attr.Name <> "certificado" Then
                    attr.Remove()
                End If
            End If
            attr = temp
        End While
        If includeChildNodes Then
            ' Descendants already covers every level below, so each recursive call leaves
            ' includeChildNodes False and clears only its own element.
            For Each x As Object In el.Descendants()
                RemoveAllemptys(x)
            Next
        End If
        Return el
    End Function

    Private Sub Generar_FolioAntesDeTimbrar()
        ' Position 35 of mVecRfc decides when the internal folio is made: "1" means after
        ' stamping, anything else before. Both routines must be called around stamping so that
        ' exactly one of them generates it.
        If Mid(mVecRfc, 35, 1) = "1" Then
        Else
            Genera_FolioInterno()
        End If
    End Sub

    Private Sub Generar_FolioDespuesDeTimbrar()
        If Mid(mVecRfc, 35, 1) = "1" Then
            Genera_FolioInterno()
        End If
    End Sub

    Private Sub Registrar_FolioNoTimbrado()
        strFechaG = Format(Today.Date, "yyyyMMdd").ToString

        ' The VALUES list is positional, so its order and count must match the RfcFacturas
        ' columns. The row carries the "NO TIMBRADA" label and zero amounts, and PreparaStr(00000)
        ' receives plain 0.
        strFacturas = "INSERT INTO RfcFacturas VALUES (" & PreparaStr(intFolio.ToString) & "," & PreparaStr("NO TIMBRADA") & "," & PreparaStr(strFechaG) & "," & PreparaStr(00000) & "," & PreparaStr(00000) & "," & PreparaStr(00000) & "," & PreparaStr(00000) & "," & PreparaStr(00000) & "," & PreparaStr(00000) & "," & PreparaStr("0") & "," & PreparaStr(00000) & "," & PreparaStr("") & "," & PreparaStr("") & "," & PreparaStr("") & "," & PreparaStr("") & "," & PreparaStr("") & "," & PreparaStr("") & "," & PreparaStr("") & "," & PreparaStr("") & "," & PreparaStr("") & "," & PreparaStr("") & "," & PreparaStr(00000) & "," & PreparaStr(00000) & "," & PreparaStr(strFechaG) & "," & PreparaStr("Z") & "," & PreparaStr(txtCli.Text) & "," & PreparaStr("0") & "," & PreparaStr("") & "," & PreparaStr("") & "," & PreparaStr("") & "," & PreparaStr("") & "," & PreparaStr("") & "," & PreparaStr("") & "," & PreparaStr(00000) & "," & PreparaStr(1) & "," & PreparaStr("") & "," & PreparaStr("") & "," & PreparaStr("1") & "," & PreparaStr("0") & "," & PreparaStr(modTipoSistema) & "," & PreparaStr(strFechaG) & "," & PreparaStr(00000) & "," & PreparaStr("0") & "," & PreparaStr(0) & "," & PreparaStr(0) & "," & PreparaStr(0) & "," & PreparaStr(0) & "," & PreparaStr(0) & "," & PreparaStr("0") & "," & PreparaStr("0") & ")"
        dapFacturas.InsertCommand = New SqlClient.SqlCommand(strFacturas, cnnBDRFC)
        strDatos = strFacturas
        Actualiza_Datos()

        strTipo = "A" : strActividad = "Alta: Factura NO TIMBRADA  " & strFolio.Trim & "  " & Format(decTotal, "#,##0.00").ToString & ", " & txtCli.Text.Trim & " " & txtClaveRfc.Text.Trim & " " & lblNombre.Text.Trim
        ' Activity text longer than 200 characters is cut. A 230-character text keeps its first
        ' 200.
        If Len(strActividad) > 200 Then strActividad = Mid(strActividad, 1, 200)
        Registra_seguridad()
    End Sub

End Class
