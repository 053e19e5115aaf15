' Implements ICachedReport for the infEstadisticoVentasPrecio report with fixed settings:
' cacheable, no shared database logon, and the default timeout. Settings cannot be changed at
' runtime, because every setter body is empty.
Option Strict On
Option Explicit On

Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports System.ComponentModel

Namespace stock
<ToolboxBitmap(GetType(ExportOptions), "report.bmp")> _
Public Class CachedinfEstadisticoVentasPrecio
	Inherits System.ComponentModel.Component
	Implements ICachedReport

	Public Sub New()
		MyBase.New
	End Sub

	Public Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
	Get
		Return True
	End Get
	Set
	End Set
	End Property

	Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
	Get
		' Always False, whatever is assigned, because the setter ignores its value.
		Return False
	End Get
	Set
	End Set
	End Property

	Public Overridable Property CacheTimeOut() As TimeSpan Implements ICachedReport.CacheTimeOut
	Get
		Return CachedReportConstants.DEFAULT_TIMEOUT
	End Get
	Set
	End Set
	End Property

	Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
		Dim rpt As infEstadisticoVentasPrecio = New infEstadisticoVentasPrecio
		' Hands this component's Site to the report, so both report to the same container.
		rpt.Site = Me.Site
		Return rpt
	End Function

	Public Overridable Function GetCustomizedCacheKey(request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
		' Nothing is returned regardless of request contents, so the key never varies by request.
		Dim key As String = Nothing
		Return key
	End Function

End Class
End Namespace
