Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

Namespace Stock
<ToolboxBitmap(GetType(ExportOptions), "report.bmp")> _
Public Class CachedimpNotaDebitoElectrónicaLogo
	Inherits Component
	Implements ICachedReport

		Public Overridable Function CreateReport() As ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
			Dim _Report As New impNotaDebitoElectrónicaLogo
			CType(_Report, ReportDocument).Site = Me.Site
			Return _Report

		End Function

		Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
			Get
				Return True
			End Get
			Set
			End Set
		End Property

		Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
			Get
				Return False
			End Get
			Set
			End Set
		End Property

		Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As System.String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
			Dim key As String = Nothing

			Return key
		End Function

		Public Overridable Property CacheTimeOut() As System.TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
			Get
				Return CachedReportConstants.DEFAULT_TIMEOUT
			End Get
			Set
			End Set
		End Property

End Class
End Namespace
