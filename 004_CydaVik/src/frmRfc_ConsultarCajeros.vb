' Loads employee keys and long names from the point-of-sale database into the grid when the form
' opens. The load handler calls LoadData, which builds a connection string, opens the connection
' and fills a DataSet table named tabEmp through a data adapter. It then binds that table to
' grdEmp with a table style and keeps the table's default view in davEmpleados. The connection and
' adapter are opened and released within that single call.
Imports System.Data.SqlClient

Public Class frmRfc_ConsultarCajeros
    Private strSvrSql As String
    Private cnnBDPDV As New SqlClient.SqlConnection
    Private dapEmpleados As New SqlClient.SqlDataAdapter
    Private dasEmpleados As New DataSet
    Private cmdEmpleados As New SqlClient.SqlCommand
    Private strEmpleados As String
    Private davEmpleados As New DataView
    Private datEmpleados As New DataTable

    Private Sub frmRfc_FacMul_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadData()
    End Sub
    Sub LoadData()
        Dim strConSvr As String
        Dim strSQLTemp As String

        Try
            'Conecta BDPdv fecha
            strSvrSql = mInstLoc           'Server
            ' The catalog is BDPdv with the suffix in mGlobalFechaBk appended, and pooling is
            ' turned off.
            strConSvr = "Data Source=" & strSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=BDPdv" & mGlobalFechaBk & ";POOLING=FALSE"
            ' When mBolGlobalSameDay is true, the plain BDPdv catalog is used instead.
            If mBolGlobalSameDay Then
                strConSvr = "Data Source=" & strSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=BDPdv;POOLING=FALSE"
            End If

            strSQLTemp = "SELECT    " & _
                        "DISTINCT PdvCta.PdvCta_Caj AS aCve, PdvEmp.PdvEmp_NomL AS aNomL, PdvEmp.PdvEmp_NomC AS aNomC, PdvEmp.PdvEmp_Aut AS aAut " & _
                        "FROM " & vbTab & "dbo.PdvCta " & _
                        vbTab & " LEFT JOIN" & vbTab & "dbo.PdvEmp ON PdvCta.PdvCta_Caj = PdvEmp.PdvEmp_Cve " & _
                        "WHERE " & vbTab & _
                        " PdvCta_Caj IS NOT NULL " & _
                        "ORDER BY  " & vbTab & "PdvCta.PdvCta_Caj ASC "

            ' This assignment decides the query that runs: every PdvEmp row, as columns aCve and
            ' aNomL, ordered by key ascending.
            strSQLTemp = "SELECT    " & _
                        "PdvEmp_Cve AS aCve, PdvEmp_NomL AS aNomL " & _
                        "FROM " & vbTab & "PdvEmp " & _
                        "ORDER BY  " & vbTab & "PdvEmp_Cve ASC "

            With cnnBDPDV
                .ConnectionString = strConSvr
                .Open()
            End With

            dapEmpleados = New SqlClient.SqlDataAdapter(strSQLTemp, cnnBDPDV)
            dasEmpleados = New DataSet
            dapEmpleados.Fill(dasEmpleados, "tabEmp")

            If (Not dasEmpleados Is Nothing) Then

                grdEmp.DataSource = dasEmpleados.Tables("tabEmp")
                ' Checking Contains first avoids adding the same style again if LoadData runs more
                ' than once.
                If Not grdEmp.TableStyles.Contains(DataGridTableStyle1) Then grdEmp.TableStyles.Add(DataGridTableStyle1)

                davEmpleados = dasEmpleados.Tables("tabEmp").DefaultView

                'Si hay datos en el grid, selecciona el primero
                If grdEmp.CurrentRowIndex <> -1 Then grdEmp.Select(0)
            End If

        Catch ex As Exception
            ' The message is shown only when mMet equals "0".
            If mMet = "0" Then MsgBox("Error al buscar datos de cajeros en pdvcta " & vbNewLine + vbNewLine + ex.Message)
        Finally
            ' Finally runs on success or failure, releasing the adapter, DataSet and connection.
            dapEmpleados.Dispose()
            dasEmpleados.Dispose()
            cnnBDPDV.Close()
            cnnBDPDV.Dispose()
        End Try

    End Sub
End Class
