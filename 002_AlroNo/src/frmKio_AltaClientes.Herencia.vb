Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient

Partial Public Class frmKio_AltaClientes
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region


End Class
