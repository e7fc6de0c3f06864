' Collects INE entries in one of three layouts chosen by two combos. On acceptance, it publishes
' the result through module variables such as mIne, mIneSel, mMsgIne and mDavCdx. On load, rows
' from vwIne are fetched into dasCdx, and the table's default view davCdx is bound to grdCdx; each
' view row holds an entity, an ambit and five IDs. Habilitar_Campos switches which inputs are
' live. Grabar runs Asignar_Variables, Validar_Campos and Registra_EnGrid in that order to add or
' overwrite a row, and clicking a row loads it back for editing or deletion. Aceptar validates
' through Validar_Info, then builds the summary text in Asignar_mMsgIne.
Option Explicit On
Option Infer On

Imports System.Data.SqlClient
Imports System.Drawing.Printing

Public Class frmRfc_AltaIne

    ''' <summary>
    ''' Opened, closed and disposed only inside Cargar_FormatoCdx; no other method in the form uses
    ''' the database.
    ''' </summary>
    Private cnnBDRFC As New SqlConnection
    Private dapCdx As New SqlDataAdapter
    Private dasCdx As New DataSet
    Private cmdCdx As New SqlCommand
    Private strCdx As String
    ''' <summary>
    ''' Default view of tabCdx and the data source of grdCdx; grid row indexes are used directly as
    ''' indexes into this view.
    ''' </summary>
    Private davCdx As New DataView
    Private datCdx As New DataTable
    Private intI As Integer
    ''' <summary>
    ''' Set by Validar_Info, Validar_Campos and Validar_Ids; the button handlers go on only while it
    ''' is False.
    ''' </summary>
    Private bolErr As Boolean
    ''' <summary>
    ''' True means the next Grabar appends a row; False, set by a grid click, means it overwrites
    ''' the row at grdCdx.CurrentRowIndex.
    ''' </summary>
    Private bolNvoCdx As Boolean
    ''' <summary>
    ''' Staging values filled by Asignar_Variables and Asignar_Ids and written to the view by
    ''' Registra_EnGrid; fields that do not apply to the current layout hold empty strings.
    ''' </summary>
    Private strEnt As String
    Private strAmb As String
    Private strId1 As String
    Private strId2 As String
    Private strId3 As String
    Private strId4 As String
    Private strId5 As String

    ''' <summary>
    ''' The view is loaded and bound first because later methods read its columns aEnt, aAmb and
    ''' aId1 to aId5.
    ''' </summary>
    Private Sub frmRfc_AltaIne_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Cargar_FormatoCdx()
        Inicializar_Variables()

        'carga el logo sierra
        Dim clase1 As claseLogoSierra

        Dim claseResize As New claseResizeForm
        claseResize.ResizeForm(Me, mWidht, mHeight)
        mGrd = grdCdx
        claseResize.ResizeGrid()

        'exhibe el logo sierra
        Me.CenterToScreen()

        clase1 = New claseLogoSierra
        clase1.clase_ExhibeLogo()

        ' If the logo image or icon cannot be assigned, the error is ignored and the form keeps
        ' its designer defaults.
        Try
            Me.PicLogo.Image = clase1.clase_picLogo1c
        Catch ex As Exception
        End Try

        Try
            Me.Icon = clase1.clase_icon
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Setting the combo indexes to 0 can raise SelectedIndexChanged and run Habilitar_Campos; the
    ''' lines after it then force the single-ID layout, with entity, ambit and the five ID boxes
    ''' disabled.
    ''' </summary>
    Private Sub Inicializar_Variables()

        bolNvoCdx = True
        mMsgIne = ""
        cmbTipPro.SelectedIndex = 0
        cmbCom.SelectedIndex = 0
        txtIdCnt.Text = ""
        cmbTipPro.Enabled = True
        cmbCom.Enabled = True
        txtIdCnt.Enabled = True
        cmbEnt.SelectedIndex = 0
        cmbAmb.SelectedIndex = 0
        txtIdCnt.Text = ""
        cmbEnt.Enabled = False
        cmbAmb.Enabled = False
        Inicializar_Ids()

        txtIdCnt1.Enabled = False
        txtIdCnt2.Enabled = False
        txtIdCnt3.Enabled = False
        txtIdCnt4.Enabled = False
        txtIdCnt5.Enabled = False


    End Sub

    Private Sub cmbTipPro_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTipPro.SelectedIndexChanged
        Habilitar_Campos()
    End Sub

    Private Sub cmbCom_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCom.SelectedIndexChanged
        Habilitar_Campos()
    End Sub

    ''' <summary>
    ''' Maps the combo pair to mIneSel: process 0 with committee 0 gives 1 (one ID in txtIdCnt,
    ''' Grabar disabled), process 0 with committee 1 or 2 gives 2 (entity plus up to five IDs), and
    ''' process 1 or 2 gives 3 (entity, ambit and IDs, with the committee locked). Rows already in
    ''' the grid are kept across these changes.
    ''' </summary>
    Private Sub Habilitar_Campos()

        ' Any layout change drops a pending edit, so the next Grabar appends instead of
        ' overwriting the clicked row.
        bolNvoCdx = True
        Select Case cmbTipPro.SelectedIndex
            Case 0
                cmbCom.Enabled = True
                Select Case cmbCom.SelectedIndex
                    Case 0
                        mIneSel = 1
                        txtIdCnt.Enabled = True
                        txtIdCnt.Text = ""
                        cmbEnt.Enabled = False
                        cmbAmb.Enabled = False

                        txtIdCnt1.Text = ""
                        txtIdCnt1.Enabled = False
                        txtIdCnt2.Text = ""
                        txtIdCnt2.Enabled = False
                        txtIdCnt3.Text = ""
                        txtIdCnt3.Enabled = False
                        txtIdCnt4.Text = ""
                        txtIdCnt4.Enabled = False
                        txtIdCnt5.Text = ""
                        txtIdCnt5.Enabled = False
                        btnGrabar.Enabled = False
                    Case 1, 2
                        mIneSel = 2
                        txtIdCnt.Text = ""
                        txtIdCnt.Enabled = False
                        cmbEnt.Enabled = True
                        cmbAmb.Enabled = False

                        txtIdCnt1.Text = ""
                        txtIdCnt1.Enabled = True
                        txtIdCnt2.Text = ""
                        txtIdCnt2.Enabled = True
                        txtIdCnt3.Text = ""
                        txtIdCnt3.Enabled = True
                        txtIdCnt4.Text = ""
                        txtIdCnt4.Enabled = True
                        txtIdCnt5.Text = ""
                        txtIdCnt5.Enabled = True
                        txtIdCnt5.Enabled = True
                        btnGrabar.Enabled = True
                End Select
            Case 1, 2
                mIneSel = 3
                cmbCom.Enabled = False
                txtIdCnt.Text = ""
                txtIdCnt.Enabled = False
                fraCdx.Enabled = True
                cmbEnt.Enabled = True
                cmbAmb.Enabled = True

                txtIdCnt1.Text = ""
                txtIdCnt1.Enabled = True
                txtIdCnt2.Text = ""
                txtIdCnt2.Enabled = True
                txtIdCnt3.Text = ""
                txtIdCnt3.Enabled = True
                txtIdCnt4.Text = ""
                txtIdCnt4.Enabled = True
                txtIdCnt5.Text = ""
                txtIdCnt5.Enabled = True
                txtIdCnt5.Enabled = True
                btnGrabar.Enabled = True
        End Select

    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click

        ' mIne = 1 tells the caller the data was accepted. It is set only after validation
        ' passes, so it stays 0 if validation fails and the form stays open.
        mIne = 0
        Validar_Info()
        If bolErr = False Then
            mIne = 1

            intI = davCdx.Count
            ' DataView is a reference type, so the caller gets the same view object and sees every
            ' row entered in the grid.
            mDavCdx = davCdx
            intI = mDavCdx.Count

            ' Runs after Validar_Info has set mIneSel from the current combos, which selects the
            ' summary format.
            Asignar_mMsgIne()

            Me.Close()
        End If

    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click

        ' Cancel clears the flag and the message, so the caller receives no INE data.
        mIne = 0
        mMsgIne = ""
        Me.Close()

    End Sub

    ''' <summary>
    ''' Builds the one-line summary for the caller. For example, in layout 2 with process P,
    ''' committee C and one row with entity E, aId1 7 and aId3 9, the result is "INE  Proceso P
    ''' Comité C  Entidad E  Id 7 9". Empty ID columns are skipped, so no extra spaces appear.
    ''' </summary>
    Private Sub Asignar_mMsgIne()

        Select Case mIneSel
            Case 1
                mMsgIne = "INE  Proceso " & cmbTipPro.SelectedItem & "  Comité " & cmbCom.SelectedItem & "  Id " & txtIdCnt.Text
            Case 2
                mMsgIne = "INE  Proceso " & cmbTipPro.SelectedItem & "  Comité " & cmbCom.SelectedItem
                For intI = 0 To davCdx.Count - 1
                    mMsgIne = mMsgIne & "  Entidad " & davCdx(intI)("aEnt") & "  Id"
                    If Not davCdx(intI)("aId1") = "" Then
                        mMsgIne = mMsgIne & " " & davCdx(intI)("aId1")
                    End If
                    If Not davCdx(intI)("aId2") = "" Then
                        mMsgIne = mMsgIne & " " & davCdx(intI)("aId2")
                    End If
                    If Not davCdx(intI)("aId3") = "" Then
                        mMsgIne = mMsgIne & " " & davCdx(intI)("aId3")
                    End If
                    If Not davCdx(intI)("aId4") = "" Then
                        mMsgIne = mMsgIne & " " & davCdx(intI)("aId4")
                    End If
                    If Not davCdx(intI)("aId5") = "" Then
                        mMsgIne = mMsgIne & " " & davCdx(intI)("aId5")
                    End If

                Next intI
            Case 3
                mMsgIne = "INE  Proceso " & cmbTipPro.SelectedItem

                For intI = 0 To davCdx.Count - 1
                    ' Layout 3 adds each row's ambit and leaves out the committee, which is locked
                    ' in that layout.
                    mMsgIne = mMsgIne & "  Entidad " & davCdx(intI)("aEnt") & "  Ambito " & davCdx(intI)("aAmb") & " Id"
                    If Not davCdx(intI)("aId1") = "" Then
                        mMsgIne = mMsgIne & " " & davCdx(intI)("aId1")
                    End If
                    If Not davCdx(intI)("aId2") = "" Then
                        mMsgIne = mMsgIne & " " & davCdx(intI)("aId2")
                    End If
                    If Not davCdx(intI)("aId3") = "" Then
                        mMsgIne = mMsgIne & " " & davCdx(intI)("aId3")
                    End If
                    If Not davCdx(intI)("aId4") = "" Then
                        mMsgIne = mMsgIne & " " & davCdx(intI)("aId4")
                    End If
                    If Not davCdx(intI)("aId5") = "" Then
                        mMsgIne = mMsgIne & " " & davCdx(intI)("aId5")
                    End If

                Next intI

        End Select

    End Sub

    ''' <summary>
    ''' Checks what Aceptar needs and copies the process, committee and ID into the module
    ''' variables. Layout 1 requires a non-blank txtIdCnt. Layouts 2 and 3 require at least one grid
    ''' row, whatever is still typed in the ID boxes; anything not yet saved with Grabar is not
    ''' counted.
    ''' </summary>
    Private Sub Validar_Info()

        bolErr = False
        Select Case cmbTipPro.SelectedIndex
            Case 0
                mIneTp = cmbTipPro.SelectedItem.ToString
                mIneCom = cmbCom.SelectedItem.ToString
                Select Case cmbCom.SelectedIndex
                    Case 0
                        mIneSel = 1
                        Try
                            mIneId = txtIdCnt.Text.Trim
                        Catch ex As Exception
                            mIneId = ""
                        End Try
                        If mIneId = "" Then
                            Beep()
                            bolErr = True
                            MessageBox.Show("Debe indicar el ID Cnt", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            txtIdCnt.Focus()
                            Exit Sub
                        End If
                    Case 1, 2
                        mIneSel = 2
                        mIneId = ""
                        If davCdx.Count = 0 Then
                            Beep()
                            bolErr = True
                            MessageBox.Show("Debe indicar Entidades e IDs", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Sub
                        End If
                End Select
            Case 1, 2
                mIneSel = 3
                mIneTp = cmbTipPro.SelectedItem.ToString
                mIneCom = ""
                mIneId = ""
                If davCdx.Count = 0 Then
                    Beep()
                    bolErr = True
                    MessageBox.Show("Debe indicar Entidades e IDs", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Called only by Grabar; layout 1 has nothing to check here because its single ID is checked
    ''' on Aceptar.
    ''' </summary>
    Private Sub Validar_Campos()

        bolErr = False
        Select Case cmbTipPro.SelectedIndex
            Case 0
                Select Case cmbCom.SelectedIndex
                    Case 0
                    Case 1, 2
                        Validar_Ids()
                End Select
            Case 1, 2
                Validar_Ids()
        End Select

    End Sub

    ''' <summary>
    ''' Fails only when all five ID boxes are empty, so a single filled box is enough; focus then
    ''' moves to the first box.
    ''' </summary>
    Private Sub Validar_Ids()

        If txtIdCnt1.Text = "" And txtIdCnt1.Text = "" And _
            txtIdCnt2.Text = "" And txtIdCnt3.Text = "" And _
            txtIdCnt4.Text = "" And txtIdCnt5.Text = "" Then
            Beep()
            bolErr = True
            MessageBox.Show("Debe indicar al menos un ID", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtIdCnt1.Focus()
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' New rows are appended to the view and appear in the grid at once. In edit mode, the row at
    ''' the grid's current index is overwritten instead. Errors on either path are shown but not
    ''' rethrown, so Grabar still clears the ID boxes afterwards.
    ''' </summary>
    Private Sub Registra_EnGrid()

        If bolNvoCdx = True Then
            Dim dvr As DataRowView
            Try
                'agrega registro al datagrid
                dvr = davCdx.AddNew
                ' The seven columns are written between BeginEdit and EndEdit, so the new row is
                ' committed to the view only once all its fields are set.
                dvr.BeginEdit()
                dvr("aEnt") = strEnt
                dvr("aAmb") = strAmb
                dvr("aId1") = strId1
                dvr("aId2") = strId2
                dvr("aId3") = strId3
                dvr("aId4") = strId4
                dvr("aId5") = strId5
                dvr.EndEdit()
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try
        Else
            ' Uses the grid's current row index as the view index; this works because the grid is
            ' bound straight to davCdx.
            Try
                'modifica registro en la vista
                davCdx.Item(grdCdx.CurrentRowIndex)("aEnt") = strEnt
                davCdx.Item(grdCdx.CurrentRowIndex)("aAmb") = strAmb
                davCdx.Item(grdCdx.CurrentRowIndex)("aId1") = strId1
                davCdx.Item(grdCdx.CurrentRowIndex)("aId2") = strId2
                davCdx.Item(grdCdx.CurrentRowIndex)("aId3") = strId3
                davCdx.Item(grdCdx.CurrentRowIndex)("aId4") = strId4
                davCdx.Item(grdCdx.CurrentRowIndex)("aId5") = strId5
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Reads the inputs that matter for the current layout into the staging fields and stores empty
    ''' strings for the rest. For example, layout 2 stores the entity but an empty ambit, and layout
    ''' 1 stores neither.
    ''' </summary>
    Private Sub Asignar_Variables()

        Select Case cmbTipPro.SelectedIndex
            Case 0
                Select Case cmbCom.SelectedIndex
                    Case 0
                        mIneSel = 1
                        strEnt = ""
                        strAmb = ""
                        Asignar_Ids()
                    Case 1, 2
                        mIneSel = 2
                        strEnt = cmbEnt.SelectedItem.ToString
                        strAmb = ""
                        Asignar_Ids()
                End Select
            Case 1, 2
                mIneSel = 3
                strEnt = cmbEnt.SelectedItem.ToString
                strAmb = cmbAmb.SelectedItem.ToString
                Asignar_Ids()
        End Select

    End Sub

    ''' <summary>
    ''' Each ID is trimmed; if reading a box fails, that ID becomes an empty string and the save
    ''' goes on.
    ''' </summary>
    Private Sub Asignar_Ids()

        Try
            strId1 = txtIdCnt1.Text.Trim
        Catch ex As Exception
            strId1 = ""
        End Try
        Try
            strId2 = txtIdCnt2.Text.Trim
        Catch ex As Exception
            strId2 = ""
        End Try
        Try
            strId3 = txtIdCnt3.Text.Trim
        Catch ex As Exception
            strId3 = ""
        End Try
        Try
            strId4 = txtIdCnt4.Text.Trim
        Catch ex As Exception
            strId4 = ""
        End Try
        Try
            strId5 = txtIdCnt5.Text.Trim
        Catch ex As Exception
            strId5 = ""
        End Try

    End Sub

    Private Sub Inicializar_Ids()

        txtIdCnt1.Text = ""
        txtIdCnt2.Text = ""
        txtIdCnt3.Text = ""
        txtIdCnt4.Text = ""
        txtIdCnt5.Text = ""

    End Sub

    ''' <summary>
    ''' Fills tabCdx with the vwIne rows that match the fixed aEnt filter; the returned columns are
    ''' the aEnt, aAmb and aId1 to aId5 fields the rest of the form reads and writes. The Finally
    ''' block closes and disposes the connection whether or not the fill succeeds. On failure, a
    ''' message is shown and the grid is not bound.
    ''' </summary>
    Private Sub Cargar_FormatoCdx()

        Try
            dasCdx.Clear()
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            strCdx = "SELECT * FROM vwIne WHERE aEnt = 'AAAA'"
            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDRFC)
            dapCdx.Fill(dasCdx, "tabCdx")
            davCdx = New DataView
            davCdx = dasCdx.Tables("tabCdx").DefaultView
            grdCdx.DataSource = davCdx
        Catch Ex As Exception
            MessageBox.Show(Ex.Message.ToString)
        Finally
            dapCdx.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Handles both single and double clicks. Loads the current grid row into the entity, ambit and
    ''' ID inputs, shows Borrar and switches Grabar to overwrite mode; with an empty view, nothing
    ''' changes.
    ''' </summary>
    Private Sub grdCdx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdCdx.Click, grdCdx.DoubleClick

        Dim intFilSel As Integer

        intFilSel = grdCdx.CurrentRowIndex

        grdCdx.CurrentRowIndex = intFilSel
        If davCdx.Count > 0 Then
            'asigna formulario
            cmbEnt.SelectedItem = davCdx(grdCdx.CurrentRowIndex)("aEnt").ToString
            cmbAmb.SelectedItem = davCdx(grdCdx.CurrentRowIndex)("aAmb").ToString
            txtIdCnt1.Text = davCdx(grdCdx.CurrentRowIndex)("aId1").ToString
            txtIdCnt2.Text = davCdx(grdCdx.CurrentRowIndex)("aId2").ToString
            txtIdCnt3.Text = davCdx(grdCdx.CurrentRowIndex)("aId3").ToString
            txtIdCnt4.Text = davCdx(grdCdx.CurrentRowIndex)("aId4").ToString
            txtIdCnt5.Text = davCdx(grdCdx.CurrentRowIndex)("aId5").ToString
            grdCdx.Select(grdCdx.CurrentRowIndex)
            btnBorrar.Visible = True
            bolNvoCdx = False
        End If


    End Sub

    ''' <summary>
    ''' The order matters: Asignar_Variables fills the staging fields that Registra_EnGrid writes,
    ''' and Validar_Campos sets bolErr before the write. After a save, the ID boxes are cleared and
    ''' the form returns to append mode, while entity and ambit keep their selection for the next
    ''' row.
    ''' </summary>
    Private Sub btnGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGrabar.Click

        Asignar_Variables()
        Validar_Campos()

        If bolErr = False Then
            Registra_EnGrid()

            Inicializar_Ids()
            btnBorrar.Visible = False
            bolNvoCdx = True
        End If


    End Sub

    ''' <summary>
    ''' CurrentRowIndex is -1 when the grid has no current row. Otherwise the row is deleted through
    ''' the view at the grid's index, and the form returns to append mode with empty ID boxes.
    ''' </summary>
    Private Sub btnBorrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBorrar.Click

        If Me.grdCdx.CurrentRowIndex <> -1 Then
            Me.davCdx.Delete(Me.grdCdx.CurrentRowIndex)
            btnBorrar.Visible = False
            Inicializar_Ids()
            bolNvoCdx = True
        End If


    End Sub

End Class
