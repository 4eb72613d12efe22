Option Strict Off
Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine
Imports System.ComponentModel
Imports System.Drawing.Design

''' <summary>
''' Typed Crystal Reports wrapper that loads the TimeslotsByDivision_CR.rpt layout and exposes its
''' nine sections by position.
''' </summary>
Public Class TimeslotsByDivision_CR
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

Public Sub New()
MyBase.New
End Sub

''' <summary>
''' Names the embedded report resource that the base class loads. Assignments are ignored, so the
''' wrapper cannot be pointed at another layout.
''' </summary>
Public Overrides Property ResourceName() As String
Get
Return "TimeslotsByDivision_CR.rpt"
End Get
Set
'Do nothing
End Set
End Property

''' <summary>
''' Each section property returns ReportDefinition.Sections at a fixed zero-based index, whatever
''' number appears in its name. The attributes hide these properties from the property grid and from
''' serialized designer code.
''' </summary>
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
 Browsable(False)>  _
Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
Get
Return Me.ReportDefinition.Sections(0)
End Get
End Property

<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
 Browsable(False)>  _
Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
Get
Return Me.ReportDefinition.Sections(1)
End Get
End Property

<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
 Browsable(False)>  _
Public ReadOnly Property Section6() As CrystalDecisions.CrystalReports.Engine.Section
Get
Return Me.ReportDefinition.Sections(2)
End Get
End Property

<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
 Browsable(False)>  _
Public ReadOnly Property Section12() As CrystalDecisions.CrystalReports.Engine.Section
Get
' Section12 is the fourth section, at index 3, and Section13 follows at index 5 after Section3.
Return Me.ReportDefinition.Sections(3)
End Get
End Property

<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
 Browsable(False)>  _
Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
Get
Return Me.ReportDefinition.Sections(4)
End Get
End Property

<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
 Browsable(False)>  _
Public ReadOnly Property Section13() As CrystalDecisions.CrystalReports.Engine.Section
Get
Return Me.ReportDefinition.Sections(5)
End Get
End Property

<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
 Browsable(False)>  _
Public ReadOnly Property Section7() As CrystalDecisions.CrystalReports.Engine.Section
Get
' Section7 is at index 6, between Section13 and Section4.
Return Me.ReportDefinition.Sections(6)
End Get
End Property

<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
 Browsable(False)>  _
Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
Get
Return Me.ReportDefinition.Sections(7)
End Get
End Property

<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
 Browsable(False)>  _
Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
Get
' Section5 is the last, at index 8. These fixed indices require the .rpt to keep nine sections in
' this order, since an out-of-range index on Sections throws.
Return Me.ReportDefinition.Sections(8)
End Get
End Property

End Class
