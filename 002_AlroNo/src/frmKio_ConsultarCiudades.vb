' Lets the user pick a city from the RfcCiudades table, either by typing in txtNum or by pressing
' on-screen letter buttons. Every table row is loaded once into a DataSet when the form opens.
' After that, each change to the search text only narrows the rows through the RowFilter of the
' shared DataView davCiudades. Both input paths write to txtNum, and its TextChanged event runs
' the refiltering. A click on a grid row copies that row's key, name, country and state into
' module-level variables and closes the form. Cancel closes the form without setting them.
Imports System.Data.SqlClient

Public Class frmKio_ConsultarCiudades
    Inherits System.Windows.Forms.Form

    Dim claExhibeLogo As New claseExhibeLogo
    Dim cnnBDRFC As New SqlConnection

    Dim dapCiudades As New SqlDataAdapter
    Dim dasCiudades As New DataSet
    Dim cmdCiudades As New SqlCommand

    Dim strCiudades As String
    ''' <summary>
    ''' Holds the table's DefaultView after loading. The filter and Asigna_campos both use it, so
    ''' row indexes in the grid line up with rows in this view.
    ''' </summary>
    Dim davCiudades As New DataView

    Dim claRegSeg As New claseRegistraSeguridad
    Dim intMensaje As Integer
    Dim intRenglon As Integer = -1
    Dim intCol As Integer = -1
    Dim intColAnt As Integer = -1
    Dim strColSort As String

    Dim strFiltro As String
    Dim strFilNombre As String
    ''' <summary>
    ''' Search text that the on-screen buttons build up. TextChanged copies txtNum back into it, so
    ''' typed keys and on-screen buttons extend the same text.
    ''' </summary>
    Dim strNum As String

    Private Sub frmRfc_CatalogoCiudades_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        claExhibeLogo.clase_ExhibeLogo()
        ' Clears the selection results up front, so a caller that reads them after Cancel finds
        ' empty strings.
        modClaveCiudad = ""
        modNombreCiudad = ""
        Call Exhibe_grid()
        Call Tool_tips()
        modStrSort = ""
        strNum = ""

        ' The 28th character of mVecRfc decides whether GroupBox3 is shown. Only "1" hides it.
        If Mid(mVecRfc, 28, 1) = "1" Then
            GroupBox3.Visible = False
        Else
            GroupBox3.Visible = True
        End If
        txtNum.Focus()
    End Sub

    Private Sub tbaPrincipal_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbaPrincipal.ButtonClick

    End Sub

    ''' <summary>
    ''' Handles both Click and DoubleClick, so a single click on a row already selects the city and
    ''' closes the form.
    ''' </summary>
    Private Sub grdCiudades_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCiudades.DoubleClick, grdCiudades.Click

        ' Hit-tests the current mouse position, so a click on a column header is told apart from a
        ' click on a row. Header clicks only sort the grid and must not pick a city.
        Dim htiCiudades As DataGrid.HitTestInfo = grdCiudades.HitTest(grdCiudades.PointToClient(Control.MousePosition))
        If grdCiudades.CurrentRowIndex <> -1 AndAlso htiCiudades.Type <> DataGrid.HitTestType.ColumnHeader Then
            Call Asigna_campos()
            Me.Close()
        End If
    End Sub

    Private Sub Inactivar_campos()

        grdCiudades.Enabled = False
        tbaPrincipal.Buttons(1).Enabled = False
        tbaPrincipal.Buttons(3).Enabled = False
    End Sub

    Private Sub Asigna_campos()

        ' CurrentRowIndex indexes the filtered view, not the full table. For example, with the
        ' filter "*SAN*" applied, index 0 is the first matching city.
        modClaveCiudad = davCiudades.Item(grdCiudades.CurrentRowIndex)("RfcCiudades_ClaveCiudad").ToString.Trim
        modNombreCiudad = davCiudades.Item(grdCiudades.CurrentRowIndex)("RfcCiudades_NombreCiudad").ToString.Trim
        mCliPai = davCiudades.Item(grdCiudades.CurrentRowIndex)("RfcCiudades_NombrePais").ToString.Trim
        mCliEdo = davCiudades.Item(grdCiudades.CurrentRowIndex)("RfcCiudades_NombreEstado").ToString.Trim
        ' mCliCiu receives the same trimmed city name as modNombreCiudad.
        mCliCiu = modNombreCiudad

    End Sub

    Private Sub Tool_tips()
        ToolTip1.SetToolTip(grdCiudades, "Doble click en registro para insertar" & Chr(13) & _
        "Click en columna para ordenar")
    End Sub

    Private Sub Exhibe_mensaje()
        ' Only the values 1 and 2 show a message. Any other value of intMensaje shows nothing.
        Select Case intMensaje
            Case 1 : MessageBox.Show("Campo sin información", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Case 2 : MessageBox.Show("No se permite doble click", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Select
        Exit Sub
    End Sub

    Private Sub Exhibe_grid()

        Try

            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            ' The connection is opened once here. The Finally block closes and disposes it whether
            ' or not the fill succeeds.
            cnnBDRFC.Open()

            strCiudades = "SELECT * FROM RfcCiudades "

            dapCiudades = New SqlDataAdapter(strCiudades, cnnBDRFC)
            dasCiudades = New DataSet
            dapCiudades.Fill(dasCiudades, "RfcCiudades")

            If Not dasCiudades Is Nothing Then
                grdCiudades.DataSource = dasCiudades.Tables("RfcCiudades")
                ' Adds the table style only if it is not already there, so the grid's TableStyles
                ' never gets the same style twice.
                If Not grdCiudades.TableStyles.Contains(DataGridTableStyle1) Then grdCiudades.TableStyles.Add(DataGridTableStyle1)

                ' Later filtering works on this view, not on the DataSet.
                davCiudades = dasCiudades.Tables("RfcCiudades").DefaultView

                ' Highlights the first row only when the grid actually has a current row. An empty
                ' result leaves -1 and nothing is selected.
                If grdCiudades.CurrentRowIndex <> -1 Then
                    grdCiudades.Select(0)
                End If
            End If


        Catch sqlExc As Exception
            ' Any failure while loading is reported in a message box, and the form stays open with
            ' whatever the grid already holds.
            MessageBox.Show("Error al exhibir grid: " & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCiudades.Dispose()
            dasCiudades.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try

        ' Shows how many rows the view holds after loading.
        lblReg.Text = davCiudades.Count.ToString

    End Sub


    Private Sub txtNum_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNum.TextChanged
        strNum = txtNum.Text
        ' Every change to the text box, whether typed or set by Proceso, refilters the grid right
        ' away.
        Call Procesa_grid()
    End Sub

    Private Sub Procesa_grid()
        Call Ejecuta_Proceso()
        ' Rebinds the grid to the filtered view, so the grid shows only the rows that passed the
        ' filter.
        grdCiudades.DataSource = davCiudades
        If grdCiudades.CurrentRowIndex <> -1 Then
            grdCiudades.Select(0)
        End If
        lblReg.Text = davCiudades.Count.ToString
    End Sub

    Private Sub Ejecuta_Proceso()

        ' Builds a DataView filter that matches the city name anywhere within it. If EscapaLike
        ' returns SAN, the filter becomes (RfcCiudades_NombreCiudad LIKE '*SAN*'). The asterisks
        ' keep the string from being blank, so PreparaStr never returns NULL here. They also
        ' shield the ends from Trim, so a typed trailing space stays part of the pattern.
        strFilNombre = "(RfcCiudades_NombreCiudad LIKE " & PreparaStr("*" + EscapaLike(txtNum.Text) + "*") & ")"

        strFiltro = strFilNombre
        davCiudades.RowFilter = strFiltro
        ' Also stores the filter in the module variable modStrFiltro.
        modStrFiltro = strFiltro
    End Sub

    ''' <summary>
    ''' Turns a value into a quoted literal for a filter expression. Blank or all-space input
    ''' returns the bare word NULL.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            Return "NULL"
        End If
        ' Doubles each apostrophe so that it cannot end the literal early. For example, O'X
        ' becomes 'O''X'.
        strValor = Replace(strValor, "'", "''")
        Return "'" + strValor.Trim + "'"

    End Function

    ''' <summary>
    ''' Each letter button appends its character to strNum and calls Proceso. The grid is then
    ''' refiltered through txtNum's TextChanged event, not by a direct call here.
    ''' </summary>
    Private Sub btnQ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQ.Click
        strNum = strNum & "Q"
        Call Proceso()
    End Sub

    Private Sub btnE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE.Click
        strNum = strNum & "E"
        Call Proceso()
    End Sub

    Private Sub btnR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnR.Click
        strNum = strNum & "R"
        Call Proceso()
    End Sub

    Private Sub btnW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnW.Click
        strNum = strNum & "W"
        Call Proceso()
    End Sub

    Private Sub btnT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnT.Click
        strNum = strNum & "T"
        Call Proceso()
    End Sub

    Private Sub btnY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnY.Click
        strNum = strNum & "Y"
        Call Proceso()
    End Sub

    Private Sub btnU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnU.Click
        strNum = strNum & "U"
        Call Proceso()
    End Sub

    Private Sub btnI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnI.Click
        strNum = strNum & "I"
        Call Proceso()
    End Sub

    Private Sub btnO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnO.Click
        strNum = strNum & "O"
        Call Proceso()
    End Sub

    Private Sub btnP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnP.Click
        strNum = strNum & "P"
        Call Proceso()
    End Sub

    Private Sub btnA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnA.Click
        strNum = strNum & "A"
        Call Proceso()
    End Sub

    Private Sub btnS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnS.Click
        strNum = strNum & "S"
        Call Proceso()
    End Sub

    Private Sub btnD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnD.Click
        strNum = strNum & "D"
        Call Proceso()
    End Sub

    Private Sub btnF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnF.Click
        strNum = strNum & "F"
        Call Proceso()
    End Sub

    Private Sub btnG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnG.Click
        strNum = strNum & "G"
        Call Proceso()
    End Sub

    Private Sub btnH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnH.Click
        strNum = strNum & "H"
        Call Proceso()
    End Sub

    Private Sub btnJ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJ.Click
        strNum = strNum & "J"
        Call Proceso()
    End Sub

    Private Sub btnK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnK.Click
        strNum = strNum & "K"
        Call Proceso()
    End Sub

    Private Sub btnL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnL.Click
        strNum = strNum & "L"
        Call Proceso()
    End Sub

    ''' <summary>
    ''' Adds Ñ the same way as the other letter buttons.
    ''' </summary>
    Private Sub btnÑ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnÑ.Click
        strNum = strNum + "Ñ"
        Call Proceso()
    End Sub
    Private Sub btnZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZ.Click
        strNum = strNum + "Z"
        Call Proceso()
    End Sub
    Private Sub btnX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnX.Click
        strNum = strNum + "X"
        Call Proceso()
    End Sub
    Private Sub btnC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnC.Click
        strNum = strNum + "C"
        Call Proceso()
    End Sub
    Private Sub btnV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnV.Click
        strNum = strNum + "V"
        Call Proceso()
    End Sub
    Private Sub btnB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnB.Click
        strNum = strNum + "B"
        Call Proceso()
    End Sub
    Private Sub btnN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnN.Click
        strNum = strNum + "N"
        Call Proceso()
    End Sub
    Private Sub btnM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnM.Click
        strNum = strNum + "M"
        Call Proceso()
    End Sub

    ''' <summary>
    ''' Adds a space, so names with more than one word can be searched.
    ''' </summary>
    Private Sub btnSpace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpace.Click
        strNum = strNum + " "
        Call Proceso()
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        ' On empty text this does nothing. Otherwise it drops the last character, so SAN becomes
        ' SA and the grid is refiltered.
        If Len(strNum) <> 0 Then
            strNum = Mid(strNum, 1, Len(strNum) - 1)
            Call Proceso()
        End If
    End Sub
    Private Sub Proceso()

        ' Setting Text raises TextChanged, and that event runs the filtering.
        txtNum.Text = strNum
        ' Puts the caret at the end, so the next typed key goes after the text the buttons have
        ' built.
        txtNum.SelectionStart = Len(txtNum.Text)
        txtNum.Focus()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Cursor.Current = Cursors.WaitCursor
        ' Closes the form without calling Asigna_campos, so the selection variables keep the empty
        ' values set in Load.
        Me.Close()
        Cursor.Current = Cursors.Default
    End Sub

End Class
