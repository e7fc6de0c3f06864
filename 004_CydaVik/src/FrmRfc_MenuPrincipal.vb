' Declares the main form's menu entries and separators as fields, so the form's code can refer to
' each item by name and handle its events.
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography

Partial Public Class FrmRfc_MenuPrincipal
    Inherits System.Windows.Forms.Form

#Region "Componentes de Windows Forms"


    ''' <summary>
    ''' Friend fields can be reached from any code in the same assembly. WithEvents lets a method
    ''' with a Handles clause on one of these fields receive that item's events, and assigning a new
    ''' item to the field moves the wiring to it.
    ''' </summary>
    Friend WithEvents RepCiudadesToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RepConceptosToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RepIvasToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RepFacturasToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RepReimprimirToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RepDetalleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RepResumenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RepAnualToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RepDetalleImpuestosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RepResumenPorUuidToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RepReimprimeRepsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Separators only divide the menu visually and have no click action, yet they are declared
    ''' WithEvents like the items.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ManParámetrosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ManCierreAnualToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ManPeriodoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
#End Region

End Class
