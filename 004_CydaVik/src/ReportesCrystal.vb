'------------------------------------------------------------------------------
' Clases de los reportes de Crystal Reports que usa el programa (frmRfc_ImpReportes y
' CachedFacturaHM000), una por reporte, como las escribe el generador de reportes de Visual
' Studio: cada una hereda de ReportClass y nombra su .rpt en ResourceName.
'------------------------------------------------------------------------------

Option Strict Off
Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' Each class below joins one report layout to Crystal Reports' ReportClass, which does the report
''' work; the class itself only supplies the layout's file name, so creating an instance of a given
''' class is how a caller picks that report.
''' </summary>
Public Class cyrRepClientes
    Inherits ReportClass

    ''' <summary>
    ''' Takes no arguments and adds nothing to the base constructor; data sources, parameters and
    ''' export settings are left to whoever uses the inherited members.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The setter discards whatever is assigned, so the name cannot be changed at run time:
    ''' assigning "x.rpt" still leaves the getter returning "cyrRepClientes.rpt".
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            ' ReportClass uses this name to find the layout it loads, so the literal has to match
            ' the .rpt file character for character; renaming the file without changing this
            ' string leaves the class pointing at a name that no longer exists.
            Return "cyrRepClientes.rpt"
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
End Class

''' <summary>
''' A second layout kept apart from cyrRepClientes; the two classes are identical except for the
''' file name returned, so which one a caller creates decides which layout is printed.
''' </summary>
Public Class cyrRepClientes2
    Inherits ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "cyrRepClientes2.rpt"
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
End Class

Public Class cyrRepConceptos
    Inherits ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "cyrRepConceptos.rpt"
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
End Class

Public Class cyrRepCiudades
    Inherits ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "cyrRepCiudades.rpt"
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
End Class

Public Class cyrRepIvas
    Inherits ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "cyrRepIvas.rpt"
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
End Class

''' <summary>
''' Each report class is bound to exactly one file; a new variant of a layout therefore needs a new
''' class written like these, not a parameter on an existing one.
''' </summary>
Public Class cyrRepFacAnual
    Inherits ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "cyrRepFacAnual.rpt"
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
End Class

Public Class cyrRepFacDetalle
    Inherits ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "cyrRepFacDetalle.rpt"
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
End Class

''' <summary>
''' Like cyrRepClientes2, this variant differs from cyrRepFacDetalle only in the .rpt name it
''' returns.
''' </summary>
Public Class cyrRepFacDetalle2
    Inherits ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "cyrRepFacDetalle2.rpt"
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
End Class

''' <summary>
''' cyrRepFacDetalle, cyrRepFacDetalle2, cyrRepFacDetalleIsh, cyrRepFacDetalleGr and
''' cyrRepFacDetalleExp are five separate classes over five separate files; changing one layout
''' affects only the class that names it.
''' </summary>
Public Class cyrRepFacDetalleIsh
    Inherits ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "cyrRepFacDetalleIsh.rpt"
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
End Class

Public Class cyrRepFacDetalleGr
    Inherits ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "cyrRepFacDetalleGr.rpt"
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
End Class

Public Class cyrRepFacDetalleExp
    Inherits ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "cyrRepFacDetalleExp.rpt"
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
End Class

Public Class cyrRepFacResumen
    Inherits ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "cyrRepFacResumen.rpt"
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
End Class

''' <summary>
''' This class and cyrRepFactDetalleHM below form their own pair, separate from cyrRepFacResumen and
''' cyrRepFacDetalle.
''' </summary>
Public Class cyrRepFacResumenHM
    Inherits ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "cyrRepFacResumenHM.rpt"
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
End Class

Public Class cyrRepFactDetalleHM
    Inherits ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            ' This literal spells "Fact" where cyrRepFacResumenHM's spells "Fac"; only the exact
            ' file name matters here, not the pattern of the class names.
            Return "cyrRepFactDetalleHM.rpt"
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
End Class

''' <summary>
''' Same shape as the report classes above: a constructor that only calls the base, and a
''' ResourceName that ignores assignment.
''' </summary>
Public Class cyrFeFolios
    Inherits ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "cyrFeFolios.rpt"
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
End Class

Public Class cyrFeInfMes
    Inherits ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "cyrFeInfMes.rpt"
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
End Class

Public Class cyrEnvios
    Inherits ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "cyrEnvios.rpt"
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
End Class

Public Class cyrFactConceptos
    Inherits ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "cyrFactConceptos.rpt"
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
End Class

Public Class cyrFactConceptos2
    Inherits ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "cyrFactConceptos2.rpt"
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
End Class

''' <summary>
''' cyrAudFac, cyrAudFac2, cyrAudFac2b and cyrAudFacSat are four distinct classes whose only
''' difference is the .rpt file each returns.
''' </summary>
Public Class cyrAudFac
    Inherits ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "cyrAudFac.rpt"
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
End Class

Public Class cyrAudFac2
    Inherits ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "cyrAudFac2.rpt"
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
End Class

Public Class cyrAudFac2b
    Inherits ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            ' The suffix "2b" is part of the file name, so the resource must be named exactly
            ' "cyrAudFac2b.rpt".
            Return "cyrAudFac2b.rpt"
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
End Class

Public Class cyrAudFacSat
    Inherits ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "cyrAudFacSat.rpt"
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
End Class

''' <summary>
''' As with every class here, nothing beyond the file name is defined; fields, formulas and grouping
''' live in the .rpt layout itself.
''' </summary>
Public Class cyrRecPag
    Inherits ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "cyrRecPag.rpt"
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
End Class

Public Class cyrFacEnPar
    Inherits ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "cyrFacEnPar.rpt"
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
End Class

Public Class cyrEventos
    Inherits ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "cyrEventos.rpt"
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
End Class

Public Class cyrRepDetalleImpuestos
    Inherits ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "cyrRepDetalleImpuestos.rpt"
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
End Class

Public Class cyrRepDetalleUuid
    Inherits ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "cyrRepDetalleUuid.rpt"
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
End Class

''' <summary>
''' This layout and cyrRepUsuarios follow the same pattern; adding or renaming one of them touches
''' only its own class.
''' </summary>
Public Class cyrRepSeguridad
    Inherits ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "cyrRepSeguridad.rpt"
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
End Class

Public Class cyrRepUsuarios
    Inherits ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "cyrRepUsuarios.rpt"
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
End Class

''' <summary>
''' Unlike the other classes, this name has no "cyr" prefix, but the rule is the same: the class
''' name and the returned file name match.
''' </summary>
Public Class FacturaHM000
    Inherits ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            ' Changing this literal changes which file every FacturaHM000 instance loads, since
            ' the setter never lets another value replace it.
            Return "FacturaHM000.rpt"
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
End Class
