Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports System.ComponentModel
Imports System.Drawing.Design
Imports CrystalDecisions.Shared

''' <summary>
''' Component form of TimeslotsByDivision_CR used for report caching; it marks the report cacheable
''' and creates a fresh report instance on request.
''' </summary>
<ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")>  _
Public Class CachedTimeslotsByDivision_CR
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
'Do nothing
End Set
End Property

''' <summary>
''' False means cached copies do not share database logon information.
''' </summary>
Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
Get
Return False
End Get
Set
'Do nothing
End Set
End Property

''' <summary>
''' The timeout comes from the shared CachedReportConstants default, and the setters here ignore
''' assigned values.
''' </summary>
Public Overridable Property CacheTimeOut() As System.TimeSpan Implements ICachedReport.CacheTimeOut
Get
Return CachedReportConstants.DEFAULT_TIMEOUT
End Get
Set
'Do nothing
End Set
End Property

''' <summary>
''' Each call builds a new report and passes on this component's Site, so the report belongs to the
''' same container.
''' </summary>
Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements ICachedReport.CreateReport
Dim tempReport As TimeslotsByDivision_CR
tempReport = New TimeslotsByDivision_CR()
tempReport.Site = Site
Return tempReport
End Function

''' <summary>
''' Returns Nothing, so no request-specific cache key is supplied.
''' </summary>
Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
Dim key As String
key = Nothing

Return key
End Function
End Class
