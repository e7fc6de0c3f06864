' Part of the frmKio_Web form that probes three database connections, loads credit-ticket rows
' into a shared DataView and handles SKU entry in txtSku. Each probe sets its form flag to 1 only
' when Open succeeds within five seconds. In txtSku, keystrokes are limited to digits and control
' characters, and Enter or Down left-pads the text with zeros to 13 characters. Once the text
' length reaches MaxLength, the TextChanged handler runs Leer_Sku and then Verificar_bolSku.
Imports System.Data.SqlClient
Imports ControlTextBoxStringNup.SieControles
Imports System.IO.Ports

Partial Public Class frmKio_Web
    Inherits System.Windows.Forms.Form

#Region "Conexiones a Bases de Datos"
#End Region
#Region "Probar Conexiones a Bases de Datos"
    ''' <summary>
    ''' The flag is reset to 0 first and becomes 1 only if Open succeeds. Exceptions are swallowed,
    ''' so the flag is the only result, and Finally closes and disposes the connection either way.
    ''' </summary>
    Private Sub PruebaConexion_BDOpe()
        mCnxOpe = 0
        Try
            cnnBDOpe.ConnectionString = modStrCnnBdOpe + ";Connect Timeout=5"
            cnnBDOpe.Open()
            mCnxOpe = 1
        Catch ex As Exception
        Finally
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern as PruebaConexion_BDOpe, recorded in mCnxCxc.
    ''' </summary>
    Private Sub PruebaConexion_BDCxc()
        mCnxCxc = 0
        Try
            cnnBDCxc.ConnectionString = modStrCnnBdCxC + ";Connect Timeout=5"
            cnnBDCxc.Open()
            mCnxCxc = 1
        Catch ex As Exception
        Finally
            cnnBDCxc.Close()
            cnnBDCxc.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern as PruebaConexion_BDOpe, recorded in mCnxCnt.
    ''' </summary>
    Private Sub PruebaConexion_BDCnt()
        mCnxCnt = 0
        Try
            cnnBDCnt.ConnectionString = modstrcnnBDCnt + ";Connect Timeout=5"
            cnnBDCnt.Open()
            mCnxCnt = 1
        Catch ex As Exception
        Finally
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try
    End Sub
#End Region
    Private Sub Leer_TicketsCredito()
        Try
            cnnBDPdv.ConnectionString = modstrcnnBDPdv
            cnnBDPdv.Open()
            ' Only rows with a non-empty aCli and a93 above '0' are loaded.
            strPdv = "SELECT * FROM vwCta where LEN(aCli) > '0' AND a93 > '0'"
            dapPdv.SelectCommand = New SqlCommand(strPdv, cnnBDPdv)
            dasPdv = New DataSet
            dapPdv.Fill(dasPdv, "tabPdv")
            datPdv = dasPdv.Tables("tabPdv")
            ' On success davPdv ends up as the table's DefaultView. Any failure is logged through
            ' strMsgLog and Grabar_ErrLog instead of being rethrown.
            If dasPdv IsNot Nothing Then
                davPdv = New DataView
                davPdv = dasPdv.Tables("tabPdv").DefaultView
            End If
        Catch ex As Exception
            strMsgLog = "Leer_TicketsCredito - " & ex.Message
            Grabar_ErrLog()

        Finally
            dapPdv.Dispose()
            If dasPdv IsNot Nothing Then dasPdv.Dispose()
            cnnBDPdv.Close()
            cnnBDPdv.Dispose()
        End Try
    End Sub
    Private Sub txtSku_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtSku.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            Try
                strSku = txtSku.Text.Trim()
            Catch ex As Exception
                strSku = StrDup(13, "0")
            End Try
            ' For example, "12345" becomes "0000000012345". The assignment below fires
            ' TextChanged, which starts the lookup if the new length equals MaxLength.
            strSku = strSku.PadLeft(13, "0"c)
            txtSku.Text = strSku
        End If
    End Sub
    Private Sub txtSku_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtSku.KeyPress
        ' Enter, Tab and Escape are consumed here. Any other character that is neither a digit nor
        ' a control character is rejected.
        If e.KeyChar = ChrW(Keys.Enter) Or e.KeyChar = ChrW(Keys.Tab) Or e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
            Exit Sub
        Else
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
            Else
                e.Handled = True
            End If
        End If
    End Sub
    Private Sub txtSku_TextChanged(sender As Object, e As System.EventArgs) Handles txtSku.TextChanged

        If Mid(mVecRfc, 53, 1) = "1" Then
        End If

        ' The lookup runs only when the length matches MaxLength exactly, so partial entries do
        ' nothing.
        If Len(txtSku.Text) = txtSku.MaxLength Then
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            picBarra.Visible = True
            Leer_Sku()
            Verificar_bolSku()
            picBarra.Visible = False
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End If
    End Sub
    ''' <summary>
    ''' Unlike the TextChanged path, this runs Leer_Sku without Verificar_bolSku.
    ''' </summary>
    Private Sub btnSku_Click(sender As Object, e As System.EventArgs) Handles btnSku.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        picBarra.Visible = True
        Leer_Sku()
        picBarra.Visible = False
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

End Class
