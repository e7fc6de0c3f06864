Imports System.Data.SqlClient

''' <summary>
''' Servidor SMTP, emisor y mensaje del correo con que se envían los comprobantes: las columnas 34
''' a 41 del registro '0001' de RfcParametros, las mismas que Leer_Parametros lee por posición en
''' mSvrSmtp, mCveSmtp, mSegSmtp, mPtoSmtp, mDeEmi, mPswEmi, mAsuEmi y mMsgEmi. Al guardar se
''' actualizan también esas variables del módulo.
''' </summary>
Public Class frmRfc_ManEmail

    ''' <summary>
    ''' This is the reader ordinal of the first of the eight columns. Index intI 0..7 maps to
    ''' ordinals 34..41; for example, intI 2 reads ordinal 36, the SSL flag held by chkSegSmtp.
    ''' </summary>
    Private Const intPrimeraColumna As Integer = 34
    ''' <summary>
    ''' These names are captured from the reader when the form loads and stay Nothing until
    ''' Leer_Parametros finds the record. Proceso_grabar builds its SET list from them, so saving
    ''' depends on a successful read.
    ''' </summary>
    Private strColumnas(7) As String
    ''' <summary>
    ''' This array runs parallel to strColumnas: index i in both refers to the same column. The
    ''' order of the array built in Load must therefore follow the table's column order.
    ''' </summary>
    Private txtCampos() As Control

    Private Sub frmRfc_ManEmail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' En el orden de las columnas 34 a 41; la 36 (SSL) es la casilla.
        txtCampos = New Control() {txtSvrSmtp, txtCveSmtp, chkSegSmtp, txtPtoSmtp, txtDeEmi, txtPswEmi, txtAsuEmi, txtMsgEmi}
        ' This call must come after txtCampos is filled, because Leer_Parametros writes into the
        ' controls through that array.
        Leer_Parametros()

        Dim objLogo As New claseLogoSierra
        objLogo.clase_ExhibeLogo()
        ' If no icon can be obtained, the form keeps its default icon and loading continues.
        Try
            Me.Icon = objLogo.clase_icon
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Lee el registro de parámetros y toma de él los nombres de las columnas 34 a 41, con que
    ''' Proceso_grabar arma su UPDATE.
    ''' </summary>
    Private Sub Leer_Parametros()
        Try
            Using cnnBDRFC As New SqlConnection(modstrcnnBDRFC)
                Using cmdPrm As New SqlCommand("SELECT * FROM RfcParametros WHERE RfcParametros_ClaveParametros = @Clave", cnnBDRFC)
                    cmdPrm.Parameters.AddWithValue("@Clave", "0001")
                    cnnBDRFC.Open()
                    Using darPrm As SqlDataReader = cmdPrm.ExecuteReader()
                        If darPrm.Read() Then
                            For intI As Integer = 0 To 7
                                strColumnas(intI) = darPrm.GetName(intPrimeraColumna + intI)
                                ' NULL becomes an empty string and other values are trimmed, so
                                ' padded columns show without trailing blanks.
                                Dim strValor As String = If(darPrm.IsDBNull(intPrimeraColumna + intI), "", darPrm.GetValue(intPrimeraColumna + intI).ToString.Trim)
                                If txtCampos(intI) Is chkSegSmtp Then
                                    ' The SSL column is kept as text. Only "1" checks the box;
                                    ' "0", empty or any other value leaves it unchecked.
                                    chkSegSmtp.Checked = (strValor = "1")
                                Else
                                    txtCampos(intI).Text = strValor
                                End If
                            Next
                        Else
                            MessageBox.Show("No existe el registro de parámetros.", "Status", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' Saving stays enabled only if the last of the eight names was read. A missing record, or
        ' an exception before the loop reaches index 7, leaves that name Nothing and disables the
        ' save button.
        GuardarToolStripButton.Enabled = (strColumnas(7) IsNot Nothing)
    End Sub

    Private Sub Proceso_grabar()
        ' An empty port is accepted. A non-empty value must pass IsNumeric: "587" passes, while
        ' "58a" stops the save and flags the field.
        If txtPtoSmtp.Text.Trim <> "" AndAlso Not IsNumeric(txtPtoSmtp.Text.Trim) Then
            Beep()
            ErrorProv.SetError(txtPtoSmtp, "Sólo números")
            txtPtoSmtp.Focus()
            Exit Sub
        End If
        ' This clears any error mark left by an earlier rejected attempt.
        ErrorProv.SetError(txtPtoSmtp, "")

        Dim strValores(7) As String
        For intI As Integer = 0 To 7
            If txtCampos(intI) Is chkSegSmtp Then
                ' The check box is written back with the same "1"/"0" convention that
                ' Leer_Parametros reads.
                strValores(intI) = If(chkSegSmtp.Checked, "1", "0")
            Else
                strValores(intI) = txtCampos(intI).Text.Trim
            End If
        Next

        ' Column names come from the reader and are wrapped in brackets. Values go in as
        ' parameters @p0..@p7 in the same index order, so each name pairs with its value by
        ' position.
        Dim strSql As String = "UPDATE RfcParametros SET "
        For intI As Integer = 0 To 7
            ' For intI 0 and 1 this appends "[name0] = @p0, [name1] = @p1", with a comma before
            ' every item except the first.
            strSql &= If(intI > 0, ", ", "") & "[" & strColumnas(intI) & "] = @p" & intI
        Next
        strSql &= " WHERE RfcParametros_ClaveParametros = @Clave"

        Try
            Using cnnBDRFC As New SqlConnection(modstrcnnBDRFC)
                Using cmdPrm As New SqlCommand(strSql, cnnBDRFC)
                    For intI As Integer = 0 To 7
                        cmdPrm.Parameters.AddWithValue("@p" & intI, strValores(intI))
                    Next
                    cmdPrm.Parameters.AddWithValue("@Clave", "0001")
                    cnnBDRFC.Open()
                    cmdPrm.ExecuteNonQuery()
                End Using
            End Using
        Catch ex As Exception
            MessageBox.Show("Error al actualizar datos: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' When the update fails, the module variables and the security log are left untouched
            ' and the form stays open.
            Exit Sub
        End Try

        ' The module copies are refreshed only after the UPDATE succeeds. The rest of the program
        ' then uses the new values without reading the table again.
        mSvrSmtp = strValores(0)
        mCveSmtp = strValores(1)
        mSegSmtp = strValores(2)
        mPtoSmtp = strValores(3)
        mDeEmi = strValores(4)
        mPswEmi = strValores(5)
        mAsuEmi = strValores(6)
        mMsgEmi = strValores(7)

        ' strTipo and strActividad are set before Registra_seguridad runs. The log text carries
        ' only the server and the sender.
        strTipo = "M"
        strActividad = "Modificación: Correo, " & mSvrSmtp & ", " & mDeEmi
        Registra_seguridad()
        Beep()
        Me.Close()
    End Sub

    Private Sub GuardarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click
        Proceso_grabar()
    End Sub

End Class
