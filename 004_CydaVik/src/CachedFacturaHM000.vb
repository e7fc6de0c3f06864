Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports System.ComponentModel

<ToolboxBitmapAttribute(GetType(ExportOptions), "report.bmp")> _
Public Class CachedFacturaHM000
Inherits Component
    Implements ICachedReport
    Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As System.String Implements ICachedReport.GetCustomizedCacheKey
        'The default cache key is produced internally
        'if a user wants to add additional information to the 
        'cache key, they can do it here and return it.
        'NOTE: Parameter fields values, Formula fields values and the 
        'SELECT and SORT record selection and sorting criteria
        'are automatically included in the key.
        Dim key As System.String
        ' Returning Nothing adds nothing, so the engine uses only its default cache key.
        key = Nothing
        Return key
    End Function


    ''' <summary>
    ''' Always True; assigned values are discarded.
    ''' </summary>
    Public Overridable Property IsCacheable() As System.Boolean Implements ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set
            'do nothing
        End Set
    End Property

    Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
        Dim report As FacturaHM000
        report = New FacturaHM000
        ' Each call builds a new FacturaHM000 that takes on this component's site.
        report.Site = Me.Site
        Return report
    End Function

    ''' <summary>
    ''' Always False and the setter ignores assignments, so database logon details are never shared.
    ''' </summary>
    Public Overridable Property ShareDBLogonInfo As Boolean Implements ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set
            'do nothing
        End Set
    End Property

    ''' <summary>
    ''' Always the default timeout; assigning a value has no effect.
    ''' </summary>
    Public Overridable Property CacheTimeOut() As System.TimeSpan Implements ICachedReport.CacheTimeOut
        Get
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set
            'do nothing
        End Set
    End Property

End Class
