''' <summary>
''' Lets the user build a comma-separated list of two-character payment method codes by ticking
''' check boxes, and hands the list back through the shared mMetPagDes. On load, the existing
''' mMetPagDes is parsed into the list, and the matching boxes are ticked and locked. Each later
''' tick appends its code through Asignar_metPag, which also ticks and disables the matching box.
''' The flags bLoad and bolBorrar silence the CheckedChanged handlers while code, rather than the
''' user, changes the boxes. Aceptar and any close copy the list back to mMetPagDes, and Borrar
''' empties the list and re-enables the boxes.
''' </summary>
Public Class frmRfc_AltaMetPag
    ''' <summary>
    ''' Code currently being added; Asignar_metPag, Seleccionar_checkBox and NoSeleccionar_checkBox
    ''' all read it, so it must be set before any of them is called.
    ''' </summary>
    Dim strNum As String
    ''' <summary>
    ''' Accumulated list, such as "01,04,28", with commas and no spaces.
    ''' </summary>
    Dim strFilMp As String

    Dim intLen As Integer
    Dim intI As Integer
    ''' <summary>
    ''' True only while Verificar_MetPag runs in Load, so the boxes it ticks do not append their
    ''' codes a second time through the handlers.
    ''' </summary>
    Dim bLoad As Boolean
    Dim bolFin As Boolean
    ''' <summary>
    ''' True only inside btnBorrar_Click while it unticks every box.
    ''' </summary>
    Dim bolBorrar As Boolean

    Private Sub frmRfc_AltaMetPag_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        strFilMp = ""
        strNum = ""
        bolBorrar = False
        bLoad = True
        ' bLoad must be set before this call and cleared after it; otherwise each preloaded tick
        ' would fire its handler and append the same code again.
        Verificar_MetPag()
        bLoad = False

        ' Character 42 of mVecRfc being "1" decides whether the NA option is offered;
        ' btnBorrar_Click repeats the same test before re-enabling it.
        If Mid(mVecRfc, 42, 1) = "1" Then
            chkNA.Visible = True
        Else
            chkNA.Visible = False
        End If

        'Tamaños del form
        Dim objResize As New claseResizeForm
        objResize.ResizeForm(Me, mWidht, mHeight)

        CenterToScreen()

        'Poner logotipo
        Dim objLogo As New claseLogoSierra
        objLogo.clase_ExhibeLogo()
        ' Logo and icon are set in separate Try blocks, so a failure on one still lets the other
        ' be set, and either failure is silently ignored.
        Try
            PicLogo.Image = objLogo.clase_picLogo1c
        Catch ex As Exception
        End Try

        Try
            Me.Icon = objLogo.clase_icon
        Catch ex As Exception
        End Try

    End Sub


    ''' <summary>
    ''' Runs on every close, including the one from btnAceptar, so closing with the window's close
    ''' box also returns the current list, which after Borrar is an empty string.
    ''' </summary>
    Private Sub frmRfc_AltaMetPag_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        mMetPagDes = strFilMp
    End Sub

    Private Sub chk01_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk01.CheckedChanged
        ' Every box handler follows this pattern: ignore events raised during load or clear,
        ' record the code, then append it. Because Seleccionar_checkBox disables the box, the user
        ' can tick it only once, and setting Checked to True when it is already True raises no
        ' further event.
        If bLoad = True Then Exit Sub
        If bolBorrar = True Then Exit Sub
        strNum = "01"
        Asignar_metPag()
    End Sub

    Private Sub chk04_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk04.CheckedChanged
        If bLoad = True Then Exit Sub
        If bolBorrar = True Then Exit Sub
        strNum = "04"
        Asignar_metPag()
    End Sub

    Private Sub chk28_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk28.CheckedChanged
        If bLoad = True Then Exit Sub
        If bolBorrar = True Then Exit Sub
        strNum = "28"
        Asignar_metPag()
    End Sub

    Private Sub chk02_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk02.CheckedChanged
        If bLoad = True Then Exit Sub
        If bolBorrar = True Then Exit Sub
        strNum = "02"
        Asignar_metPag()
    End Sub

    Private Sub chk03_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk03.CheckedChanged
        If bLoad = True Then Exit Sub
        If bolBorrar = True Then Exit Sub
        strNum = "03"
        Asignar_metPag()
    End Sub

    Private Sub chk29_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk29.CheckedChanged
        If bLoad = True Then Exit Sub
        If bolBorrar = True Then Exit Sub
        strNum = "29"
        Asignar_metPag()
    End Sub

    Private Sub chk99_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk99.CheckedChanged
        If bLoad = True Then Exit Sub
        If bolBorrar = True Then Exit Sub
        strNum = "99"
        Asignar_metPag()
    End Sub

    Private Sub chk05_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk05.CheckedChanged
        If bLoad = True Then Exit Sub
        If bolBorrar = True Then Exit Sub
        strNum = "05"
        Asignar_metPag()
    End Sub

    Private Sub chk06_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk06.CheckedChanged
        If bLoad = True Then Exit Sub
        If bolBorrar = True Then Exit Sub
        strNum = "06"
        ' Unlike the other boxes, an unticked event here shows a message and appends nothing; only
        ' a tick appends "06".
        With chk06
            If .Checked = False Then
                Beep()
                MessageBox.Show("Metodo de Pago ya esta asignado", "No autorizado...", MessageBoxButtons.OK)
            Else
                Asignar_metPag()
            End If
        End With
        
    End Sub

    Private Sub chk08_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk08.CheckedChanged
        If bLoad = True Then Exit Sub
        If bolBorrar = True Then Exit Sub
        strNum = "08"
        Asignar_metPag()
    End Sub

    Private Sub chkNA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNA.CheckedChanged
        If bLoad = True Then Exit Sub
        If bolBorrar = True Then Exit Sub
        strNum = "NA"
        Asignar_metPag()
    End Sub


    ''' <summary>
    ''' Appends strNum to the list without checking for duplicates. For example, if strFilMp is "01"
    ''' and strNum is "04", the list becomes "01,04".
    ''' </summary>
    Private Sub Asignar_metPag()
        If strFilMp = "" Then
            strFilMp = strNum
        Else
            strFilMp = strFilMp & "," & strNum
        End If
        lblMetPag.Text = strFilMp
        Seleccionar_checkBox()
    End Sub

    ''' <summary>
    ''' Reads two characters at positions 1, 4, 7 and so on, which assumes two-character codes
    ''' separated by one comma. For "01,04": Mid(1,2) gives "01", Mid(4,2) gives "04", and Mid(7,2)
    ''' gives "", which ends the loop. A short piece such as the "4" in "01,4" is still appended to
    ''' the list but matches no box.
    ''' </summary>
    Private Sub Verificar_MetPag()
        bolFin = False
        intI = 1
        Do Until bolFin = True
            Try
                strNum = Mid(mMetPagDes, intI, 2)
                If strNum = "" Then
                    bolFin = True
                    Exit Do
                End If

                Asignar_metPag()
                intI = intI + 3
            Catch ex As Exception
                ' Any exception ends the loop and keeps the codes parsed so far.
                bolFin = True
            End Try

        Loop


    End Sub

    ''' <summary>
    ''' Ticks and disables the box for strNum so the user cannot append the same code again; a code
    ''' with no matching case changes nothing.
    ''' </summary>
    Private Sub Seleccionar_checkBox()

        Select Case strNum
            Case "01"
                chk01.Checked = True
                chk01.Enabled = False
            Case "04"
                chk04.Checked = True
                chk04.Enabled = False
            Case "28"
                chk28.Checked = True
                chk28.Enabled = False
            Case "02"
                chk02.Checked = True
                chk02.Enabled = False
            Case "03"
                chk03.Checked = True
                chk03.Enabled = False
            Case "29"
                chk29.Checked = True
                chk29.Enabled = False
            Case "99"
                chk99.Checked = True
                chk99.Enabled = False
            Case "05"
                chk05.Checked = True
                chk05.Enabled = False
            Case "06"
                chk06.Checked = True
                chk06.Enabled = False
            Case "08"
                chk08.Checked = True
                chk08.Enabled = False
            Case "NA"
                chkNA.Checked = True
                chkNA.Enabled = False

        End Select 'Select Case strNum
    End Sub

    ''' <summary>
    ''' Unticks the box for strNum but leaves its Enabled state and strFilMp unchanged.
    ''' </summary>
    Private Sub NoSeleccionar_checkBox()

        Select Case strNum
            Case "01"
                chk01.Checked = False
            Case "04"
                chk04.Checked = False
            Case "28"
                chk28.Checked = False
            Case "02"
                chk02.Checked = False
            Case "03"
                chk03.Checked = False
            Case "29"
                chk29.Checked = False
            Case "99"
                chk99.Checked = False
            Case "05"
                chk05.Checked = False
            Case "06"
                chk06.Checked = False
            Case "08"
                chk08.Checked = False
            Case "99"
                chk99.Checked = False
            Case "NA"
                chkNA.Checked = False
        End Select 'Select Case strNum
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' An empty list is refused, and the form stays open.
        If strFilMp = "" Then
            Beep()
            MessageBox.Show("Debe seleccionar un metodo de pago", "No auorizado...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        mMetPagDes = strFilMp
        Me.Close()
    End Sub

    Private Sub btnBorrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBorrar.Click

        ' bolBorrar is set before the boxes are unticked, so each CheckedChanged handler returns
        ' early; without it, chk06 would show its message while the list is being cleared.
        bolBorrar = True
        chk01.Checked = False
        chk04.Checked = False
        chk28.Checked = False
        chk02.Checked = False
        chk03.Checked = False
        chk29.Checked = False
        chk99.Checked = False
        chk05.Checked = False
        chk06.Checked = False
        chk08.Checked = False
        chkNA.Checked = False

        chk01.Enabled = True
        chk04.Enabled = True
        chk28.Enabled = True
        chk02.Enabled = True
        chk03.Enabled = True
        chk29.Enabled = True
        chk99.Enabled = True
        chk05.Enabled = True
        chk06.Enabled = True
        chk08.Enabled = True
        ' NA is re-enabled only when the same mVecRfc flag that made it visible in Load is set.
        If Mid(mVecRfc, 42, 1) = "1" Then
            chkNA.Enabled = True
        End If
        lblMetPag.Text = ""

        ' Clearing the list here means a close that follows returns an empty mMetPagDes.
        strFilMp = ""
        bolBorrar = False
    End Sub
    '*******************************************************************************************************************************
    'http://www.sat.gob.mx/sitio_internet/formas_pago/metodos_de_pago/30_9115.html
    '01 Efectivo
    '02 Cheque nominativo
    '03 Transferencia electrónica de fondos
    '04 Tarjeta de crédito
    '05 Monedero electrónico
    '06 Dinero electrónico
    '08 Vales de despensa
    '28 Tarjeta de débito
    '29 Tarjeta de servicio
    '99 Otros
    'NA   No Aplica

End Class
