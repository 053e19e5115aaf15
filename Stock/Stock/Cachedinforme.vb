' Supplies Crystal Reports with cacheable report sources, one class per report, each wrapping a
' single report type through the ICachedReport interface. The engine reads the three properties to
' decide caching behaviour, calls CreateReport whenever it needs a fresh document, and calls
' GetCustomizedCacheKey to obtain a per-request key. Every class hard-codes the same answers:
' cacheable, no shared logon, the library's default timeout, and no custom key. The six classes
' differ only in which report type CreateReport instantiates, so a change to caching policy must
' be repeated in each.
Namespace stock
''' <summary>
''' The attribute takes the designer toolbox icon from the "report.bmp" resource, looked up relative
''' to the ExportOptions type, so the component shows a report glyph when placed on a design
''' surface.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedinfExistenciaInventario_det2
  Inherits System.ComponentModel.Component
  Implements CrystalDecisions.ReportSource.ICachedReport

  ''' <summary>
  ''' The getter always reports True and the setter discards its value, so callers cannot switch
  ''' caching off at run time without adding a backing field.
  ''' </summary>
  Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
    Get
      Return True
    End Get
    Set(ByVal value As Boolean)
    End Set
  End Property

  ''' <summary>
  ''' Always False: each cached document keeps its own database logon rather than sharing it with
  ''' others from this source; assignments are ignored.
  ''' </summary>
  Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
    Get
      Return False
    End Get
    Set(ByVal value As Boolean)
    End Set
  End Property

  ''' <summary>
  ''' The expiry comes from the library's DEFAULT_TIMEOUT constant, and assigning a different
  ''' TimeSpan has no effect.
  ''' </summary>
  Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
    Get
      Return CrystalDecisions.[ReportSource].CachedReportConstants.DEFAULT_TIMEOUT
    End Get
    Set(ByVal value As TimeSpan)
    End Set
  End Property

  ''' <summary>
  ''' Builds a new, unshared instance on every call, which the caching layer can then store; the
  ''' instance is returned as a ReportDocument.
  ''' </summary>
  Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
    Dim rptDoc As infExistenciaInventario_det2 = New infExistenciaInventario_det2()

    ' Copies this component's Site to the report so that designer services reach the document; if
    ' the component was never sited, both remain Nothing.
    rptDoc.Site = Site

    Return rptDoc
  End Function

  ''' <summary>
  ''' The request is never examined, so all requests for this report are given the same answer.
  ''' </summary>
  Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
    ' Returning Nothing means no request-specific key is supplied, and the caller decides how the
    ' entry is keyed.
    Dim key As String = Nothing

    Return key
  End Function

End Class

''' <summary>
''' Same caching wrapper as above, bound to the infFacturaBorrador report.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedinfFacturaBorrador
  Inherits System.ComponentModel.Component
  Implements CrystalDecisions.ReportSource.ICachedReport

  ''' <summary>
  ''' Fixed at True; the empty setter makes the property effectively read-only.
  ''' </summary>
  Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
    Get
      Return True
    End Get
    Set(ByVal value As Boolean)
    End Set
  End Property

  Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
    Get
      Return False
    End Get
    Set(ByVal value As Boolean)
    End Set
  End Property

  Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
    Get
      Return CrystalDecisions.[ReportSource].CachedReportConstants.DEFAULT_TIMEOUT
    End Get
    Set(ByVal value As TimeSpan)
    End Set
  End Property

  ''' <summary>
  ''' Each call yields a separate infFacturaBorrador, so state set on one document never leaks into
  ''' the next.
  ''' </summary>
  Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
    Dim rptDoc As infFacturaBorrador = New infFacturaBorrador()

    ' Passing Site on keeps the report inside the same component container as this wrapper.
    rptDoc.Site = Site

    Return rptDoc
  End Function

  ''' <summary>
  ''' Ignores the request and yields Nothing, so the key never varies with parameters or the user.
  ''' </summary>
  Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
    Dim key As String = Nothing

    Return key
  End Function

End Class
''' <summary>
''' Wrapper for the InfFacturasEmitidasCliente report, with the same fixed caching settings.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedInfFacturasEmitidasCliente
  Inherits System.ComponentModel.Component
  Implements CrystalDecisions.ReportSource.ICachedReport

  Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
    Get
      Return True
    End Get
    Set(ByVal value As Boolean)
    End Set
  End Property

  Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
    Get
      Return False
    End Get
    Set(ByVal value As Boolean)
    End Set
  End Property

  Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
    Get
      Return CrystalDecisions.[ReportSource].CachedReportConstants.DEFAULT_TIMEOUT
    End Get
    Set(ByVal value As TimeSpan)
    End Set
  End Property

  ''' <summary>
  ''' A new InfFacturasEmitidasCliente is built on each call; nothing is pooled here.
  ''' </summary>
  Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
    Dim rptDoc As InfFacturasEmitidasCliente = New InfFacturasEmitidasCliente()

    ' Site is handed over before the document is returned, so the caller receives it already
    ' attached.
    rptDoc.Site = Site

    Return rptDoc
  End Function

  ''' <summary>
  ''' Always Nothing; if different requests ever need separate cache entries, a key would have to be
  ''' built from the request here.
  ''' </summary>
  Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
    Dim key As String = Nothing

    Return key
  End Function

