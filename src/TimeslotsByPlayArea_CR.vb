Option Strict Off
Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine
Imports System.ComponentModel
Imports System.Drawing.Design

''' <summary>
''' Typed Crystal Reports wrapper that loads the TimeslotsByPlayArea_CR.rpt layout and exposes its
''' nine sections by position.
''' </summary>
Public Class TimeslotsByPlayArea_CR
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

Public Sub New()
MyBase.New
End Sub

''' <summary>
''' Names the embedded report resource that the base class loads. Assignments are ignored, so this
''' wrapper always uses this layout.
''' </summary>
Public Overrides Property ResourceName() As String
Get
Return "TimeslotsByPlayArea_CR.rpt"
End Get
Set
'Do nothing
End Set
End Property

''' <summary>
''' Each section property maps to ReportDefinition.Sections by zero-based position, not by the
''' number in its name. The attributes keep these properties out of the property grid and out of
''' serialized designer code.
''' </summary>
<Browsable(False), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
Get
Return Me.ReportDefinition.Sections(0)
End Get
End Property

<Browsable(False), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
Get
Return Me.ReportDefinition.Sections(1)
End Get
End Property

<Browsable(False), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
Public ReadOnly Property Section6() As CrystalDecisions.CrystalReports.Engine.Section
Get
' Section6 is the third section, at index 2, so the numbers in the names do not follow section
' order.
Return Me.ReportDefinition.Sections(2)
End Get
End Property

<Browsable(False), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
Public ReadOnly Property Section8() As CrystalDecisions.CrystalReports.Engine.Section
Get
Return Me.ReportDefinition.Sections(3)
End Get
End Property

<Browsable(False), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
Get
' Section3 sits at index 4, after Section6 and Section8.
Return Me.ReportDefinition.Sections(4)
End Get
End Property

<Browsable(False), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
Public ReadOnly Property Section9() As CrystalDecisions.CrystalReports.Engine.Section
Get
Return Me.ReportDefinition.Sections(5)
End Get
End Property

<Browsable(False), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
Public ReadOnly Property Section7() As CrystalDecisions.CrystalReports.Engine.Section
Get
Return Me.ReportDefinition.Sections(6)
End Get
End Property

<Browsable(False), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
Get
Return Me.ReportDefinition.Sections(7)
End Get
End Property

<Browsable(False), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
Get
' Section5 is the last, at index 8. These indices require the .rpt to keep nine sections in this
' order, since an out-of-range index on Sections throws.
Return Me.ReportDefinition.Sections(8)
End Get
End Property

End Class
