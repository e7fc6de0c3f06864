' Builds SQL Server connection strings for either a dated or an undated point-of-sale database, on
' a local or point-of-sale instance. It also runs a command against master, replaces and unpacks a
' fetched backup, and checks that four transferred files exist. Asignar_conexion fills the shared
' strings that Drop_BD reads.
Imports System.Data.SqlClient

Partial Public Class frmRfc_CalcVtaPdv
	Inherits System.Windows.Forms.Form

	Private Sub Drop_BD()
		Asignar_conexion()

		' Asignar_conexion must run first so strCnnBDm targets master on the chosen instance.
		cnnBD.ConnectionString = strCnnBDm

		Try
			cnnBD.Open()

			cmdDatos.Connection = cnnBD
			cmdDatos.CommandText = strConecBD
			cmdDatos.ExecuteNonQuery()
		Catch ex As Exception
		Finally
			cmdDatos.Dispose()
		End Try

		cnnBD.Close()
		cnnBD.Dispose()
	End Sub

	Private Sub Asignar_conexion()

		strBDPdv = "BDPdv" & strFechaBk
		' The same-day flag drops the strFechaBk suffix, giving plain "BDPdv".
		If mBolGlobalSameDay Then
			strBDPdv = "BDPdv"
		End If

		strCnnBD = "Data Source=" & mInstLoc & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & strBDPdv & ";POOLING=FALSE"
		strCnnBDm = "Data Source=" & mInstLoc & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=master"
		' Checking this box switches both strings from mInstLoc to mInstPdv.
		If ChkGlobalSameDay.Checked Then
			strCnnBD = "Data Source=" & mInstPdv & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & strBDPdv & ";POOLING=FALSE"
			strCnnBDm = "Data Source=" & mInstPdv & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=master"
		End If
	End Sub

	Private Sub ProcesoTraer_archivos()
		Try
			' Deletes any earlier copy; a missing file raises an error that is ignored.
			Kill(mstrPathRfc & "\" & strBKaaaammdd)
		Catch ex As Exception
		End Try
		Call Traer_archivos()

		If mbolErrTransf Then
			Exit Sub
		End If

		Call Descompacta_BkPdv()
	End Sub

	Private Function Valida_archivosTransf() As Boolean
		strMensaje = "Archivos transferidos correctamente..."

		' Dir tests names against the current directory and returns "" when absent. Checks stop at
		' the first missing file, leaving its error text in strMensaje.
		ChDir(mstrPathRfc)
		If Dir(strOrder1) = "" Then
			strMensaje = "Error al transferir archivos..."
			Return False
		End If

		If Dir(strPosb) = "" Then
			strMensaje = "Error al transferir archivos..."
			Return False
		End If

		If Dir(strPosbxxx) = "" Then
			strMensaje = "Error al transferir archivos..."
			Return False
		End If

		If Dir(strPluToCsv) = "" Then
			strMensaje = "Error al transferir archivo..."
			Return False
		End If

		Return True
	End Function
End Class
