' Writes accounting header and detail rows to SQL Server, and builds and balances detail lists in
' memory before they are written. CntPol and CntCdx rows go through parameterized INSERTs on
' modstrcnnBDCnt, while RfcCntFacturas and the RfcCntMp read use modstrcnnBDRFC.
' Selecciona_FolioCnt fetches a number from one of twelve stored procedures. A MovimientoContable
' list is built with AgregarMovimiento, balanced by AjustarLadoMenor, then written row by row by
' InsertarMovimientos. Every database call opens its own connection with no shared transaction,
' and a failure becomes a False, 0 or empty-table result after it is reported.
Imports System.Data.SqlClient
Imports System.Data

Module ModuleCntPol

#Region "Variables"

    ''' <summary>
    ''' Folio shown in each error log line by Grabar_ErrLog, padded to eight digits. This module
    ''' only reads it, so it holds whatever value was last stored, 0 by default.
    ''' </summary>
    Public intFacFolForCnt As Integer
    ''' <summary>
    ''' Inside Grabar_ErrLog, the parameter of the same name hides this module-level field.
    ''' </summary>
    Public strErr As String

#End Region

#Region "Consultas"

    ''' <summary>
    ''' Returns every RfcCntMp row, ordered by RfcCntMp_Pag ascending.
    ''' </summary>
    Public Function Get_DtCntMp() As DataTable
        Dim Dt As New DataTable
        Try
            Dim strQuery As String = "SELECT * FROM RfcCntMp ORDER BY RfcCntMp_Pag ASC;"
            Using Cnn As New SqlConnection(modstrcnnBDRFC)
                Using Dta As New SqlCommand(strQuery, Cnn)
                    Dta.CommandType = CommandType.Text
                    Using Dtap As New SqlDataAdapter(Dta)
                        ' Fill opens and closes the connection itself, which is why Cnn is never
                        ' opened explicitly.
                        Dtap.Fill(Dt)
                    End Using
                End Using
            End Using
        Catch ex As Exception
            ' The message box appears only when mMet equals "0", but the error is always sent to
            ' Grabar_Bitacoras. Dt is still returned, empty or partly filled, so callers never get
            ' Nothing.
            If mMet = "0" Then
                MsgBox("Error al leer datos RfcCntMp" & vbNewLine & vbNewLine & ex.Message)
            End If
            Grabar_Bitacoras("Error al leer datos RfcCntMp - " & ex.Message, 0)
        End Try
        Return Dt
    End Function

    ''' <summary>
    ''' No return type is declared, so the Integer folio comes back as Object. The mes value picks
    ''' the stored procedure with the matching two-digit number, each called with the literal 'PV'
    ''' built by PreparaStr. For mes = 7 the text is EXEC dbo.sp_Folio07Cnt 'PV'.
    ''' </summary>
    Public Function Selecciona_FolioCnt(mes As Integer)
        ' This initial text is kept when mes is outside 1..12, for example 0 or 13, so those
        ' values run the procedure numbered 01.
        Dim strquery As String = "EXEC dbo.sp_Folio01Cnt " & PreparaStr("PV")
        Dim folCnt As Integer = 0
        Select Case Val(mes)
            Case 1
                strquery = "EXEC dbo.sp_Folio01Cnt " & PreparaStr("PV")
            Case 2
                strquery = "EXEC dbo.sp_Folio02Cnt " & PreparaStr("PV")
            Case 3
                strquery = "EXEC dbo.sp_Folio03Cnt " & PreparaStr("PV")
            Case 4
                strquery = "EXEC dbo.sp_Folio04Cnt " & PreparaStr("PV")
            Case 5
                strquery = "EXEC dbo.sp_Folio05Cnt " & PreparaStr("PV")
            Case 6
                strquery = "EXEC dbo.sp_Folio06Cnt " & PreparaStr("PV")
            Case 7
                strquery = "EXEC dbo.sp_Folio07Cnt " & PreparaStr("PV")
            Case 8
                strquery = "EXEC dbo.sp_Folio08Cnt " & PreparaStr("PV")
            Case 9
                strquery = "EXEC dbo.sp_Folio09Cnt " & PreparaStr("PV")
            Case 10
                strquery = "EXEC dbo.sp_Folio10Cnt " & PreparaStr("PV")
            Case 11
                strquery = "EXEC dbo.sp_Folio11Cnt " & PreparaStr("PV")
            Case 12
                strquery = "EXEC dbo.sp_Folio12Cnt " & PreparaStr("PV")
        End Select

        Try
            ' The appended Connect Timeout=5 makes an unreachable server fail after about five
            ' seconds, rather than after the 15-second default.
            Using Cnn As New SqlConnection(modstrcnnBDCnt & ";Connect Timeout=5")
                Using Cmd As New SqlCommand(strquery, Cnn)
                    ' ExecuteScalar returns Nothing when no row comes back and DBNull for a null
                    ' value, and both leave folCnt at 0. A non-numeric value makes CInt throw into
                    ' the Catch, which also gives 0. So a result of 0 covers failure as well as an
                    ' absent folio.
                    Cnn.Open()
                    ' Ejecuta la consulta y obtiene el primer valor de la primera columna    
                    Dim resultado = Cmd.ExecuteScalar()
                    ' Verificar si el resultado es nulo
                    If resultado IsNot DBNull.Value AndAlso resultado IsNot Nothing Then
                        ' Convertir el resultado a entero
                        folCnt = CInt(resultado)
                    End If
                End Using
            End Using

        Catch ex As Exception
            ' With mMet = 0 the message is only shown. Otherwise it is copied to strMsgTim,
            ' written by Grabar_ErrLog and then also shown.
            folCnt = 0
            If mMet = 0 Then
                Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                strMsgTim = ex.Message
                Grabar_ErrLog(strMsgTim)
                Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End Try
        Return folCnt
    End Function

#End Region

#Region "Inserts"

    ''' <summary>
    ''' Inserts one CntPol row on its own connection and returns True. On any failure it reports the
    ''' error the same way as Selecciona_FolioCnt and returns False.
    ''' </summary>
    Public Function InsertCntPol(clave As String, tip As String, mes As String, fol As String, fec As Date?, erp As String, banOri As String, ctaBanOri As String, banDes As String, ctaBanDes As String, rfcBenef As String, nomBenef As String, uuid As String, descPol As String, tc As Decimal?, metPag As String, nalExt As String) As Boolean
        Try
            ' Validaciones mínimas
            If String.IsNullOrEmpty(clave) Then
                ' IsNullOrEmpty lets a clave made only of spaces pass. Unlike every other text
                ' value in this insert, clave is sent as given, without trimming.
                Throw New Exception("La clave de la póliza no puede ir vacía.")
            End If

            Using cnn As New SqlConnection(modstrcnnBDCnt)
                cnn.Open()

                Dim sql As String = ""
                sql &= "INSERT INTO CntPol ("
                sql &= "CntPol_Clave, CntPol_Tip, CntPol_Mes, CntPol_Fol, CntPol_Fec, "
                sql &= "CntPol_Erp, CntPol_BanOri, CntPol_CtaBanOri, CntPol_BanDes, CntPol_CtaBanDes, "
                sql &= "CntPol_RfcBenef, CntPol_NomBenef, CntPol_Uuid, CntPol_DescPol, CntPol_Tc, "
                sql &= "CntPol_MetPag, CntPol_NalExt"
                sql &= ") VALUES ("
                sql &= "@Clave, @Tip, @Mes, @Fol, @Fec, "
                sql &= "@Erp, @BanOri, @CtaBanOri, @BanDes, @CtaBanDes, "
                sql &= "@RfcBenef, @NomBenef, @Uuid, @DescPol, @Tc, "
                sql &= "@MetPag, @NalExt)"

                Using cmd As New SqlCommand(sql, cnn)

                    ' Strings
                    cmd.Parameters.Add("@Clave", SqlDbType.Char, 10).Value = clave

                    ' DbValueStr trims each text value and turns Nothing or blank into DBNull, so
                    ' the column gets NULL rather than an empty string. For example, " 01 " is
                    ' stored as 01 and "  " as NULL.
                    cmd.Parameters.Add("@Tip", SqlDbType.Char, 2).Value = DbValueStr(tip)
                    cmd.Parameters.Add("@Mes", SqlDbType.Char, 2).Value = DbValueStr(mes)
                    cmd.Parameters.Add("@Fol", SqlDbType.Char, 6).Value = DbValueStr(fol)

                    ' fec is nullable, and a missing date is stored as NULL.
                    cmd.Parameters.Add("@Fec", SqlDbType.DateTime).Value = DbValueDate(fec)

                    cmd.Parameters.Add("@Erp", SqlDbType.Char, 3).Value = DbValueStr(erp)
                    cmd.Parameters.Add("@BanOri", SqlDbType.Char, 3).Value = DbValueStr(banOri)
                    cmd.Parameters.Add("@CtaBanOri", SqlDbType.Char, 20).Value = DbValueStr(ctaBanOri)
                    cmd.Parameters.Add("@BanDes", SqlDbType.Char, 3).Value = DbValueStr(banDes)
                    cmd.Parameters.Add("@CtaBanDes", SqlDbType.Char, 20).Value = DbValueStr(ctaBanDes)

                    cmd.Parameters.Add("@RfcBenef", SqlDbType.Char, 13).Value = DbValueStr(rfcBenef)
                    cmd.Parameters.Add("@NomBenef", SqlDbType.Char, 80).Value = DbValueStr(nomBenef)
                    cmd.Parameters.Add("@Uuid", SqlDbType.Char, 36).Value = DbValueStr(uuid)
                    cmd.Parameters.Add("@DescPol", SqlDbType.Char, 150).Value = DbValueStr(descPol)

                    ' Decimal
                    cmd.Parameters.Add("@Tc", SqlDbType.Decimal)
                    ' Tc is sent with scale 5, so up to five decimal places reach the column,
                    ' against scale 2 for the amounts in InsertCntCdx.
                    cmd.Parameters("@Tc").Precision = 18
                    cmd.Parameters("@Tc").Scale = 5
                    cmd.Parameters("@Tc").Value = DbValueDec(tc)

                    cmd.Parameters.Add("@MetPag", SqlDbType.Char, 2).Value = DbValueStr(metPag)
                    cmd.Parameters.Add("@NalExt", SqlDbType.Char, 1).Value = DbValueStr(nalExt)

                    cmd.ExecuteNonQuery()
                End Using
            End Using

            Return True

        Catch ex As Exception
            If mMet = 0 Then
                Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                strMsgTim = ex.Message
                Grabar_ErrLog(strMsgTim)
                Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Inserts one CntCdx row on its own connection. It returns True on success, or reports the
    ''' error and returns False.
    ''' </summary>
    Public Function InsertCntCdx(clave As String, cta As String, nom As String, des As String, ref As String, deb As Decimal?, hab As Decimal?, uuid As String, rfc As String, tc As Decimal?) As Boolean
        Try
            ' Obtener solo un valor (Debe O Haber) con validaciones
            Dim dblDeb As Decimal = If(deb.HasValue, deb.Value, 0D)
            Dim dblHab As Decimal = If(hab.HasValue, hab.Value, 0D)

            ' ---- VALIDACIÓN DE REGLAS ----
            If dblDeb > 0D AndAlso dblHab > 0D Then
                Throw New Exception("No puedes tener Deb y Hab con valor al mismo tiempo.")
            End If

            If dblDeb <= 0D AndAlso dblHab <= 0D Then
                Throw New Exception("Debes capturar un valor en Deb o en Hab.")
            End If

            ' The amount rules run before this check, so an empty clave with invalid amounts
            ' reports the amount error first.
            If String.IsNullOrEmpty(clave) Then
                Throw New Exception("La clave de la póliza no puede ir vacía.")
            End If

            Using cnn As New SqlConnection(modstrcnnBDCnt)
                cnn.Open()

                Dim sql As String = ""
                sql &= "INSERT INTO CntCdx ("
                sql &= "CntCdx_Clave, CntCdx_Cta, CntCdx_Nom, CntCdx_Des, CntCdx_Ref, "
                sql &= "CntCdx_Deb, CntCdx_Hab, CntCdx_Uuid, CntCdx_Rfc, CntCdx_Tc"
                sql &= ") VALUES ("
                sql &= "@Clave, @Cta, @Nom, @Des, @Ref, "
                sql &= "@Deb, @Hab, @Uuid, @Rfc, @Tc)"

                Using cmd As New SqlCommand(sql, cnn)
                    ' Here clave goes through DbValueStr, so unlike in InsertCntPol it is trimmed,
                    ' and a blank clave has already been refused above.
                    cmd.Parameters.Add("@Clave", SqlDbType.Char, 10).Value = DbValueStr(clave)
                    cmd.Parameters.Add("@Cta", SqlDbType.Char, 19).Value = DbValueStr(cta)
                    cmd.Parameters.Add("@Nom", SqlDbType.Char, 100).Value = DbValueStr(nom)
                    cmd.Parameters.Add("@Des", SqlDbType.Char, 150).Value = DbValueStr(des)
                    ' Ref skips DbValueStr. Nothing becomes NULL, but an empty or padded string is
                    ' sent as it is.
                    cmd.Parameters.Add("@Ref", SqlDbType.Char, 8).Value = If(ref Is Nothing, DBNull.Value, CType(ref, Object))

                    ' Add returns the new parameter, so Precision is set on it directly. Deb and
                    ' Hab keep two decimals, the same as R2.
                    cmd.Parameters.Add("@Deb", SqlDbType.Decimal).Precision = 18
                    cmd.Parameters("@Deb").Scale = 2
                    cmd.Parameters("@Deb").Value = DbValueDec(deb)

                    cmd.Parameters.Add("@Hab", SqlDbType.Decimal).Precision = 18
                    cmd.Parameters("@Hab").Scale = 2
                    cmd.Parameters("@Hab").Value = DbValueDec(hab)

                    cmd.Parameters.Add("@Uuid", SqlDbType.Char, 36).Value = DbValueStr(uuid)
                    cmd.Parameters.Add("@Rfc", SqlDbType.Char, 20).Value = DbValueStr(rfc)

                    cmd.Parameters.Add("@Tc", SqlDbType.Decimal).Precision = 18
                    cmd.Parameters("@Tc").Scale = 5
                    cmd.Parameters("@Tc").Value = DbValueDec(tc)

                    cmd.ExecuteNonQuery()
                End Using
            End Using
            Return True
        Catch ex As Exception
            If mMet = 0 Then
                Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                strMsgTim = ex.Message
                Grabar_ErrLog(strMsgTim)
                Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Inserts one RfcCntFacturas row through modstrcnnBDRFC, a different connection string from
    ''' the CntPol and CntCdx inserts, so no transaction covers both. It requires factura &gt; 0 and
    ''' a non-empty pol, and returns False after reporting any failure.
    ''' </summary>
    Public Function InsertRfcCntFacturas(factura As Integer, serie As String, fecFactura As Date, pol As String, fecPol As Date, sta As Integer?) As Boolean

        Try
            ' Validaciones mínimas
            If factura <= 0 Then
                Throw New Exception("Factura inválida.")
            End If

            If String.IsNullOrEmpty(pol) Then
                Throw New Exception("La póliza no puede ir vacía.")
            End If

            Using cnn As New SqlConnection(modstrcnnBDRFC)
                cnn.Open()

                Dim sql As String = ""
                sql &= "INSERT INTO RfcCntFacturas ("
                sql &= "RfcCntFacturas_Factura, RfcCntFacturas_Serie, RfcCntFacturas_FecFactura, "
                sql &= "RfcCntFacturas_Pol, RfcCntFacturas_FecPol, RfcCntFacturas_Sta"
                sql &= ") VALUES ("
                sql &= "@Factura, @Serie, @FecFactura, @Pol, @FecPol, @Sta)"

                Using cmd As New SqlCommand(sql, cnn)

                    cmd.Parameters.Add("@Factura", SqlDbType.Int).Value = factura
                    cmd.Parameters.Add("@Serie", SqlDbType.VarChar, 50).Value = DbValueStr(serie)

                    ' Both dates are non-nullable and always sent as values. Only serie and sta
                    ' can become NULL, and pol is sent untrimmed.
                    cmd.Parameters.Add("@FecFactura", SqlDbType.DateTime).Value = fecFactura
                    cmd.Parameters.Add("@Pol", SqlDbType.VarChar, 50).Value = pol
                    cmd.Parameters.Add("@FecPol", SqlDbType.DateTime).Value = fecPol

                    cmd.Parameters.Add("@Sta", SqlDbType.Int).Value = DbValueInt(sta)

                    cmd.ExecuteNonQuery()

                End Using
            End Using

            Return True

        Catch ex As Exception
            If mMet = 0 Then
                Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                strMsgTim = ex.Message
                Grabar_ErrLog(strMsgTim)
                Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            Return False

        End Try
    End Function

    ''' <summary>
    ''' Example: "  ABC " returns "ABC", while Nothing, "" and "   " all return DBNull.Value.
    ''' </summary>
    Private Function DbValueStr(valor As String) As Object
        If valor Is Nothing Then Return DBNull.Value

        valor = valor.Trim()

        If valor = "" Then Return DBNull.Value

        Return valor
    End Function

    ''' <summary>
    ''' DbValueDate, DbValueDec and DbValueInt map a missing nullable value to DBNull. An ADO.NET
    ''' parameter needs DBNull.Value, not Nothing, to send SQL NULL.
    ''' </summary>
    Private Function DbValueDate(valor As Date?) As Object
        If valor.HasValue Then
            Return valor.Value
        Else
            Return DBNull.Value
        End If
    End Function

    Private Function DbValueDec(valor As Decimal?) As Object
        If valor.HasValue Then
            Return valor.Value
        Else
            Return DBNull.Value
        End If
    End Function

    Private Function DbValueInt(valor As Integer?) As Object
        If valor.HasValue Then
            Return valor.Value
        Else
            Return DBNull.Value
        End If
    End Function

#End Region

#Region "Ajustes Grid"

    ' Clase para manejar movimientos en memoria (grid)
    Public Class MovimientoContable
        Public Cuenta As String
        Public Nombre As String
        Public Descripcion As String
        Public Referencia As String
        ''' <summary>
        ''' The class itself does not round. AgregarMovimiento and AjustarLadoMenor apply R2, but
        ''' assigning these fields directly skips it.
        ''' </summary>
        Public Cargo As Decimal
        Public Abono As Decimal
    End Class

#Region "Funciones Helper Grid"

    ''' <summary>
    ''' AwayFromZero rounds 2.345 to 2.35 and -2.345 to -2.35, where Math.Round's default banker's
    ''' rounding gives 2.34 and -2.34.
    ''' </summary>
    Public Function R2(valor As Decimal) As Decimal
        Return Math.Round(valor, 2, MidpointRounding.AwayFromZero)
    End Function

    ''' <summary>
    ''' Rounds both amounts first and drops the row only when both come out as zero, so a cargo of
    ''' 0.004 becomes 0.00 and is not added. A row with both amounts nonzero is accepted here,
    ''' although InsertCntCdx rejects it when written.
    ''' </summary>
    Public Sub AgregarMovimiento(ByRef lista As List(Of MovimientoContable), cuenta As String, nombre As String, descripcion As String, referencia As String, cargo As Decimal, abono As Decimal)
        Dim mov As New MovimientoContable()
        mov.Cuenta = cuenta
        mov.Nombre = nombre
        mov.Descripcion = descripcion
        mov.Referencia = referencia
        mov.Cargo = R2(cargo)
        mov.Abono = R2(abono)

        If mov.Cargo <> 0D OrElse mov.Abono <> 0D Then
            lista.Add(mov)
        End If
    End Sub

    ''' <summary>
    ''' Adds the raw Cargo values and rounds once at the end. An empty list gives 0.
    ''' </summary>
    Public Function SumarCargos(lista As List(Of MovimientoContable)) As Decimal
        Dim i As Integer
        Dim tot As Decimal = 0D

        For i = 0 To lista.Count - 1
            tot = tot + lista(i).Cargo
        Next

        Return R2(tot)
    End Function

    ''' <summary>
    ''' Same approach as SumarCargos, applied to Abono.
    ''' </summary>
    Public Function SumarAbonos(lista As List(Of MovimientoContable)) As Decimal
        Dim i As Integer
        Dim tot As Decimal = 0D

        For i = 0 To lista.Count - 1
            tot = tot + lista(i).Abono
        Next

        Return R2(tot)
    End Function

    ' Ajuste centavos: suma la diferencia al último movimiento del lado menor
    Public Function AjustarLadoMenor(ByRef lista As List(Of MovimientoContable)) As String
        Dim sumCargos As Decimal = 0D
        Dim sumAbonos As Decimal = 0D
        Dim dif As Decimal = 0D
        Dim i As Integer

        sumCargos = SumarCargos(lista)
        sumAbonos = SumarAbonos(lista)

        ' Example: cargos of 100.00 and abonos of 99.99 give a dif of 0.01, which is added to the
        ' last row with a positive Abono. The whole difference is moved, whatever its size, and
        ' the returned text is the only record of which row changed.
        dif = R2(Math.Abs(sumCargos - sumAbonos))

        If dif = 0D Then
            Return "SIN AJUSTE"
        End If

        If sumCargos > sumAbonos Then
            ' poner el centavo al ABONO (último abono > 0)
            For i = lista.Count - 1 To 0 Step -1
                If lista(i).Abono > 0D Then
                    lista(i).Abono = R2(lista(i).Abono + dif)
                    Return "AJUSTE: Cuenta=" & lista(i).Cuenta & ", Nombre=" & lista(i).Nombre & ", Tipo=ABONO, Monto=" & dif.ToString("0.00")
                End If
            Next
        ElseIf sumAbonos > sumCargos Then
            ' poner el centavo al CARGO (último cargo > 0)
            For i = lista.Count - 1 To 0 Step -1
                If lista(i).Cargo > 0D Then
                    lista(i).Cargo = R2(lista(i).Cargo + dif)
                    Return "AJUSTE: Cuenta=" & lista(i).Cuenta & ", Nombre=" & lista(i).Nombre & ", Tipo=CARGO, Monto=" & dif.ToString("0.00")
                End If
            Next
        End If

        Return "NO SE ENCONTRO PARTIDA PARA AJUSTE"
    End Function

    ''' <summary>
    ''' Writes each row with Cargo as Deb and Abono as Hab, and Tc fixed at 1. Zero sides arrive as
    ''' 0D rather than Nothing, so they are stored as 0, not NULL. The Boolean result is ignored: a
    ''' failing row is reported inside InsertCntCdx, the loop continues, and earlier rows stay
    ''' written.
    ''' </summary>
    Public Sub InsertarMovimientos(lista As List(Of MovimientoContable), strClave As String, mUuid As String, rfcBen As String)
        Dim i As Integer
        For i = 0 To lista.Count - 1
            InsertCntCdx(strClave, lista(i).Cuenta, lista(i).Nombre, lista(i).Descripcion, lista(i).Referencia, lista(i).Cargo, lista(i).Abono, mUuid, rfcBen, 1)
        Next
    End Sub

