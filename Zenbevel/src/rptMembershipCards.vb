' Exposes the rptMembershipCards.rpt layout as a typed report class. Each Section property returns
' one section of the loaded report definition by its position, for code that needs to reach a
' section directly.
Imports System.ComponentModel

Public Class rptMembershipCards
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
	
	''' <summary>
	''' ReportClass loads the layout named here; the setter ignores any value assigned.
	''' </summary>
	Public Overrides Property ResourceName() As String
		Get
			Return "rptMembershipCards.rpt"
		End Get
		Set
			' Do nothing
		End Set
	End Property
	
	<Browsable(False)> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			' Sections are read by position, so Section1 to Section5 must follow the section order
			' in the .rpt file; an index past the last section throws.
			Return Me.ReportDefinition.Sections(0)
		End Get
	End Property
	
	<Browsable(False)> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			Return Me.ReportDefinition.Sections(1)
		End Get
	End Property
	
	<Browsable(False)> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			Return Me.ReportDefinition.Sections(2)
		End Get
	End Property
	
	<Browsable(False)> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			Return Me.ReportDefinition.Sections(3)
		End Get
	End Property
	
	<Browsable(False)> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			Return Me.ReportDefinition.Sections(4)
		End Get
	End Property
End Class
