' Recalculates per-account sale totals and drives the cashier, date and payment filters of the
' form. Revisar_IepsCalc opens cnnBDSum for scalar sums and cnnBDPdv for writes, loads the open
' accounts through Carga_Cdx into davCdx, then, for each account, sums subtotal, discount, IVA and
' IEPS from vwCdx over rows not marked 'V' and writes them to PdvCta through Actualiza_datosPdv.
' Actualiza_datosPdv and Calcular_PorDsc both run on cnnBDPdv, which must already be open, and
' Actualiza_datosPdv takes its SQL from the shared field strDatos. The checkbox handlers switch
' cashier entry between CboCaj in same-day mode and txtCaj for another date; Exhibe_Empleados
' fills CboCaj, and the start button checks that a cashier was given before Iniciar_Proceso.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ProgressBar

Partial Public Class frmRfc_CalcVtaPdv
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both connections share strCnnBD and stay open for the whole loop, then are closed at the
    ''' end; cnnBDSum runs every SUM query while cnnBDPdv receives the UPDATEs.
    ''' </summary>
    Private Sub Revisar_IepsCalc()
        cnnBDPdv.ConnectionString = strCnnBD
        cnnBDPdv.Open()
        cnnBDSum.ConnectionString = strCnnBD
        cnnBDSum.Open()

        ' Grand IEPS total over every non-voided row, kept in mdecTotIeps independently of the
        ' per-account values below.
        strSum = "SELECT SUM(aIepsCalc) FROM vwCdx WHERE NOT aVod = " & PreparaStr("V")
        cmdSum = New SqlCommand(strSum, cnnBDSum)
        Dim sumTot As Object = cmdSum.ExecuteScalar()

        ' SUM returns DBNull when no row matches, so New Decimal stores 0 instead of failing the
        ' cast; the same pattern repeats for each sum below.
        If IsDBNull(sumTot) Then
            mdecTotIeps = New Decimal
        Else
            mdecTotIeps = CType(sumTot, Decimal)
        End If

        ' intMax must hold the row count before Parametros_ProgressBar runs, since the bar then
        ' advances one step per account in the loop.
        Carga_Cdx()
        intMax = davCdx.Count
        Parametros_ProgressBar()


        For intI = 0 To davCdx.Count - 1
            PBar1.PerformStep()

            ' A row whose aCon is null or cannot convert gets -1 instead of stopping the loop.
            Try
                intPtr = davCdx(intI)("aCon")
            Catch ex As Exception
                intPtr = -1
            End Try

            Select Case intPtr
                Case 10, 13, 16
                    intPtr = intPtr
            End Select


            If intCon <> -1 Then
                'Sub
                strSum = "SELECT SUM(aSubCalc) FROM vwCdx WHERE aPtr = " & PreparaStr(CStr(intPtr)) & " AND NOT aVod = " & PreparaStr("V")
                ' Each per-account sum filters vwCdx by aPtr equal to the account number read from
                ' aCon and leaves out rows whose aVod is 'V'.
                cmdSum = New SqlCommand(strSum, cnnBDSum)
                Dim rSum As Object = cmdSum.ExecuteScalar()

                If IsDBNull(rSum) Then
                    decSubCalc = New Decimal
                Else
                    decSubCalc = CType(rSum, Decimal)
                End If

                'Dsc
                strSum = "SELECT SUM(aDscCalc) FROM vwCdx WHERE aPtr = " & PreparaStr(CStr(intPtr)) & " AND NOT aVod = " & PreparaStr("V")
                cmdSum = New SqlCommand(strSum, cnnBDSum)
                Dim tSum As Object = cmdSum.ExecuteScalar()

                If IsDBNull(tSum) Then
                    decDscCalc = New Decimal
                Else
                    decDscCalc = CType(tSum, Decimal)
                End If


                ' A failure from here to the UPDATE is swallowed, so that account keeps its old
                ' PdvCta values and the loop moves to the next one.
                Try
                    'Iva
                    strSum = "SELECT SUM(aIvaCalc) FROM vwCdx WHERE aPtr = " & PreparaStr(CStr(intPtr)) & " AND NOT aVod = " & PreparaStr("V")
                    cmdSum = New SqlCommand(strSum, cnnBDSum)
                    Dim uSum As Object = cmdSum.ExecuteScalar()

                    If IsDBNull(uSum) Then
                        decIvaCalc = New Decimal
                    Else
                        decIvaCalc = CType(uSum, Decimal)
                    End If

                    'Ieps
                    strSum = "SELECT SUM(aIepsCalc) FROM vwCdx WHERE aPtr = " & PreparaStr(CStr(intPtr)) & " AND NOT aVod = " & PreparaStr("V")
                    cmdSum = New SqlCommand(strSum, cnnBDSum)
                    Dim qSum As Object = cmdSum.ExecuteScalar()

                    If IsDBNull(qSum) Then
                        decIepsCalc = New Decimal
                    Else
                        decIepsCalc = CType(qSum, Decimal)
                    End If

                    ' A positive IEPS sum is replaced by 8% of the subtotal; for subtotal 250.00
                    ' the result is 20.00, so a summed 19.99 becomes 20.00. Zero or negative sums
                    ' are kept as summed. The product is computed as Double because 0.08 is a
                    ' Double literal, then converted back to Decimal.
                    If decIepsCalc > 0 Then
                        decIepsX = CDec(CDec(decSubCalc) * 0.08)
                        If decIepsCalc <> decIepsX Then decIepsCalc = decIepsX
                    End If

                    ' The four totals are written to the PdvCta row whose PdvCta_Con matches the
                    ' account; each Decimal is turned to text with CStr, which follows the current
                    ' culture's number format.
                    strCta = "UPDATE PdvCta SET PdvCta_SubCalc = " & PreparaStr(CStr(decSubCalc)) & " ,PdvCta_IvaCalc = " & PreparaStr(CStr(decIvaCalc)) & " ,PdvCta_DscCalc = " & PreparaStr(CStr(decDscCalc)) & " ,PdvCta_IepsCalc = " & PreparaStr(CStr(decIepsCalc)) & " WHERE PdvCta_Con = " & PreparaStr(CStr(intPtr))
                    ' Actualiza_datosPdv reads strDatos, so the SQL must be assigned before the
                    ' call.
                    strDatos = strCta
                    Actualiza_datosPdv()
                Catch ex As Exception

                End Try
            End If


        Next

        ' The view is reloaded after all updates so davCdx shows the recalculated values.
        PBar1.Visible = False
        Carga_Cdx()

        cnnBDSum.Close()
        cnnBDSum.Dispose()

        cnnBDPdv.Close()
        cnnBDPdv.Dispose()

    End Sub

    ''' <summary>
    ''' Fills davCdx with open accounts (aStaAbi = '1') from vwCta, opening and closing its own
    ''' connection cnnBDCdx.
    ''' </summary>
    Private Sub Carga_Cdx()
        cnnBDCdx.ConnectionString = strCnnBD
        cnnBDCdx.Open()

        Try
            ' When position 64 of mVecRfc is "1", rows with aFwd = 'f' are included; otherwise
            ' they are filtered out.
            If Mid(mVecRfc, 64, 1) = "1" Then
                strCdx = "SELECT * FROM vwCta WHERE aStaAbi = '1' "
            Else
                strCdx = "SELECT * FROM vwCta WHERE aStaAbi = '1' AND NOT aFwd = 'f'"
            End If
            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDCdx)
            dasCdx = New DataSet
            dapCdx.Fill(dasCdx, "tabCdx")
            datCdx = dasCdx.Tables("tabCdx")

            If Not dasCdx Is Nothing Then
                davCdx = New DataView
                ' davCdx is the table's DefaultView, so it reflects the rows just filled; if the
                ' fill throws, the catch leaves davCdx as it was before.
                davCdx = dasCdx.Tables("tabCdx").DefaultView
            End If
        Catch ex As Exception

        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()

        End Try

        cnnBDCdx.Close()
        cnnBDCdx.Dispose()

    End Sub

    ''' <summary>
    ''' Reads the PdvCta row for intPtr on cnnBDPdv and sets decPorDsc to the discount over
    ''' subtotal, for example 15 / 150 = 0.1. If no row is found, decTotSub and decTotDsc keep
    ''' whatever values they had from earlier.
    ''' </summary>
    Private Sub Calcular_PorDsc()
        Try
            strDatos = "SELECT * FROM PdvCta WHERE PdvCta_Con = " & PreparaStr(CStr(intPtr))
            cmdDatos = New SqlCommand(strDatos, cnnBDPdv)
            darDatos = cmdDatos.ExecuteReader

            If darDatos.HasRows Then
                If darDatos.Read Then
                    Try
                        ' Ordinal 10 goes to decTotSub and ordinal 28 to decTotDsc; a null or
                        ' non-decimal value throws inside GetDecimal and becomes 0.
                        decTotSub = darDatos.GetDecimal(10)
                    Catch ex As Exception
                        decTotSub = New Decimal
                    End Try

                    Try
                        decTotDsc = darDatos.GetDecimal(28)
                    Catch ex As Exception
                        decTotDsc = New Decimal
                    End Try
                End If
            End If
        Catch ex As Exception

        Finally
            cmdDatos.Dispose()
            ' The reader is closed in Finally because an open reader blocks further commands on
            ' the same connection, which the next UPDATE needs.
            If darDatos IsNot Nothing Then darDatos.Close()
        End Try

        Try
            ' A zero subtotal throws DivideByZeroException for Decimal, and the catch turns the
            ' percentage into 0.
            decPorDsc = CDec(decTotDsc / decTotSub)
        Catch ex As Exception
            decPorDsc = New Decimal
        End Try
    End Sub

    ''' <summary>
    ''' Runs strDatos as a non-query on cnnBDPdv; errors are shown through Logger.Show and not
    ''' rethrown, so callers carry on.
    ''' </summary>
    Private Sub Actualiza_datosPdv()
        Try
            cmdDatos = New SqlCommand(strDatos, cnnBDPdv)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            Logger.Show(ex.Message.ToString,
                                    "Mensaje",
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Information)

            Select Case mMet
                Case 0
                Case 1
            End Select

        Finally
            cmdDatos.Dispose()
        End Try

    End Sub

    Private Sub dtpFecha_ValueChanged(sender As Object, e As EventArgs) Handles dtpFecha.ValueChanged
        IniciarToolStripButton.Enabled = True

    End Sub

    ''' <summary>
    ''' Same-day mode pins the date to now and locks the picker; the cashier is then picked from
    ''' CboCaj, while another date uses the free-text txtCaj.
    ''' </summary>
    Private Sub ChkGlobalSameDay_CheckedChanged(sender As Object, e As EventArgs) Handles ChkGlobalSameDay.CheckedChanged

        If ChkGlobalSameDay.Checked Then
            dtpFecha.Value = DateTime.Now

            dtpFecha.Enabled = False

            mBolGlobalSameDay = True

            If ChkGlobalCashier.Checked Then
                CboCaj.Visible = True
                txtCaj.Visible = False
            Else
                CboCaj.Visible = False
                txtCaj.Visible = False
            End If

        Else
            'Without SameDay
            dtpFecha.Enabled = True
            mBolGlobalSameDay = False

            If ChkGlobalCashier.Checked Then
                txtCaj.Visible = True
                CboCaj.Visible = False
            Else
                txtCaj.Visible = False
                CboCaj.Visible = False
            End If

        End If

        ' The cashier source changes with the mode, so any earlier choice is cleared; setting
        ' SelectedIndex to -1 also raises CboCaj_SelectedIndexChanged.
        If ChkGlobalCashier.Checked Then
            txtCaj.Clear()
            CboCaj.SelectedIndex = -1
            LblNombre.Text = String.Empty
        End If

        ToolStripMenuItem1.Enabled = True
        LblNombre.Text = String.Empty
    End Sub

    ''' <summary>
    ''' Turning on the cashier filter reloads the combo list through Exhibe_Empleados, whose query
    ''' depends on the current mBolGlobalSameDay.
    ''' </summary>
    Private Sub ChkGlobalCashier_CheckedChanged(sender As Object, e As EventArgs) Handles ChkGlobalCashier.CheckedChanged
        If ChkGlobalCashier.Checked Then
            If ChkGlobalSameDay.Checked Then
                CboCaj.Visible = True
                txtCaj.Visible = False
            Else
                txtCaj.Visible = True
                CboCaj.Visible = False


            End If
            mBolGlobalCashier = True
            LblCaj.Visible = True
            LblNombre.Visible = True

            Exhibe_Empleados()

            txtCaj.Clear()
            CboCaj.SelectedIndex = -1
            LblNombre.Text = String.Empty

        Else
            mBolGlobalCashier = False
            txtCaj.Visible = False
            CboCaj.Visible = False
            LblCaj.Visible = False
            LblNombre.Visible = False
        End If

        ToolStripMenuItem1.Enabled = True
        LblNombre.Text = String.Empty
    End Sub

    ''' <summary>
    ''' mGlobalFechaBk is set from strFechaBk before the dialog opens; Invoke makes sure the modal
    ''' dialog is created on the form's thread when this is called from another thread.
    ''' </summary>
    Private Function SelectCashier() As String
        Dim cashierCVE As String = ""
        mGlobalFechaBk = strFechaBk
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf MostrarFormulario))
        Else
            MostrarFormulario()
        End If

        Return cashierCVE
    End Function

    Private Sub MostrarFormulario()
        Dim frmSelect As New frmRfc_ConsultaEmpleados
        ' ShowDialog blocks until the employee dialog closes.
        frmSelect.ShowDialog()
    End Sub

    ''' <summary>
    ''' After the dialog closes, mGlobalCashier and mGlobalCashierName are copied to the text box
    ''' and label, or both are cleared when no cashier key is set.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        MostrarFormulario()

        If Not String.IsNullOrEmpty(mGlobalCashier) Then
            txtCaj.Text = mGlobalCashier
            LblNombre.Text = mGlobalCashierName.Trim
        Else
            txtCaj.Clear()
            LblNombre.Text = String.Empty
        End If
    End Sub

    Private Function LeerNombreEmpleado(cve As String) As String
        Try
            Dim nom As String

            Dim strInstPdv As String = mInstPdv
            ' The database name is BDPdv followed by mGlobalFechaBk; in same-day mode the plain
            ' BDPdv database is used instead.
            Dim cnnPdvtmp As String = "Data Source=" & strInstPdv & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=BDPdv" & mGlobalFechaBk & ";POOLING=FALSE"


            If mBolGlobalSameDay Then
                cnnPdvtmp = "Data Source=" & strInstPdv & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=BDPdv;POOLING=FALSE"
            End If

            Dim Query As String


            Query = "SELECT    DISTINCT PdvCta.PdvCta_Caj AS aCve, PdvEmp.PdvEmp_NomL AS aNomL, PdvEmp.PdvEmp_NomC AS aNomC, PdvEmp.PdvEmp_Aut AS aAut " &
                    "FROM " & vbTab & "dbo.PdvCta " &
                    vbTab & " LEFT JOIN" & vbTab & "dbo.PdvEmp ON PdvCta.PdvCta_Caj = PdvEmp.PdvEmp_Cve " &
                    "WHERE " & vbTab & " PdvCta_Caj IS NOT NULL " &
                    "ORDER BY  " & vbTab & "PdvCta.PdvCta_Caj ASC "

            Query = "SELECT    PdvEmp_Cve AS aCve, PdvEmp_NomL AS aNomL, PdvEmp_NomC AS aNomC " &
                    "FROM " & vbTab & "PdvEmp " &
                    "WHERE PdvEmp_Cve = " & PreparaStr(cve)


            Dim sqlDT As New DataTable

            Using sqlConn As New SqlConnection(cnnPdvtmp)
                Using sqlCmd As New SqlCommand(Query, sqlConn)
                    sqlCmd.CommandType = CommandType.Text
                    Using sqlDA As New SqlDataAdapter(sqlCmd)
                        sqlDA.Fill(sqlDT)
                    End Using
                End Using
            End Using


            ' The name from column 2 (aNomC) is used first and aNomL only if it is empty; a null
            ' value makes CStr throw, and the catch then leads to Nothing.
            If sqlDT.Rows.Count > 0 Then
                Dim nomC As String = CStr(sqlDT.Rows(0)(2))

                If String.IsNullOrEmpty(nomC) Then
                    nomC = CStr(sqlDT.Rows(0)(1))
                End If

                If String.IsNullOrEmpty(nomC) Then
                    Return String.Empty
                Else
                    nom = nomC.Trim

                    Return nom

                End If

            End If

        Catch ex As Exception
            ' The error box is shown only when mMet is "0"; either way the function returns
            ' Nothing, as it also does when no row matches.
            If mMet = "0" Then
                MsgBox("Error al buscar datos de cajeros en BdPdv " & vbCrLf & vbCrLf & ex.Message)
            End If
        End Try

        Return Nothing

    End Function

    Private Sub Exhibe_Empleados()
        Try
            Dim strInstPdv As String = mInstPdv
            Dim cnnPdvtmp As String
            Dim strQuery As Object = String.Empty

            ' By default every employee of the date's database is listed; same-day mode instead
            ' lists distinct cashiers found on PdvCta rows with PdvCta_Fol > 0 in BDPdv.
            cnnPdvtmp = "Data Source=" & strInstPdv & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=BDPdv" & mGlobalFechaBk & ";POOLING=FALSE"

            strQuery = "SELECT    PdvEmp_Cve AS aCve, RTRIM(PdvEmp_NomL) AS aNom, PdvEmp_Cve + ' - ' + RTRIM(PdvEmp_NomL) AS aCveNom " &
                        "FROM " & vbTab & "PdvEmp " &
                        "ORDER BY  " & vbTab & "PdvEmp_Cve ASC "

            If mBolGlobalSameDay Then
                cnnPdvtmp = "Data Source=" & strInstPdv & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=BDPdv;POOLING=FALSE"
                strQuery = "SELECT    DISTINCT PdvCta.PdvCta_Caj AS aCve, PdvEmp.PdvEmp_NomL AS aNom, PdvCta.PdvCta_Caj + ' - ' + RTRIM(PdvEmp.PdvEmp_NomL) AS aCveNom " &
                            " FROM " & vbTab & "dbo.PdvCta " &
                            vbTab & " LEFT JOIN" & vbTab & "dbo.PdvEmp ON PdvCta.PdvCta_Caj = PdvEmp.PdvEmp_Cve " &
                            "WHERE " & vbTab & " PdvCta_Caj IS NOT NULL AND PdvCta_Fol > 0 " &
                            "ORDER BY  " & vbTab & "PdvCta.PdvCta_Caj ASC "
            End If

            dtEmp = New System.Data.DataTable

            Using sqlConn As New SqlConnection(cnnPdvtmp)
                Using sqlCmd As New SqlCommand(CStr(strQuery), sqlConn)
                    sqlCmd.CommandType = CommandType.Text
                    Using sqlDa As New SqlDataAdapter(sqlCmd)
                        sqlDa.Fill(dtEmp)
                    End Using
                End Using
            End Using

            ' Missing columns are added so the DisplayMember and ValueMember bindings below always
            ' find aCveNom and aCve.
            If Not dtEmp.Columns.Contains("aCve") Then
                dtEmp.Columns.Add(("aCve"), GetType(Int32))
            End If

            If Not dtEmp.Columns.Contains("aNom") Then
                dtEmp.Columns.Add(("aNom"), GetType(String))
            End If

            If Not dtEmp.Columns.Contains("aCveNom") Then
                dtEmp.Columns.Add(("aCveNom"), GetType(String))
            End If
            ' Clearing DataSource first resets the old binding before the new table is attached.
            CboCaj.DataSource = Nothing
            CboCaj.DataSource = dtEmp
            CboCaj.DisplayMember = dtEmp.Columns("aCveNom").ToString()
            CboCaj.ValueMember = dtEmp.Columns("aCve").ToString()

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Shows the part after the last '-' of the combo text, for example "15 - ABC" gives "ABC";
    ''' Split always returns at least one element, so LastOrDefault does not return Nothing here.
    ''' </summary>
    Private Sub CboCaj_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboCaj.SelectedIndexChanged
        Try

            Dim cad = CboCaj.Text
            cad = cad.Split("-"c).LastOrDefault()
            cad = cad.Trim()
            LblNombre.Text = cad

        Catch ex As Exception
            LblNombre.Text = String.Empty
        End Try
    End Sub

    ''' <summary>
    ''' Builds mMetIncludedPayments from the checked boxes, for example 91 and 93 checked gives
    ''' "91,93". When position 78 of mVecRfc is "1", 93 excludes the others: checking it clears 91
    ''' and 92, and unchecking it checks 91 and 92. Each Checked change made here raises this
    ''' handler again, which recomputes the list from the new states.
    ''' </summary>
    Private Sub chk93_CheckedChanged(sender As Object, e As EventArgs) Handles chk93.CheckedChanged, chk92.CheckedChanged, chk91.CheckedChanged
        Dim ChkTmp As Boolean = True
        Dim PaymentList As New List(Of String)

        If chk91.Checked Then PaymentList.Add("91")
        If chk92.Checked Then PaymentList.Add("92")
        If chk93.Checked Then PaymentList.Add("93")

        ' Usar String.Join para concatenar los elementos en una cadena
        Dim cadenaConcatenada As String = String.Join(",", PaymentList.ToArray)

        mMetIncludedPayments = cadenaConcatenada

        If Mid(mVecRfc, 78, 1) = "1" Then

            Select Case chk93.Checked
                Case False
                    chk91.Checked = True
                    chk92.Checked = True
                    chk93.Checked = False

                Case ChkTmp
                    chk91.Checked = False
                    chk92.Checked = False
                    chk93.Checked = True
            End Select

        End If
    End Sub

    ''' <summary>
    ''' In same-day mode the cashier must be selected in CboCaj; for another date txtCaj must be
    ''' filled. Only then does Iniciar_Proceso run.
    ''' </summary>
    Private Sub IniciarToolStripButton_Click(sender As Object, e As EventArgs) Handles IniciarToolStripButton.Click
        'Caja From dtp
        If ChkGlobalSameDay.Checked And ChkGlobalCashier.Checked AndAlso CboCaj.SelectedIndex = -1 Then
            MessageBox.Show("Debe asignar un cajero",
                                     "No autorizado.",
                                     MessageBoxButtons.OK,
                                     MessageBoxIcon.Warning)
            Exit Sub
        End If

        'Caja From txtCaj
        If Not ChkGlobalSameDay.Checked And ChkGlobalCashier.Checked AndAlso txtCaj.Text = "" Then
            MessageBox.Show("Debe asignar un cajero",
                                     "No autorizado.",
                                     MessageBoxButtons.OK,
                                     MessageBoxIcon.Warning)
            Exit Sub
        End If

        Iniciar_Proceso()
    End Sub

End Class
