Namespace Stock
'''<summary>
'''Represents a cached impFacturaNuevoFormato2023 report.
'''</summary>
<ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedimpFacturaNuevoFormato2023
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport

    Public Sub New()

        MyBase.New()

    End Sub

    'Since this class is designed to be used in a pooling situation it is important 
    'that it always starts off in a known state.  Always reset the properties before
    'returning the object.  
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            ' The setter below discards its value, so this always reports True whatever a caller
            ' assigns.
            Return True
        End Get
        Set(ByVal Value As Boolean)

        End Set
    End Property

    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            ' Always False and the setter is empty, so database logon info is never shared between
            ' cached instances of this report.
            Return False
        End Get
        Set(ByVal Value As Boolean)

        End Set
    End Property

    Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            ' Fixed to the library's default timeout; assigning another TimeSpan has no effect.
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As TimeSpan)

        End Set
    End Property

    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        ' Each call builds a new report object; nothing is reused between calls here.
        Dim Report As New impFacturaNuevoFormato2023()
        ' Passing on this component's Site gives the report the same container as its wrapper.
        Report.Site = Me.Site

        Return Report
    End Function

    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        Dim key As String

        'The default is to return Nothing which tells the ReportSource to use it's
        'default caching 
        key = Nothing

        Return key
    End Function 
End Class

'''<summary>
'''Represents a cached impFacturaNuevoFormatoContinuo2022 report.
'''</summary>
<ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedimpFacturaNuevoFormatoContinuo2022
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport

    Public Sub New()

        MyBase.New()

    End Sub

    'Since this class is designed to be used in a pooling situation it is important 
    'that it always starts off in a known state.  Always reset the properties before
    'returning the object.  
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            ' Same fixed settings as the standard format; these setters also ignore assigned
            ' values.
            Return True
        End Get
        Set(ByVal Value As Boolean)

        End Set
    End Property

    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)

        End Set
    End Property

    Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As TimeSpan)

        End Set
    End Property

    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        ' A new continuous-paper report on every call, sited like its wrapper.
        Dim Report As New impFacturaNuevoFormatoContinuo2022()
        Report.Site = Me.Site

        Return Report
    End Function

    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        Dim key As String
        'The default is to return Nothing which tells the ReportSource to use it's
        'default caching 
        key = Nothing

        Return key
    End Function

End Class
End Namespace
