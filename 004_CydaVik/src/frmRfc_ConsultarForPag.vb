' Lets the user pick a row from the records of the `vwTab` view and hands that row's `aPlu` value
' back through the shared `mForPag` variable. On load, the form resets `mEve` and `modStrSort`,
' fills the grid, sizes it and centres it. Double-clicking a row or pressing the insert button
' copies the value and closes the form. If no row can be read, `mForPag` is left empty instead.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.globalization

Imports ControlTextBoxEntero
Imports ControlTextBoxString
Imports ControlTextBoxStringNup
Imports ControlTextBoxDecimal
Imports System.Security.Cryptography

Public Class frmRfc_ConsultarForPag

    Private cnnBDRFC As New SqlConnection

    Private cnnBDWeb As New SqlConnection

    Private dapConceptos As New SqlDataAdapter

    Private dasConceptos As New DataSet

    Private cmdConceptos As New SqlCommand

    Private strConceptos As String

    Private davConceptos As New DataView

    Private datConceptos As New DataTable

    Private claRegSeg As New claseRegistraSeguridad

    Private intMensaje As Integer

    Private intRenglon As Integer = -1

    Private intCol As Integer = -1

    Private intColAnt As Integer = -1

    Private strColSort As String

    Private dapCdx As New SqlDataAdapter

    Private cmdCdx As New SqlCommand

    Private darCdx As SqlDataReader

    Private dasCdx As New DataSet

    Private davCdx As New DataView

    Private datCdx As New DataTable

    Private strCdx As String

    Private strFiltro As String

    ''' <summary>
    ''' Sizes the form and then the grid through `claseResizeForm`, with `mGrd` pointed at this
    ''' form's grid before `ResizeGrid` runs.
    ''' </summary>
    Private Sub frmRfc_CatalogoConceptos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        mEve = ""

        Exhibe_grid()

        Tool_tips()

        Dim objResizeForm As claseResizeForm

        objResizeForm = New claseResizeForm

        Call objResizeForm.ResizeForm(Me, mWidht, mHeight)

        mGrd = grdCdx

        Call objResizeForm.ResizeGrid()

        Me.CenterToScreen()

        Dim objLogoSierra As claseLogoSierra

        objLogoSierra = New claseLogoSierra
        objLogoSierra.clase_ExhibeLogo()
        ' Failures loading the logo are ignored, so the form still opens without an image.
        Try
            PicLogo.Image = objLogoSierra.clase_picLogo1c

        Catch ex As Exception

        End Try

        Try
            Me.Icon = objLogoSierra.clase_icon

        Catch ex As Exception

        End Try
        modStrSort = ""

    End Sub


    Private Sub grdCdx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.Click

        ' A `CurrentRowIndex` of -1 means there is no current row, for example in an empty grid;
        ' otherwise the click highlights the whole row.
        If grdCdx.CurrentRowIndex <> -1 Then
            grdCdx.Select(grdCdx.CurrentRowIndex)
        End If

    End Sub

    Private Sub grdCdx_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.DoubleClick

        ' The row choice is stored in `mForPag` before closing, so it is available once the form
        ' is gone.
        If grdCdx.CurrentRowIndex <> -1 Then
            Call Asigna_campos()
            Me.Close()

        End If

    End Sub


    Private Sub Inactivar_campos()

        grdCdx.Enabled = False

        InsertarToolStripButton.Enabled = False

    End Sub


    ''' <summary>
    ''' Reads `aPlu` from the DataView rather than the table, so the grid's index follows any sort
    ''' applied to the view. Any failure leaves `mForPag` as an empty string.
    ''' </summary>
    Private Sub Asigna_campos()

        Try
            mForPag = davCdx.Item(grdCdx.CurrentRowIndex).Item("aPlu").ToString.Trim
        Catch ex As Exception
            mForPag = ""
        End Try

    End Sub

    Private Sub Tool_tips()
        ToolTip1.SetToolTip(grdCdx, "Doble click en registro para insertar" & Chr(13) & _
                                              "Click en columna para ordenar")

    End Sub


    Private Sub Exhibe_mensaje()

        ' Only codes 1 and 2 produce a message; any other value shows nothing.
        Select Case intMensaje

            Case 1

                MessageBox.Show("Campo sin información", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Case 2

                MessageBox.Show("No se permite doble click", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Select

    End Sub


    Private Sub Exhibe_grid()

        ' Opens a new connection from `modstrcnnBDRFC`, loads all rows of `vwTab` into table
        ' `tabTab` and binds the grid to that table's default view. Errors are reported in a
        ' message box and leave the grid unbound.
        Try
            cnnBDWeb.ConnectionString = Module1.modstrcnnBDRFC
            cnnBDWeb.Open()

            strCdx = "SELECT * FROM vwTab "

            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDWeb)


            dasCdx = New DataSet
            dapCdx.Fill(dasCdx, "tabTab")
            datCdx = dasCdx.Tables("tabTab")

            If Not dasCdx Is Nothing Then
                davCdx = New DataView
                davCdx = dasCdx.Tables("tabTab").DefaultView
                grdCdx.DataSource = davCdx
                ' Turning off `AllowNew` stops the grid from offering a blank row for new entries.
                davCdx.AllowNew = False
            End If

        Catch expromb As System.Exception
            MessageBox.Show(expromb.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDWeb.Close()
            cnnBDWeb.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Turns text into a SQL literal: blank or whitespace-only input gives `NULL`. Otherwise quotes
    ''' are doubled and the trimmed text is wrapped, so ` O'Neil ` becomes `'O''Neil'`.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String


        If strValor.Trim = "" Then

            Return "NULL"

        Else

            strValor = Replace(strValor, "'", "''")
            Return "'" & strValor.Trim & "'"

        End If

    End Function

    Private Sub InsertarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertarToolStripButton.Click

        ' Same result as a double-click, but works even without a current row, in which case
        ' `mForPag` ends up empty.
        Try
            Call Me.Asigna_campos()
            Me.Close()
        Catch expromb As System.Exception

        End Try
    End Sub


End Class
