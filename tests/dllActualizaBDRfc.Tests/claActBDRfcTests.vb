Imports Xunit

''' <summary>
''' Starts the SQL Server stand-in once (stubs/sqlserver/start) for the tests of 003.
''' </summary>
Public Class ServidorSql
    Inherits Pruebas

    Public Sub New()
        ' As a class fixture this runs once for each test class that uses it, before its first
        ' test.
        Sh("sh stubs/sqlserver/start")
    End Sub
End Class

''' <summary>
''' 003's public calls (claActBDRfc.AutVerRfc, RevisaBdRfcParametros) against a BDRfc database of
''' the stand-in.
''' </summary>
Public Class claActBDRfcTests
    Inherits Pruebas
    Implements IClassFixture(Of ServidorSql)

    ''' <summary>The version vector of the current database: 59 flags set.</summary>
    Private Shared ReadOnly VectorVigente As String = New String("1"c, 59) & New String("0"c, 40)

    ''' <summary>
    ''' A new BDRfc database made from db/BDRfc.sql, with the given version vector, one bare
    ''' parameter row (key 0001) and one invoice.
    ''' </summary>
    Private Function CrearBd(bd As String, vector As String) As String
        ' Dropping and recreating gives every test an empty database even if an earlier run left
        ' one behind.
        Ejecutar("master", "IF DB_ID('" & bd & "') IS NOT NULL DROP DATABASE " & bd)
        Ejecutar("master", "CREATE DATABASE " & bd)
        Sh("sh stubs/sqlserver/sqlcmd -d " & bd & " -i db/BDRfc.sql")
        ' The script's rows are cleared, so afterwards there is exactly one version, one parameter
        ' and one invoice row, with every other column left empty.
        Ejecutar(bd, "DELETE FROM RfcParametros")
        Ejecutar(bd, "DELETE FROM RfcVersion")
        Ejecutar(bd, "INSERT INTO RfcVersion (RfcVersion_Vector) VALUES (@p0)", vector)
        Ejecutar(bd, "INSERT INTO RfcParametros (RfcParametros_ClaveParametros) VALUES ('0001')")
        Ejecutar(bd, "INSERT INTO RfcFacturas (RfcFacturas_Factura) VALUES (1)")
        Return ServidorSql.Cadena(bd)
    End Function

    <Fact>
    Public Sub AutVerRfc_VectorVigente_False_YPoneAlDiaTablasYCatalogos()
        Dim cnn = CrearBd("BDRfc_T03_Vigente", VectorVigente)
        Dim act As New dllActualizaBDRfc.claActBDRfc
        ' The result is the string "False" for the current vector, yet the call still fills the
        ' parameter texts, TipFac and WebMpa.
        Assert.Equal("False", act.AutVerRfc(cnn))
        Dim prm = Tabla("BDRfc_T03_Vigente", "SELECT RfcParametros_RegFisTxt, RfcParametros_ForPagTxt, RfcParametros_MetPagTxt FROM RfcParametros")
        Assert.Equal({"GENERAL DE LEY PERSONAS MORALES", "PAGO EN UNA SOLA EXHIBICION", "EFECTIVO"},
                     prm.Rows(0).ItemArray.Select(Function(v) CStr(v).Trim).ToArray)
        Assert.Equal("0", CStr(Tabla("BDRfc_T03_Vigente", "SELECT RfcFacturas_TipFac FROM RfcFacturas").Rows(0)(0)).Trim)
        Assert.Equal({"01", "02", "03", "04", "05", "06", "08", "28", "29", "99"},
                     Tabla("BDRfc_T03_Vigente", "SELECT * FROM WebMpa ORDER BY 1").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).Trim).ToArray)
    End Sub

    <Fact>
    Public Sub AutVerRfc_VectorNoVigenteOSinVersion_True_SinTocarLaBase()
        ' Cases: 58 ones (one short), 60 ones (one extra), and "", which builds with the current
        ' vector and then deletes the version row.
        For Each caso In {New String("1"c, 58) & New String("0"c, 41), New String("1"c, 60) & New String("0"c, 39), ""}
            Dim cnn = CrearBd("BDRfc_T03_NoVigente", If(caso = "", VectorVigente, caso))
            If caso = "" Then Ejecutar("BDRfc_T03_NoVigente", "DELETE FROM RfcVersion")
            Dim act As New dllActualizaBDRfc.claActBDRfc
            Assert.Equal("True", act.AutVerRfc(cnn))
            ' TipFac still null and WebMpa still empty show the database was left untouched.
            Assert.True(IsDBNull(Tabla("BDRfc_T03_NoVigente", "SELECT RfcFacturas_TipFac FROM RfcFacturas").Rows(0)(0)), "vector '" & caso & "'")
            Assert.Equal(0, Tabla("BDRfc_T03_NoVigente", "SELECT * FROM WebMpa").Rows.Count)
        Next
    End Sub

    <Fact>
    Public Sub RevisaBdRfcParametros_AgregaZonHorEm_ConElIndiceDeLaZonaLocal()
        Dim cnn = CrearBd("BDRfc_T03_Zona", VectorVigente)
        ' The local zone of the machine the program runs on: Mexico City.
        Dim tzAnterior = Environment.GetEnvironmentVariable("TZ")
        Environment.SetEnvironmentVariable("TZ", "America/Mexico_City")
        ' ClearCachedData makes TimeZoneInfo.Local read the new TZ.
        TimeZoneInfo.ClearCachedData()
        Try
            ' Each zone's base offset is formatted as a string (Mexico City's -6 hours gives
            ' "-6:00") and sorted by that text. The expected value is the local zone's index in
            ' the sorted list.
            Dim zonas = TimeZoneInfo.GetSystemTimeZones().
                Select(Function(z) New With {.Desp = String.Format("{0:+#;-#}:{1:00}", z.BaseUtcOffset.Hours, z.BaseUtcOffset.Minutes), z.Id}).ToList
            zonas.Sort(Function(a, b) String.Compare(a.Desp, b.Desp))
            Dim esperado = zonas.FindIndex(Function(z) z.Id = TimeZoneInfo.Local.Id)
            Assert.NotEqual(-1, esperado)

            Dim act As New dllActualizaBDRfc.claActBDRfc
            ' RevisaBdRfcParametros takes no connection, so AutVerRfc is called on the same
            ' instance first.
            act.AutVerRfc(cnn)
            Assert.True(act.RevisaBdRfcParametros())
            Assert.Equal(esperado, CInt(Tabla("BDRfc_T03_Zona", "SELECT RfcParametros_ZonHorEm FROM RfcParametros").Rows(0)(0)))

            ' Once the column is there, later runs leave the stored value.
            Ejecutar("BDRfc_T03_Zona", "UPDATE RfcParametros SET RfcParametros_ZonHorEm = 99")
            ' After the value is forced to 99, a second check must keep it.
            Assert.True(act.RevisaBdRfcParametros())
            Assert.Equal(99, CInt(Tabla("BDRfc_T03_Zona", "SELECT RfcParametros_ZonHorEm FROM RfcParametros").Rows(0)(0)))
        Finally
            Environment.SetEnvironmentVariable("TZ", tzAnterior)
            ' The cache is cleared again so later code sees the restored zone.
            TimeZoneInfo.ClearCachedData()
        End Try
    End Sub
End Class
