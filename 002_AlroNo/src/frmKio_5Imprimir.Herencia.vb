Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Security.Cryptography.X509Certificates
Imports S = System.String
Imports i = System.Int32
Imports System.Math

Partial Public Class frmKio_5Imprimir

    Inherits System.Windows.Forms.Form
End Class
