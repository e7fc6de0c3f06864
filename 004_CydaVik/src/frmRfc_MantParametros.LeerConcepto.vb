' Part of the RFC parameters form: turns three check boxes into flag characters of mVecRfc, lets
' the user pick a concept from a catalog dialog, and loads the chosen concept's description. After
' the dialog closes, the shared modClaveConcepto value goes into the key box and is then looked up
' in RfcConceptos.
Option Explicit On
Imports System.Data.SqlClient

Partial Public Class frmRfc_MantParametros
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Mid assignment overwrites single characters of mVecRfc in place at positions 1, 8 and 22
    ''' without changing its length.
    ''' </summary>
    Private Sub Asignar_checkBox()
        'Verifica si se seleccionó
        If chkFacEle.Checked = True Then
            Mid(mVecRfc, 1, 1) = "1"
        Else
            Mid(mVecRfc, 1, 1) = "0"
        End If
        Mid(mVecRfc, 1, 1) = "1"
        If chkCfdi.Checked = True Then
            Mid(mVecRfc, 8, 1) = "1"
        Else
            Mid(mVecRfc, 8, 1) = "0"
        End If
        Mid(mVecRfc, 8, 1) = "1"
        If chkCBB.Checked = True Then
            Mid(mVecRfc, 22, 1) = "1"
        Else
            Mid(mVecRfc, 22, 1) = "0"
        End If
        Mid(mVecRfc, 22, 1) = "0"
    End Sub


    Private Sub Proceso_consultarConceptos()
        Dim frm As New frmRfc_CatalogoConceptos
        frm.ShowDialog()
        frm.Dispose()

        ' An empty key means nothing was chosen, so focus goes back to the key box.
        If modClaveConcepto = "" Then
            ctxtClaveConcepto.Focus()
        Else
            ctxtClaveConcepto.Text = modClaveConcepto
            Leer_Concepto()
        End If
    End Sub

    Private Sub Leer_Concepto()
        Try
            ' Reset first so that a missing row or an error leaves it False.
            bolExisteRegistro = False
            cnnBDRFCconceptos.ConnectionString = modstrcnnBDRFC
            cnnBDRFCconceptos.Open()

            strConceptos = "SELECT * FROM RfcConceptos WHERE RfcConceptos_ClaveConcepto = @ClaveConcepto"
            cmdConceptos = New SqlCommand(strConceptos, cnnBDRFCconceptos)
            cmdConceptos.Parameters.AddWithValue("@ClaveConcepto", ctxtClaveConcepto.Text)
            dapConceptos.SelectCommand = New SqlCommand(strConceptos, cnnBDRFCconceptos)
            dapConceptos.SelectCommand.Parameters.AddWithValue("@ClaveConcepto", ctxtClaveConcepto.Text)
            darConceptos = cmdConceptos.ExecuteReader

            If darConceptos.HasRows Then
                If darConceptos.Read Then
                    ' Ordinal 1 is the second column returned by SELECT *, so this depends on the
                    ' table's column order.
                    lblConcepto.Text = darConceptos.GetString(1)
                    bolExisteRegistro = True
                End If
            End If
        Catch exc As Exception
            ' Errors are only shown, not rethrown, so callers continue.
            MessageBox.Show(exc.Message.ToString())
        Finally
            If cmdConceptos IsNot Nothing Then cmdConceptos.Dispose()
            dapConceptos.Dispose()
            If darConceptos IsNot Nothing Then darConceptos.Close()
            cnnBDRFCconceptos.Close()
            cnnBDRFCconceptos.Dispose()
        End Try
    End Sub
End Class
