' Lets the user choose a date range and a client, and leaves the choice in variables not declared
' in this class. On load it sets those variables to a default state, sets a default range of seven
' days ending yesterday, and fills the client combo from the database with an "all clients" row on
' top. Iniciar checks the range, copies the client key and both dates into the variables, sets
' mRangoFechaSem to True and closes. If the form closes any other way, the flag stays False.
Imports System.Data
Imports System.Data.SqlClient
Imports ControlTextBoxStringNup
Imports ControlTextBoxString

Public Class frmKio_RangoFechas
    Inherits System.Windows.Forms.Form

    Dim claExhibeLogo As New claseExhibeLogo

    '-------------------------------------------------------------------------------------------------
    Private Sub frmCnt_ManCarVta_Load(sender As System.Object, e As System.EventArgs) _
    Handles MyBase.Load

        ' Reset first, so closing the form without pressing Iniciar leaves the flag False and the
        ' client key empty.
        mRangoFechaSem = False
        mRangoFechasCli = String.Empty

        claExhibeLogo.clase_ExhibeLogo()                            'CARGA IMAGEN LOGOTIPO

        PicLogo.Image = claExhibeLogo.clase_imgLogo                 'EXHIBE IMAGEN EN OBJETO
        '------------------------------------------------------------------------------------------
        '   Valores iniciales
        '------------------------------------------------------------------------------------------
        dtpFechaIni.MaxDate = Date.Today
        ' Capping both pickers at today keeps future dates out of the range.
        dtpFechaFin.MaxDate = Date.Today

        ' From AddDays(-7) to AddDays(-1) inclusive is seven whole days, ending the day before
        ' today.
        dtpFechaIni.Value = Date.Today.AddDays(-7)
        dtpFechaFin.Value = Date.Today.AddDays(-1)

        ' The defaults are published at once, so the shared dates hold a valid range even before
        ' the user confirms.
        dateSemIni = dtpFechaIni.Value
        dateSemFin = dtpFechaFin.Value

        Carga_DatosClientes()                                           'CARGA LISTA DE CLIENTES

        Dim claRS As New claseResizeForm

        claRS.ResizeForm(Me, mWidht, mHeight)                       'INICIA PANTALLA CORRECTA ANCHO Y ALTO
        '--------------------------------------------------------------------------------------------
        '   Para poner el icono del programa y el logo de la Empresa
        '--------------------------------------------------------------------------------------------
        Me.CenterToScreen()

        ' This replaces the logo set above, and also sets the icon. Each assignment sits in its
        ' own empty Try, so a failure leaves the earlier image or default icon in place and the
        ' form still opens.
        Dim clv_claLS As New claseLogoSierra

        clv_claLS.clase_ExhibeLogo()
        Try
            Me.PicLogo.Image = clv_claLS.clase_picLogo1c                 'EXHIBE IMAGEN DE LOGOTIPO EN FORMA.
        Catch ex As Exception
        End Try

        Try
            Me.Icon = clv_claLS.clase_icon                           'PONE ICONO ASIGNADO EN EL FORMULARIO.
        Catch ex As Exception
        End Try

        '-------------------------------------------------------------------------------------------------
    End Sub
    '----------------------------------------------------------------------------------------------------
    ' Carga info de clientes en combo
    '----------------------------------------------------------------------------------------------------
    Public Sub Carga_DatosClientes()
        Dim mensaje As String

        ' The RFC is padded to 13 characters to line up the names in the list. For example, a
        ' 6-character RFC gets 7 spaces before " - Name". Only clients whose group starts with '1'
        ' are returned.
        mensaje = "SELECT RTRIM(RfcClientes_Cli) AS Cli, RTRIM(RfcClientes_ClaveRfc) AS Rfc, " _
                & "RTRIM(RfcCLientes_Nombre) AS Nombre, CONCAT(LEFT(RTRIM(RfcClientes_ClaveRfc) + " _
                & "REPLICATE(' ', 13), 13), ' - ',RTRIM(RfcClientes_Nombre)) AS RfcNombre FROM " _
                & "RfcClientes WHERE SUBSTRING(RfcClientes_Grupo,1,1) = '1' ORDER BY " _
                & "RfcClientes_ClaveRfc ASC ;"

        Try
            Dim fila As DataRow
            Dim tbl As DataTable

            tbl = New DataTable

            Using mCnn As New SqlConnection(modstrcnnBDRFC)
                Using mCmd As New SqlCommand(mensaje, mCnn)
                    mCmd.CommandType = CommandType.Text

                    Using mDad As New SqlDataAdapter(mCmd)
                        mDad.Fill(tbl)
                    End Using
                End Using
            End Using

            ' The row is added after Fill and inserted at index 0, so it stays first whatever the
            ' query returns. SelectedIndex 0 then makes it the default choice.
            fila = tbl.NewRow
            fila(0) = "00000"
            fila(1) = "XAXX010101000"
            fila(2) = "Todos"
            fila(3) = "XAXX010101000 - *** TODOS ***"
            tbl.Rows.InsertAt(fila, 0)

            CboClientes.DataSource = tbl
            CboClientes.DisplayMember = tbl.Columns("RfcNombre").ToString
            CboClientes.ValueMember = tbl.Columns("Cli").ToString
            CboClientes.SelectedIndex = 0

        Catch ex As Exception

            ' When mMet is 0 the error text is shown. For any other value the error is ignored
            ' silently and the combo stays unfilled.
            Select Case mMet
                Case 0
                    MessageBox.Show(ex.Message.ToString)
                Case 1
            End Select

        End Try
    End Sub
    '-----------------------------------------------------------------------------------------------
    '   INI 5Nov18
    '-----------------------------------------------------------------------------------------------
    Private Sub IniciarToolStripButton_Click(sender As System.Object, e As System.EventArgs) _
    Handles IniciarToolStripButton.Click

        ' Comparing .Date ignores the time of day. Equal dates pass, giving a one-day range.
        If dtpFechaIni.Value.Date > dtpFechaFin.Value.Date Then
            MsgBox("Error en rango de fechas, por favor confirme que la fecha inicial sea " _
                   & "anterior o igual que la fecha final.", MsgBoxStyle.OkOnly, Nothing)
            Exit Sub
        End If

        ' SelectedValue comes from the Cli column, so "00000" means the all-clients row was
        ' chosen.
        mRangoFechasCli = CboClientes.SelectedValue

        dateSemIni = dtpFechaIni.Value
        dateSemFin = dtpFechaFin.Value

        mRangoFechaSem = True

        Me.Close()
    End Sub

End Class
