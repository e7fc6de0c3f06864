' Copies the city, concept and VAT-rate catalogs from the database reached through strCnnRfcXXX
' into the one reached through modstrcnnBDRFC, adding only keys the target does not already have.
' It also runs database attach and detach commands, tests a connection, and handles form events
' for the month name, three-digit key entry and PAC controls. Each Transferir_ routine loads the
' full source table into a DataSet, opens the target connections, and walks the rows. For each row
' it puts the key in sCve, calls a Leer_ lookup that sets bolExiste, and calls the Alta_ routine
' only when the key is absent. These steps share module-level fields (sCve, bolExiste, dr1, the
' connections and the DataSets), so their order matters.
Option Strict Off
Option Explicit On
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient
Imports System.IO
Imports ZXing
Imports System.Drawing.Imaging
Imports System.Text
Partial Public Class frmRfc_MantParametros
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens and disposes its own connection to look up strEmisor in RfcClientes. It sets bolExiste
    ''' True when a row matches and strNomEmisor to the trimmed column at ordinal 3 of that row. Any
    ''' error is shown in a message box and leaves bolExiste False.
    ''' </summary>
    Private Sub Leer_Rfc()

        ' The outputs are reset first so that an error or an empty result reads as "not found"
        ' with an empty name.
        bolExiste = False
        strNomEmisor = ""
        Try
            bolExisteRegistro = False
            cnnBDRFCclientes.ConnectionString = modstrcnnBDRFC
            cnnBDRFCclientes.Open()
            strClientes = "SELECT * FROM RfcClientes WHERE RfcClientes_Cli = " & PreparaStr(strEmisor)
            cmdClientes = New SqlCommand(strClientes, cnnBDRFCclientes)
            dapClientes.SelectCommand = New SqlCommand(strClientes, cnnBDRFCclientes)
            darClientes = cmdClientes.ExecuteReader()
            ' HasRows guards Read, and only the first matching row is used.
            If darClientes.HasRows AndAlso darClientes.Read() = True Then
                Try
                    ' GetString(3) depends on the column order returned by SELECT *; a DBNull or
                    ' non-string value throws here and the inner Catch turns it into "".
                    strNomEmisor = darClientes.GetString(3).Trim
                Catch ex As Exception
                    strNomEmisor = ""
                End Try
                bolExiste = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            ' Finally runs on success and on failure, and the reader is closed before the
            ' connection it uses.
            cmdClientes.Dispose()
            dapClientes.Dispose()
            If darClientes IsNot Nothing Then darClientes.Close()
            cnnBDRFCclientes.Close()
            cnnBDRFCclientes.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Checks whether city key sCve exists in RfcCiudades and sets bolExiste. Unlike Leer_Rfc it
    ''' never opens cnnBDRFCCiu: Transferir_Ciudades opens it once and reuses it for every row.
    ''' </summary>
    Private Sub Leer_Ciu()

        bolExiste = False
        Try
            bolExisteRegistro = False
            strCiu = "SELECT * FROM RfcCiudades WHERE RfcCiudades_ClaveCiudad = " & PreparaStr(sCve)
            cmdCiu = New SqlCommand(strCiu, cnnBDRFCCiu)
            dapCiu.SelectCommand = New SqlCommand(strCiu, cnnBDRFCCiu)
            darCiu = cmdCiu.ExecuteReader()
            If darCiu.HasRows AndAlso darCiu.Read() = True Then
                bolExiste = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdCiu.Dispose()
            dapCiu.Dispose()
            ' The reader has to be closed because SqlClient refuses another command on a
            ' connection that still has an open DataReader, unless multiple active result sets are
            ' enabled; the next row's lookup runs on this same connection.
            If darCiu IsNot Nothing Then darCiu.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup pattern for concept keys, on cnnBDRFCCon as opened by Transferir_Conceptos.
    ''' </summary>
    Private Sub Leer_Con()

        bolExiste = False
        Try
            bolExisteRegistro = False
            strCon = "SELECT * FROM RfcConceptos WHERE RfcConceptos_ClaveConcepto = " & PreparaStr(sCve)
            cmdCon = New SqlCommand(strCon, cnnBDRFCCon)
            dapCon.SelectCommand = New SqlCommand(strCon, cnnBDRFCCon)
            darCon = cmdCon.ExecuteReader()
            If darCon.HasRows AndAlso darCon.Read() = True Then
                bolExiste = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdCon.Dispose()
            dapCon.Dispose()
            If darCon IsNot Nothing Then darCon.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup pattern for VAT keys, on cnnBDRFCIva as opened by Transferir_Ivas.
    ''' </summary>
    Private Sub Leer_Iva()

        bolExiste = False
        Try
            bolExisteRegistro = False
            strIva = "SELECT * FROM RfcIvas WHERE RfcIvas_ClaveIva = " & PreparaStr(sCve)
            cmdIva = New SqlCommand(strIva, cnnBDRFCIva)
            dapIva.SelectCommand = New SqlCommand(strCon, cnnBDRFCIva)
            darIva = cmdIva.ExecuteReader()
            If darIva.HasRows AndAlso darIva.Read() = True Then
                bolExiste = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdIva.Dispose()
            dapIva.Dispose()
            If darIva IsNot Nothing Then darIva.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Loads every client from the source database into table "tblCli" of dasCli, with short column
    ''' aliases, and exposes it through datCli and davCli.
    ''' </summary>
    Private Sub Leer_ClientesXXX()

        Try
            cnnBDRFCcli.ConnectionString = strCnnRfcXXX
            cnnBDRFCcli.Open()
            strCli = "SELECT RfcClientes_ClaveRfc AS aRfc, " & _
            "RfcClientes_Curp AS aCur, " & _
            "RfcClientes_Nombre AS aNom, " & _
            "RfcClientes_Domicilio AS aDom, " & _
            "RfcClientes_Colonia AS aCol, " & _
            "RfcClientes_Cp AS aCp, " & _
            "RfcClientes_Telefono AS aTel, " & _
            "RfcClientes_Fax AS aFax, " & _
            "RfcClientes_ClaveCiudad AS aCiu, " & _
            "RfcClientes_Folio AS aFol, " & _
            "RfcClientes_Tipo AS aTip, " & _
            "RfcClientes_ClaveIva AS aIva, " & _
            "RfcClientes_Grupo AS aGpo, " & _
            "RfcClientes_Email AS aEma " & _
            "FROM RfcClientes"
            dapCli.SelectCommand = New SqlCommand(strCli, cnnBDRFCcli)
            dasCli = New DataSet()
            ' Fill runs on the connection opened above and leaves it open; the Finally block
            ' closes and disposes it.
            dapCli.Fill(dasCli, "tblCli")
            datCli = dasCli.Tables("tblCli")
            ' DefaultView has no filter or sort here, so the view's count and row positions match
            ' the table's.
            If dasCli IsNot Nothing Then
                davCli = New DataView
                davCli = dasCli.Tables("tblCli").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCli.Dispose()
            ' Disposing the DataSet does not clear its tables, so the loaded rows stay reachable
            ' afterwards; the transfer routines read dasCiu, dasCon and dasIva after their loaders
            ' have disposed them.
            dasCli.Dispose()
            cnnBDRFCcli.Close()
            cnnBDRFCcli.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Loads all source cities as aCve, aCiu and aEdo into dasCiu, datCiu and davCiu. On any error
    ''' davCiu is set to Nothing, and Transferir_Ciudades checks for that to stop.
    ''' </summary>
    Private Sub Leer_CiudadesXXX()

        Try
            cnnBDRFCCiuXXX.ConnectionString = strCnnRfcXXX
            cnnBDRFCCiuXXX.Open()
            strCiu = "SELECT RfcCiudades_ClaveCiudad AS aCve, " & _
            "RfcCiudades_NombreCiudad AS aCiu, " & _
            "RFcCiudades_NombreEstado AS aEdo " & _
            "FROM RfcCiudades"
            dapCiu.SelectCommand = New SqlCommand(strCiu, cnnBDRFCCiuXXX)
            dasCiu = New DataSet()
            dapCiu.Fill(dasCiu, "tblCiu")
            datCiu = dasCiu.Tables("tblCiu")
            If dasCiu IsNot Nothing Then
                davCiu = New DataView
                davCiu = dasCiu.Tables("tblCiu").DefaultView
            End If
        Catch ex As Exception
            davCiu = Nothing
            MessageBox.Show(ex.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCiu.Dispose()
            dasCiu.Dispose()
            cnnBDRFCCiuXXX.Close()
            cnnBDRFCCiuXXX.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Loads all source concepts as aCve, aDes and aUni. On error davCon is left as it was, because
    ''' only the cities loader clears its view.
    ''' </summary>
    Private Sub Leer_ConceptosXXX()

        Try
            cnnBDRFCConXXX.ConnectionString = strCnnRfcXXX
            cnnBDRFCConXXX.Open()
            strCon = "SELECT RfcConceptos_ClaveConcepto AS aCve, " & _
              "RfcConceptos_Descripcion AS aDes, " & _
              "RFcConceptos_Unitario AS aUni " & _
            "FROM RfcConceptos"
            dapCon.SelectCommand = New SqlCommand(strCon, cnnBDRFCConXXX)
            dasCon = New DataSet()
            dapCon.Fill(dasCon, "tblCon")
            datCon = dasCon.Tables("tblCon")
            If dasCon IsNot Nothing Then
                davCon = New DataView
                davCon = dasCon.Tables("tblCon").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCon.Dispose()
            dasCon.Dispose()
            cnnBDRFCConXXX.Close()
            cnnBDRFCConXXX.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Loads all source VAT rates as aCve and aPor into dasIva, datIva and davIva.
    ''' </summary>
    Private Sub Leer_IvasXXX()

        Try
            cnnBDRFCIvaXXX.ConnectionString = strCnnRfcXXX
            cnnBDRFCIvaXXX.Open()
            strIva = "SELECT RfcIvas_ClaveIva AS aCve, " & _
              "RfcIvas_Porcentaje AS aPor " & _
            "FROM RfcIvas"
            dapIva.SelectCommand = New SqlCommand(strIva, cnnBDRFCIvaXXX)
            dasIva = New DataSet()
            dapIva.Fill(dasIva, "tblIva")
            datIva = dasIva.Tables("tblIva")
            If dasIva IsNot Nothing Then
                davIva = New DataView
                davIva = dasIva.Tables("tblIva").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapIva.Dispose()
            dasIva.Dispose()
            cnnBDRFCIvaXXX.Close()
            cnnBDRFCIvaXXX.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs the statement in strDatos on cnnBDRFC, which must already be open. In a VB.NET Catch
    ''' block the Err object is filled from the caught exception, so Err.Number and Err.Description
    ''' describe it.
    ''' </summary>
    Private Sub Actualiza_datos2()

        Try
            cmdDatos = New SqlCommand(strDatos, cnnBDRFC)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show("Error al actualizar datos:" & CStr(Err.Number) & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns "" when cnnBDRFC is already open, or when a test open succeeds; otherwise it returns
    ''' the exception message after showing it. A successful test still closes and disposes the
    ''' connection, so callers must open it again before use.
    ''' </summary>
    Function PruebaConexion_BDxxx(Optional ByVal UserName As String = "", Optional ByVal Password As String = "", Optional ByVal DataSource As String = "") As String
        '-- Funcion que revisa el estado de la conexion.
        '-- Si el estado es diferente de abierto, muestra mensaje y envia el texto error.
        '-- Si el estado es abierto envia cadena vacia.

        If cnnBDRFC.State <> ConnectionState.Open Then
            Try
                ' When a keyword appears twice in a SqlClient connection string the last value
                ' wins, so this 5-second timeout overrides any timeout already in strCnnRfcXXX.
                cnnBDRFC.ConnectionString = strCnnRfcXXX & ";Connect Timeout=5"
                cnnBDRFC.Open()

                PruebaConexion_BDxxx = ""

            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                PruebaConexion_BDxxx = ex.Message
            Finally
                cnnBDRFC.Close()
                cnnBDRFC.Dispose()
            End Try
        Else
            PruebaConexion_BDxxx = ""
        End If
    End Function

    ''' <summary>
    ''' Runs strConecBD through cmdDatos on cnnBD, which is opened with strCnnBDm. bolError ends
    ''' True only when the command succeeded and False when it failed.
    ''' </summary>
    Private Sub Adjuntar_BD()

        bolError = False
        cnnBD.ConnectionString = strCnnBDm
        Try
            cnnBD.Open()
            ' cmdDatos is shared, so its connection and text are replaced here before it runs.
            cmdDatos.Connection = cnnBD
            cmdDatos.CommandText = strConecBD
            cmdDatos.ExecuteNonQuery()
            bolError = True
        Catch ex As Exception
            MessageBox.Show("Error al adjuntar la Base de Datos" & Chr(13) & ex.Message.ToString, strBDRfcXXX, MessageBoxButtons.OK, MessageBoxIcon.Error)
            bolError = False
        Finally
            cmdDatos.Dispose()
        End Try
        ' These calls sit after the Try, so they run on success and after a handled failure; Close
        ' on a connection that never opened does not throw.
        cnnBD.Close()
        cnnBD.Dispose()

    End Sub

    ''' <summary>
    ''' Mirrors Adjuntar_BD, running strDesconecBD instead, with the same meaning for bolError.
    ''' </summary>
    Private Sub Separar_BD()

        bolError = False
        cnnBD.ConnectionString = strCnnBDm
        Try
            cnnBD.Open()
            cmdDatos.Connection = cnnBD
            cmdDatos.CommandText = strDesconecBD
            cmdDatos.ExecuteNonQuery()
            bolError = True
        Catch ex As Exception
            MessageBox.Show("Error al separar la Base de Datos" & Chr(13) & ex.Message.ToString, strBDRfcXXX, MessageBoxButtons.OK, MessageBoxIcon.Error)
            bolError = False
        Finally
            cmdDatos.Dispose()
        End Try
        cnnBD.Close()
        cnnBD.Dispose()
    End Sub

    ''' <summary>
    ''' Example: if the source has 10 cities and 3 of their keys are already in the target, the loop
    ''' steps the progress bar 10 times, Leer_Ciu reports bolExiste True 3 times, and Alta_Ciu runs
    ''' 7 times. The log still reports 10 cities, because it counts davCiu.
    ''' </summary>
    Private Sub Transferir_Ciudades()

        Leer_CiudadesXXX()
        ' A Nothing view means Leer_CiudadesXXX failed, so nothing is opened or logged.
        If davCiu Is Nothing Then Exit Sub
        ' intMax holds the row count before Parametros_ProgressBar is called.
        intMax = davCiu.Count
        Parametros_ProgressBar()
        cnnBDRFC.ConnectionString = modstrcnnBDRFC
        cnnBDRFC.Open()
        ' cnnBDRFCCiu is the connection Leer_Ciu queries on; both connections stay open for the
        ' whole loop and are closed after it.
        cnnBDRFCCiu.ConnectionString = modstrcnnBDRFC
        cnnBDRFCCiu.Open()
        For intDv = 0 To davCiu.Count - 1
            PBar1.PerformStep()
            Try
                ' Rows are read from the table by the view's index; this is valid because the view
                ' is unfiltered and unsorted.
                dr1 = dasCiu.Tables("tblCiu").Rows(intDv)

                Try
                    ' With Option Strict Off a DBNull key throws on conversion and becomes "", and
                    ' Leer_Ciu still runs with that empty key.
                    sCve = dr1("aCve")
                Catch ex As Exception
                    sCve = ""
                End Try
                ' Only keys that Leer_Ciu reports as absent reach Alta_Ciu, so running the
                ' transfer again does not repeat keys that already exist.
                Leer_Ciu()
                If bolExiste = False Then
                    Try
                        ' .Trim is late-bound on the cell's object value; a DBNull throws and the
                        ' city name becomes "".
                        sCiu = dr1("aCiu").Trim
                    Catch ex As Exception
                        sCiu = ""
                    End Try
                    Try
                        sEdo = dr1("aEdo").Trim
                    Catch ex As Exception
                        sEdo = ""
                    End Try
                    Alta_Ciu()
                End If

            Catch ex As Exception
                ' Catching per row lets one failing row show a message without ending the loop.
                MessageBox.Show(ex.Message.ToString)
            End Try
        Next
        cnnBDRFC.Close()
        cnnBDRFC.Dispose()
        cnnBDRFCCiu.Close()
        cnnBDRFCCiu.Dispose()
        ' The activity text counts every source row read, including rows skipped as already
        ' present.
        strTipo = "P"
        strActividad = "Proceso Automático: Se transfirieron " & davCiu.Count.ToString() & " ciudades."
        Registra_seguridad()
    End Sub

    ''' <summary>
    ''' Same flow as Transferir_Ciudades for concepts, using Leer_Con and Alta_Con, with description
    ''' and unit price copied.
    ''' </summary>
    Private Sub Transferir_Conceptos()

        Leer_ConceptosXXX()
        intMax = davCon.Count
        Parametros_ProgressBar()
        cnnBDRFC.ConnectionString = modstrcnnBDRFC
        cnnBDRFC.Open()
        cnnBDRFCCon.ConnectionString = modstrcnnBDRFC
        cnnBDRFCCon.Open()
        For intDv = 0 To davCon.Count - 1
            PBar1.PerformStep()
            Try

                dr1 = dasCon.Tables("tblCon").Rows(intDv)
                Try
                    sCve = dr1("aCve")
                Catch ex As Exception
                    sCve = ""
                End Try
                Leer_Con()
                If bolExiste = False Then
                    Try
                        sDes = dr1("aDes").Trim
                    Catch ex As Exception
                        sDes = ""
                    End Try
                    Try
                        ' The unit price converts implicitly under Option Strict Off; a DBNull or
                        ' non-numeric value becomes 0.
                        decUni = dr1("aUni")
                    Catch ex As Exception
                        decUni = 0
                    End Try
                    Alta_Con()
                End If

            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try
        Next
        cnnBDRFC.Close()
        cnnBDRFC.Dispose()
        cnnBDRFCCon.Close()
        cnnBDRFCCon.Dispose()
        strTipo = "P"
        strActividad = "Proceso Automático: Se transfirieron " & davCon.Count.ToString() & " conceptos."
        Registra_seguridad()

    End Sub

    ''' <summary>
    ''' Same flow for VAT rates; besides the key, only the percentage is copied, and it defaults to
    ''' 0 when it can't be converted.
    ''' </summary>
    Private Sub Transferir_Ivas()

        Leer_IvasXXX()
        intMax = davIva.Count
        Parametros_ProgressBar()
        cnnBDRFC.ConnectionString = modstrcnnBDRFC
        cnnBDRFC.Open()
        cnnBDRFCIva.ConnectionString = modstrcnnBDRFC
        cnnBDRFCIva.Open()
        For intDv = 0 To davIva.Count - 1
            PBar1.PerformStep()
            Try

                dr1 = dasIva.Tables("tblIva").Rows(intDv)
                Try
                    sCve = dr1("aCve")
                Catch ex As Exception
                    sCve = ""
                End Try
                Leer_Iva()
                If bolExiste = False Then
                    Try
                        decPor = dr1("aPor")
                    Catch ex As Exception
                        decPor = 0
                    End Try
                    Alta_Iva()
                End If

            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try
        Next
        cnnBDRFC.Close()
        cnnBDRFC.Dispose()
        cnnBDRFCIva.Close()
        cnnBDRFCIva.Dispose()
        strTipo = "P"
        strActividad = "Proceso Automático: Se transfirieron " & davIva.Count.ToString() & " ivass."
        Registra_seguridad()

    End Sub

    ''' <summary>
    ''' Blanks fourteen columns of the RfcParametros row whose key is strClaveParametros.
    ''' </summary>
    Private Sub Grabar_parametros2()

        'Grabar parametros en tabla de la BDRFcXXX
        Try
            strParametros = "UPDATE RfcParametros SET RfcParametros_Dom = " & PreparaStr("") & _
              " ,RfcParametros_Col = " & PreparaStr("") & _
              " ,RfcParametros_Ciu = " & PreparaStr("") & _
              " ,RfcParametros_Rfc = " & PreparaStr("") & _
              " ,RfcParametros_FeSer = " & PreparaStr("") & _
              " ,RfcParametros_FeRutSel = " & PreparaStr("") & _
              " ,RfcParametros_FeSelPsw = " & PreparaStr("") & _
              " ,RfcParametros_FeRutCer = " & PreparaStr("") & _
              " ,RfcParametros_FeNumCer = " & PreparaStr("") & _
              " ,RfcParametros_FeCadCer = " & PreparaStr("") & _
              " ,RfcParametros_Num = " & PreparaStr("") & _
              " ,RfcParametros_Cp = " & PreparaStr("") & _
              " ,RfcParametros_Mun = " & PreparaStr("") & _
              " ,RfcParametros_CveCiu = " & PreparaStr("") & _
              " WHERE RfcParametros_ClaveParametros = " & PreparaStr(strClaveParametros)
            dapParametros.UpdateCommand = New SqlCommand(strParametros, cnnBDRFC)
            ' The statement text is placed in strDatos before Actualiza_datos is called.
            strDatos = strParametros
            Actualiza_datos()
            Beep()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapParametros.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Val reads only the leading numeric part of modMesOpe, so "03" gives 3 and "Marzo". Any value
    ''' outside 1 to 12, including non-numeric text that Val turns into 0, matches no Case and
    ''' leaves modNomMes unchanged.
    ''' </summary>
    Private Sub Nombre_Mes()
        Dim vMes As Double

        vMes = CDbl(Val(modMesOpe))
        Select Case vMes
            Case 1
                modNomMes = "Enero"
            Case 2
                modNomMes = "Febrero"
            Case 3
                modNomMes = "Marzo"
            Case 4
                modNomMes = "Abril"
            Case 5
                modNomMes = "Mayo"
            Case 6
                modNomMes = "Junio"
            Case 7
                modNomMes = "Julio"
            Case 8
                modNomMes = "Agosto"
            Case 9
                modNomMes = "Septiembre"
            Case 10
                modNomMes = "Octubre"
            Case 11
                modNomMes = "Noviembre"
            Case 12
                modNomMes = "Diciembre"
        End Select
    End Sub

    ''' <summary>
    ''' Shows the name of the selected month beside the combo box, using Nombre_Mes through
    ''' modMesOpe and modNomMes.
    ''' </summary>
    Private Sub cmbMes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbMes.SelectedIndexChanged

        modMesOpe = cmbMes.Text
        Nombre_Mes()
        lblNomMes.Text = modNomMes
    End Sub

    Private Sub txtClave_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtClave.KeyDown

        ' Down or Enter left-pads the trimmed key with zeros to three characters; for example "7"
        ' becomes "007".
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            txtClave.Text = StrDup(3 - Len(txtClave.Text.Trim), "0") & txtClave.Text.Trim
        End If
    End Sub

    ''' <summary>
    ''' Enter, Tab and Escape are swallowed. Only characters that Char.IsNumber or Char.IsControl
    ''' accept (Backspace, for example) get through, and they are also passed to the form's KeyPress
    ''' handling. Every other key is discarded.
    ''' </summary>
    Private Sub txtClave_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtClave.KeyPress

        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
                Me.OnKeyPress(e)
            Else
                e.Handled = True
            End If
        End If
    End Sub


    Private Sub txtClave_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtClave.TextChanged


        ' When the text reaches three characters it is normalized and focus moves to cstrLoc1. For
        ' "  7" the reassignment to "007" raises TextChanged again; padding "007" gives the same
        ' text, which raises no further event.
        If Len(txtClave.Text) = 3 Then
            txtClave.Text = StrDup(3 - Len(txtClave.Text.Trim), "0") & txtClave.Text.Trim
            cstrLoc1.Focus()
        End If
    End Sub


    Private Sub chkCfdi_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCfdi.CheckedChanged
        Exhibe_Pac()
    End Sub

    ''' <summary>
    ''' Shows or hides the PAC controls and writes "1" or "0" as the 8th character of mVecRfc. The
    ''' Mid statement is 1-based and needs mVecRfc to have at least 8 characters. Both branches
    ''' uncheck chkCBB, but only the checked branch sets chkFacEle.
    ''' </summary>
    Private Sub Exhibe_Pac()
        'Exhibe o no los controles relativos al PaC
        If chkCfdi.Checked = True Then
            lblPac.Visible = True
            cmbPac.Visible = True
            txtUsuPac.Visible = True
            txtPswPac.Visible = True
            txtPswPac.MaxLength = 100
            lblUsu.Visible = True
            lblPsw.Visible = True
            chkFacEle.Checked = True
            btnDemo.Visible = True
            chkDemo.Visible = True
            Mid(mVecRfc, 8, 1) = "1"
            chkCBB.Checked = False
        Else
            lblPac.Visible = False
            cmbPac.Visible = False
            txtUsuPac.Visible = False
            txtPswPac.Visible = False
            txtPswPac.MaxLength = 100
            lblUsu.Visible = False
            lblPsw.Visible = False
            btnDemo.Visible = False
            chkDemo.Visible = False
            Mid(mVecRfc, 8, 1) = "0"
            chkCBB.Checked = False
        End If
    End Sub

    Private Sub cmbPac_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPac.SelectedIndexChanged

        'Limpia etiquetas y controles segun Pac
        Select Case cmbPac.SelectedIndex
            Case 0
                lblUsu.Text = "Usuario"
                ToolTip1.SetToolTip(lblUsu, "Número de usuario Pac")
                ToolTip1.SetToolTip(txtUsuPac, "Número de usuario Pac")
                txtUsuPac.Enabled = True
                btnPath.Visible = False
            Case 1
                lblUsu.Text = "Path Pfx"
                ToolTip1.SetToolTip(lblUsu, "Ruta de archivo Pfx")
                ToolTip1.SetToolTip(txtUsuPac, "Ruta de archivo Pfx")
                txtUsuPac.Enabled = False
                btnPath.Visible = True
            Case 2
                lblUsu.Text = "Usuario"
                ToolTip1.SetToolTip(lblUsu, "Número de usuario Pac")
                ToolTip1.SetToolTip(txtUsuPac, "Número de usuario Pac")
                txtUsuPac.Enabled = True
                btnPath.Visible = False
        End Select

    End Sub

    ''' <summary>
    ''' Opens a file dialog under mPathCer &amp; "Pac\" to pick a .pfx file. OpenFile checks that
    ''' the chosen file can be opened, and the stream is closed on both exit paths. A path longer
    ''' than 100 characters is rejected and the field is cleared; otherwise the path is stored in
    ''' mFeRutSel.
    ''' </summary>
    Private Sub btnPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPath.Click

        opfExplorador.InitialDirectory = mPathCer & "Pac\"
        opfExplorador.Filter = "key files (*.pfx)|*.pfx"
        opfExplorador.FilterIndex = 2
        opfExplorador.RestoreDirectory = True
        If opfExplorador.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            stmRuta = opfExplorador.OpenFile()
            If stmRuta IsNot Nothing Then
                txtUsuPac.Text = opfExplorador.FileName.Trim
                '-- Verifica longitud del campo
                If Len(txtUsuPac.Text.Trim) > 100 Then
                    Beep()
                    MessageBox.Show("La longitud es mayor de 100 caracteres.", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtUsuPac.Text = ""
                    stmRuta.Close()
                    Exit Sub
                End If
                mFeRutSel = txtUsuPac.Text
                stmRuta.Close()
            End If
        End If
    End Sub

End Class