#End Region

#End Region

#Region "Funciones Salida"

    ''' <summary>
    ''' Builds a quoted literal for SQL text assembled by concatenation. Blank input becomes an
    ''' unquoted NULL, single quotes are doubled and the result is trimmed, so A'B becomes 'A''B'. A
    ''' Nothing argument fails on Trim.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            Return ("NULL")
        End If
        strValor = Replace(strValor, "'", "''")
        Return ("'" & strValor.Trim & "'")
    End Function

    ''' <summary>
    ''' Appends one line to a log file on the drive of the current directory, taken as the first two
    ''' characters of CurDir, such as C:. The line holds the padded folio, a timestamp with an
    ''' upper-cased month and strMsgTim. Callers set strMsgTim to the same text they pass in, so the
    ''' message appears twice. Any error while logging is swallowed, so it never reaches the caller.
    ''' </summary>
    Private Sub Grabar_ErrLog(ByVal strErr As String)
        Try
            ' Left-pads intFacFolForCnt with zeros to eight characters, so 123 becomes 00000123. A
            ' value eight or more digits long gets no padding, because Math.Max keeps the count at
            ' 0.
            Dim StrIntFol As Object = StrDup(Math.Max(0, 8 - Len(intFacFolForCnt.ToString())), "0") & intFacFolForCnt.ToString()
            Dim LogFile As IO.StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(Mid(CurDir, 1, 2) & "\SierraDocs\ErrorTimbrado.log", True)
            LogFile.WriteLine("Error:" & strErr & "  Folio:" & StrIntFol & "  " & Format(Now, "dd-MMM-yyyy HH:mm:ss  ").ToUpper() & strMsgTim, False)
            LogFile.Close()
        Catch ex As Exception

        End Try
    End Sub

#End Region

End Module
