Imports System.Data.SqlClient

''' <summary>
''' Año de operación: ofrece los años cuya base BDRfc_&lt;licencia&gt;_&lt;año&gt; existe en el
''' servidor (master.dbo.sysdatabases) y deja el elegido en modAno y su base en modstrBDRFC; el menú
''' principal arma con ella modstrcnnBDRFC. Cerrar sin aceptar deja el año que había.
''' </summary>
Public Class frmAnoOperacion

    Private Sub frmAnoOperacion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strPrefijo As String = "BDRfc_" & modClaveLicencia & "_"
        Dim lstAnos As New List(Of String)

        Try
            Using cnnMaster As New SqlConnection("Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & _
                                                 ";Initial Catalog=master;POOLING=FALSE;Connect Timeout=5")
                Using cmdBases As New SqlCommand("SELECT name FROM master.dbo.sysdatabases WHERE name LIKE @Prefijo", cnnMaster)
                    cmdBases.Parameters.AddWithValue("@Prefijo", strPrefijo & "%")
                    cnnMaster.Open()
                    Using darBases As SqlDataReader = cmdBases.ExecuteReader()
                        While darBases.Read()
                            Dim strAno As String = Mid(darBases.GetString(0).Trim, Len(strPrefijo) + 1)
                            If Len(strAno) = 4 AndAlso IsNumeric(strAno) AndAlso Not lstAnos.Contains(strAno) Then
                                lstAnos.Add(strAno)
                            End If
                        End While
                    End Using
                End Using
            End Using
        Catch ex As Exception
            ' Sin la lista del servidor se ofrece sólo el año actual.
        End Try

        If Not String.IsNullOrEmpty(modAno) AndAlso Not lstAnos.Contains(modAno) Then lstAnos.Add(modAno)
        lstAnos.Sort()
        lstAnos.Reverse()
        cmbAno.Items.AddRange(lstAnos.ToArray)
        cmbAno.SelectedItem = modAno
        If cmbAno.SelectedIndex = -1 AndAlso cmbAno.Items.Count > 0 Then cmbAno.SelectedIndex = 0
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If cmbAno.SelectedIndex = -1 Then Exit Sub
        modAno = cmbAno.Text
        modstrBDRFC = "BDRfc_" & modClaveLicencia & "_" & modAno
        Me.Close()
    End Sub

End Class