End Class
''' <summary>
''' Wrapper for the InfFacturasEmitidasClienteResumen report; its properties match the other classes
''' value for value.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedInfFacturasEmitidasClienteResumen
  Inherits System.ComponentModel.Component
  Implements CrystalDecisions.ReportSource.ICachedReport

  Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
    Get
      Return True
    End Get
    Set(ByVal value As Boolean)
    End Set
  End Property

  Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
    Get
      Return False
    End Get
    Set(ByVal value As Boolean)
    End Set
  End Property

  Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
    Get
      Return CrystalDecisions.[ReportSource].CachedReportConstants.DEFAULT_TIMEOUT
    End Get
    Set(ByVal value As TimeSpan)
    End Set
  End Property

  ''' <summary>
  ''' Creates the summary document fresh each time it is called.
  ''' </summary>
  Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
    Dim rptDoc As InfFacturasEmitidasClienteResumen = New InfFacturasEmitidasClienteResumen()

    rptDoc.Site = Site

    Return rptDoc
  End Function

  ''' <summary>
  ''' No custom key is produced, whatever the request contains.
  ''' </summary>
  Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
    Dim key As String = Nothing

    Return key
  End Function

End Class
''' <summary>
''' Wrapper for the InfFacturasEmitidasNumero report.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedInfFacturasEmitidasNumero
  Inherits System.ComponentModel.Component
  Implements CrystalDecisions.ReportSource.ICachedReport

  Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
    Get
      Return True
    End Get
    Set(ByVal value As Boolean)
    End Set
  End Property

  Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
    Get
      Return False
    End Get
    Set(ByVal value As Boolean)
    End Set
  End Property

  Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
    Get
      Return CrystalDecisions.[ReportSource].CachedReportConstants.DEFAULT_TIMEOUT
    End Get
    Set(ByVal value As TimeSpan)
    End Set
  End Property

  ''' <summary>
  ''' Returns a new InfFacturasEmitidasNumero that shares only the Site with this component.
  ''' </summary>
  Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
    Dim rptDoc As InfFacturasEmitidasNumero = New InfFacturasEmitidasNumero()

    rptDoc.Site = Site

    Return rptDoc
  End Function

  ''' <summary>
  ''' The key is Nothing for every request, including one that is itself Nothing, because the
  ''' argument is never read.
  ''' </summary>
  Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
    Dim key As String = Nothing

    Return key
  End Function

End Class
''' <summary>
''' Wrapper for the InfFacturasEmitidasPorTipoCliente report, the last of the six identical
''' patterns.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedInfFacturasEmitidasPorTipoCliente
  Inherits System.ComponentModel.Component
  Implements CrystalDecisions.ReportSource.ICachedReport

  Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
    Get
      Return True
    End Get
    Set(ByVal value As Boolean)
    End Set
  End Property

  Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
    Get
      Return False
    End Get
    Set(ByVal value As Boolean)
    End Set
  End Property

  Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
    Get
      Return CrystalDecisions.[ReportSource].CachedReportConstants.DEFAULT_TIMEOUT
    End Get
    Set(ByVal value As TimeSpan)
    End Set
  End Property

  ''' <summary>
  ''' Builds a fresh InfFacturasEmitidasPorTipoCliente for each request that the engine passes
  ''' through.
  ''' </summary>
  Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
    Dim rptDoc As InfFacturasEmitidasPorTipoCliente = New InfFacturasEmitidasPorTipoCliente()

    ' Without this assignment the report would have no Site, even when this wrapper has one.
    rptDoc.Site = Site

    Return rptDoc
  End Function

  ''' <summary>
  ''' As in the other classes, the request is unused and Nothing is returned.
  ''' </summary>
  Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
    Dim key As String = Nothing

    Return key
  End Function

End Class
End Namespace
