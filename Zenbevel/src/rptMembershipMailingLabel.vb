' Exposes the rptMembershipMailingLabel.rpt layout as a typed report class. The section properties
' return the report definition's eight sections by position, and the three Parameter properties
' return its parameter fields by position, so callers can set Flag, CityIds and ShopIds before the
' report runs.
Imports System.ComponentModel

Public Class rptMembershipMailingLabel
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
	
	''' <summary>
	''' ReportClass loads the layout named here; the setter ignores any value assigned.
	''' </summary>
	Public Overrides Property ResourceName() As String
		Get
			Return "rptMembershipMailingLabel.rpt"
		End Get
		Set
			' Do nothing
		End Set
	End Property
	
	<Browsable(False)> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property ReportHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			' Each section property is fixed to a position from 0 to 7, and the names follow that
			' order (report header, page header, four details, report footer, page footer). Adding
			' or reordering sections in the .rpt file shifts what each property returns, and an
			' index past the last section throws.
			Return Me.ReportDefinition.Sections(0)
		End Get
	End Property
	
	<Browsable(False)> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property PageHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			Return Me.ReportDefinition.Sections(1)
		End Get
	End Property
	
	<Browsable(False)> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property DetailSection1() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			Return Me.ReportDefinition.Sections(2)
		End Get
	End Property
	
	<Browsable(False)> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property DetailSection2() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			Return Me.ReportDefinition.Sections(3)
		End Get
	End Property
	
	<Browsable(False)> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property DetailSection3() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			Return Me.ReportDefinition.Sections(4)
		End Get
	End Property
	
	<Browsable(False)> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property DetailSection4() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			Return Me.ReportDefinition.Sections(5)
		End Get
	End Property
	
	<Browsable(False)> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property ReportFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			Return Me.ReportDefinition.Sections(6)
		End Get
	End Property
	
	<Browsable(False)> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property PageFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			Return Me.ReportDefinition.Sections(7)
		End Get
	End Property
	
	<Browsable(False)> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Parameter_Flag() As CrystalDecisions.Shared.IParameterField
		Get
			' Parameter fields are also read by position: Flag is 0, CityIds is 1 and ShopIds is
			' 2. The order of the parameters in the layout must match, or values set through these
			' properties land on the wrong parameter.
			Return Me.DataDefinition.ParameterFields(0)
		End Get
	End Property
	
	<Browsable(False)> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Parameter_CityIds() As CrystalDecisions.Shared.IParameterField
		Get
			Return Me.DataDefinition.ParameterFields(1)
		End Get
	End Property
	
	<Browsable(False)> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Parameter_ShopIds() As CrystalDecisions.Shared.IParameterField
		Get
			Return Me.DataDefinition.ParameterFields(2)
		End Get
	End Property
End Class
