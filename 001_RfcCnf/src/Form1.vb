' Edits instance settings kept as text files in a SierraDocs folder at the root of the current
' drive. On load, the form reads the point-of-sale and local instance names, each from the first
' line of its own file. It also reads an optional three-line file holding another instance, a
' licence and a branch. Saving writes all of them back and closes the form. The three optional
' values live in fields shared by loading, saving and the toggle handler, so a re-enabled section
' is refilled with the values last read or saved.
Imports System.IO

Public Class Form1
    Private strTxt, strSvr, strLinea, strInstLoc, strInstPdv As String
    ''' <summary>
    ''' Last values loaded from or saved to InstRfc.txt; the toggle handler restores the boxes from
    ''' these rather than from what was typed.
    ''' </summary>
    Private sucursal, licencia, instanciaCedis As String

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GroupBox17.Visible = True
        ' Starts with the optional section disabled; it is enabled further down only when
        ' InstRfc.txt exists.
        Inicializar_Campos()

        strSvr = My.Computer.Name.ToString
        ' Mid(CurDir, 1, 2) keeps only the drive, so with CurDir "D:\Apps" the path becomes
        ' "D:\SierraDocs\InstPdv.txt".
        strTxt = Mid(CurDir, 1, 2) & "\SierraDocs\InstPdv.txt"
        '-> InstPdv
        Try
            FileOpen(1, strTxt, OpenMode.Input)
        Catch ex As Exception
        End Try
        ' If the open failed, LineInput throws and the value is treated as empty; only the first
        ' line of the file is used.
        Try
            strLinea = LineInput(1).Trim
        Catch ex As Exception
            strLinea = ""
        End Try
        strInstPdv = strLinea
        ' A missing or empty entry shows as "(Local)", and that text is what a later save writes
        ' to the file.
        If strInstPdv = "" Then
            strInstPdv = "(Local)"
        End If
        txtInstPdv.Text = strInstPdv   '-> BDPdv
        FileClose(1)
        '-> InstLoc
        strTxt = Mid(CurDir, 1, 2) & "\SierraDocs\InstLoc.txt"
        Try
            FileOpen(2, strTxt, OpenMode.Input)
        Catch ex As Exception
        End Try
        Try
            strLinea = LineInput(2).Trim
        Catch ex As Exception
            strLinea = ""
        End Try
        strInstLoc = strLinea
        If strInstLoc = "" Then
            strInstLoc = "(Local)"
        End If
        txtInstLoc.Text = strInstLoc   '-> End Instancia local
        FileClose(2)
        '-> Instancia Rfc
        If System.IO.File.Exists(Mid(CurDir, 1, 2) & "\SierraDocs\InstRfc.txt") = True Then
            strTxt = Mid(CurDir, 1, 2) & "\SierraDocs\InstRfc.txt"
            Try
                FileOpen(3, strTxt, OpenMode.Input)
            Catch ex As Exception
            End Try
            Try
                ' The file is read as three lines in fixed order: instance, licence, branch.
                instanciaCedis = LineInput(3).Trim
            Catch ex As Exception
                instanciaCedis = ""
            End Try
            Try
                licencia = LineInput(3).Trim
            Catch ex As Exception
                licencia = ""
            End Try
            Try
                sucursal = LineInput(3).Trim
            Catch ex As Exception
                sucursal = ""
            End Try
            ' Both numbers pass through an integer and are zero-padded, so licence "42" becomes
            ' "000042" and branch "7" becomes "007"; wider values keep their width.
            licencia = CStr(CInt(licencia)).PadLeft(6, "0")
            sucursal = CStr(CInt(sucursal)).PadLeft(3, "0")
            txtInstCedis.Text = instanciaCedis
            txtLicCedis.Text = licencia
            txtSucRfc.Text = sucursal
            FileClose(3)
            txtInstCedis.Enabled = True
            txtLicCedis.Enabled = True
            txtSucRfc.Enabled = True
            Label3.Enabled = True
            Label5.Enabled = True
            Label6.Enabled = True
        End If
        'Resize de la Forma 
        Dim fResize As New claseResizeForm
        fResize.ResizeForm(Me, mWidht, mHeight)
        CenterToScreen()
        'Logo del Empleado que entro
        Dim fExhibeLogo As New claseLogoSierra
        fExhibeLogo.clase_ExhibeLogo()
        Try
            PicLogo.Image = fExhibeLogo.clase_picLogo1c
        Catch ex As Exception
        End Try
        Try
            Me.Icon = fExhibeLogo.clase_icon
        Catch ex As Exception
        End Try
        txtInstPdv.Focus()
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Turning the section off clears its boxes; turning it on refills them from the stored
        ' fields.
        Label3.Enabled = Not Label3.Enabled
        Label5.Enabled = Not Label5.Enabled
        Label6.Enabled = Not Label6.Enabled
        txtInstCedis.Enabled = Not txtInstCedis.Enabled
        txtLicCedis.Enabled = Not txtLicCedis.Enabled
        txtSucRfc.Enabled = Not txtSucRfc.Enabled

        If txtInstCedis.Enabled = False Then
            txtInstCedis.Clear()
        Else
            txtInstCedis.Text = instanciaCedis
        End If
        If txtLicCedis.Enabled = False Then
            txtLicCedis.Clear()
        Else
            txtLicCedis.Text = licencia
        End If
        If txtSucRfc.Enabled = False Then
            txtSucRfc.Clear()
        Else
            txtSucRfc.Text = sucursal
        End If
    End Sub

    Private Sub GuardarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click
        strTxt = Mid(CurDir, 1, 2) & "\SierraDocs\InstPdv.txt"
        ' Output mode truncates the file, and Print writes the text without a line ending; the
        ' load reads it back as a single line.
        FileOpen(1, strTxt, OpenMode.Output)
        Try
            Print(1, txtInstPdv.Text)   '-> Intancia Pdv
        Catch ex As Exception
        End Try
        FileClose(1)
        strTxt = Mid(CurDir, 1, 2) & "\SierraDocs\InstLoc.txt"
        FileOpen(2, strTxt, OpenMode.Output)
        Try
            Print(2, txtInstLoc.Text)   '-> Intancia local
        Catch ex As Exception
        End Try
        FileClose(2)

        ' The optional file is written only while its section is enabled and has an instance name.
        ' Otherwise, an existing file is deleted, so the next load starts with the section
        ' disabled.
        If txtInstCedis.Enabled = True And Not String.IsNullOrEmpty(txtInstCedis.Text) Then
            strTxt = Mid(CurDir, 1, 2) & "\SierraDocs\InstRfc.txt"
            FileOpen(3, strTxt, OpenMode.Output)
            Try
                instanciaCedis = txtInstCedis.Text
                licencia = txtLicCedis.Text
                sucursal = txtSucRfc.Text
                ' Same normalisation as on load, so the saved licence and branch have at least 6
                ' and 3 digits.
                licencia = CStr(CInt(licencia)).PadLeft(6, "0")
                sucursal = CStr(CInt(sucursal)).PadLeft(3, "0")
                PrintLine(3, instanciaCedis)
                PrintLine(3, licencia)
                PrintLine(3, sucursal)
            Catch ex As Exception
            End Try
            FileClose(3)
        ElseIf System.IO.File.Exists(Mid(CurDir, 1, 2) & "\SierraDocs\InstRfc.txt") = True Then
            Try
                System.IO.File.Delete(Mid(CurDir, 1, 2) & "\SierraDocs\InstRfc.txt")
                instanciaCedis = String.Empty
                licencia = String.Empty
                sucursal = String.Empty
            Catch ex As Exception

            End Try
        End If

        Beep()
        MessageBox.Show("Instancias modificadas ", "Autorizado..", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ' Every save ends by closing the form, whether or not any write inside the Try blocks
        ' failed.
        Close()

    End Sub

    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        Inicializar_Campos()
    End Sub
    ''' <summary>
    ''' Disables the optional boxes and labels but leaves their text and the stored fields
    ''' untouched.
    ''' </summary>
    Private Sub Inicializar_Campos()
        txtInstCedis.Enabled = False
        txtLicCedis.Enabled = False
        txtSucRfc.Enabled = False
        Label3.Enabled = False
        Label5.Enabled = False
        Label6.Enabled = False
    End Sub
End Class
