''' <summary>
''' Typed wrapper over the embedded rptRevenueOtherIncome.rpt. This report has two report header
''' sections and two report footer sections, so indices differ from rptreceivablepayable even where
''' property names match. For example, PageHeaderSection1 is index 2 here and 1 there, and
''' ShowHeader is parameter 3 here and 6 there.
''' </summary>
Public Class rptRevenueOtherIncome
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    ''' <summary>
    ''' The setter discards its value, so the resource name stays fixed.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            ' ReportClass loads the report definition from the embedded resource with this name,
            ' so the string has to match the embedded .rpt file name exactly, extension included.
            Return "rptRevenueOtherIncome.rpt"
        End Get
        Set(ByVal Value As String)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Sections 0 to 8 follow the .rpt layout order. Reordering sections in the report file shifts
    ''' what each property returns, with no compile error.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ReportHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Index 0 is the first report header. The getter reads the section collection on each
            ' call and keeps nothing in this class.
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property

    ''' <summary>
    ''' Browsable(False) keeps the property out of the designer's property grid, and Hidden stops
    ''' the designer from serializing it into generated code, because its value comes from the
    ''' loaded report.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ReportHeaderSection2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' The second report header takes index 1, which pushes every later section one place
            ' further on.
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property PageHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Sections are looked up by position rather than by name, so a renamed section still
            ' resolves here but a moved one does not.
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property

    ''' <summary>
    ''' The group header follows the report headers at 0 and 1 and the page header at 2.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' This class has only one group header property, so the layout it expects has one
            ' group level between the page header and the detail.
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Counting up, 0 and 1 are report headers, 2 is the page header and 3 is the group
            ' header, so detail lands on 4.
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' The group footer at 5 sits right after detail at 4, mirroring the group header at 3.
            Return Me.ReportDefinition.Sections(5)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ReportFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' The first report footer comes straight after the group footer, at 6.
            Return Me.ReportDefinition.Sections(6)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ReportFooterSection2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' The second report footer sits at 7, ahead of the page footer at 8.
            Return Me.ReportDefinition.Sections(7)
        End Get
    End Property

    ''' <summary>
    ''' The page footer is the last of nine sections, 0 to 8.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property PageFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Worked count: two report headers, the page header, the group header, detail, the
            ' group footer and two report footers make eight sections ahead of this one, so it is
            ' index 8.
            Return Me.ReportDefinition.Sections(8)
        End Get
    End Property

    ''' <summary>
    ''' Parameters 0 to 14 follow the .rpt parameter order. A value given through the wrong property
    ''' lands silently on a different parameter.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_mShopName() As CrystalDecisions.Shared.IParameterField
        Get
            ' Index 0 is the first parameter. As with the sections, the getter looks the field up
            ' by position on every call.
            Return Me.DataDefinition.ParameterFields(0)
        End Get
    End Property

    ''' <summary>
    ''' The same designer attributes hide each parameter property from the property grid and from
    ''' generated code.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_mFromDate() As CrystalDecisions.Shared.IParameterField
        Get
            ' mFromDate and mToDate, at 1 and 2, are separate entries from FromDate and ToDate at
            ' 5 and 6. Setting one pair does not fill the other.
            Return Me.DataDefinition.ParameterFields(1)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_mToDate() As CrystalDecisions.Shared.IParameterField
        Get
            ' mToDate at 2 pairs with mFromDate at 1, and FromDate and ToDate at 5 and 6 are a
            ' separate pair.
            Return Me.DataDefinition.ParameterFields(2)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_ShowHeader() As CrystalDecisions.Shared.IParameterField
        Get
            ' Index 3 sits between the m-prefixed trio at 0 to 2 and the unprefixed ShopId,
            ' FromDate and ToDate at 4 to 6.
            Return Me.DataDefinition.ParameterFields(3)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_ShopId() As CrystalDecisions.Shared.IParameterField
        Get
            ' ShopId at 4 pairs with rptCostExpenses_ShopId at 11. To give both the same shop, a
            ' caller sets each one.
            Return Me.DataDefinition.ParameterFields(4)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_FromDate() As CrystalDecisions.Shared.IParameterField
        Get
            ' Each unprefixed entry is seven places before its rptCostExpenses_ counterpart: 4 to
            ' 11, 5 to 12, 6 to 13 and 7 to 14.
            Return Me.DataDefinition.ParameterFields(5)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_ToDate() As CrystalDecisions.Shared.IParameterField
        Get
            ' ToDate at 6 pairs with rptCostExpenses_ToDate at 13.
            Return Me.DataDefinition.ParameterFields(6)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_blnEnablePointInValue() As CrystalDecisions.Shared.IParameterField
        Get
            ' blnEnablePointInValue at 7 closes the unprefixed block and pairs with index 14.
            Return Me.DataDefinition.ParameterFields(7)
        End Get
    End Property

    ''' <summary>
    ''' The ReportHeaderrpt_ prefix marks indices 8 to 10 as entries distinct from the unprefixed
    ''' ones at 0 to 7.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_ReportHeaderrpt_strCompanyName() As CrystalDecisions.Shared.IParameterField
        Get
            ' strCompanyName is at 8, the first of the three ReportHeaderrpt_ entries.
            Return Me.DataDefinition.ParameterFields(8)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_ReportHeaderrpt_strCompanyAddress() As CrystalDecisions.Shared.IParameterField
        Get
            ' strCompanyAddress at 9 sits between the company name at 8 and ShowAddress at 10.
            Return Me.DataDefinition.ParameterFields(9)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_ReportHeaderrpt_ShowAddress() As CrystalDecisions.Shared.IParameterField
        Get
            ' ShowAddress at 10 is the last ReportHeaderrpt_ entry before the rptCostExpenses_
            ' block begins at 11.
            Return Me.DataDefinition.ParameterFields(10)
        End Get
    End Property

    ''' <summary>
    ''' Indices 11 to 14 repeat the names ShopId, FromDate, ToDate and blnEnablePointInValue under
    ''' the rptCostExpenses_ prefix. They are separate entries from 4 to 7, so a value set at 4 is
    ''' not the value at 11.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_rptCostExpenses_ShopId() As CrystalDecisions.Shared.IParameterField
        Get
            ' Index 11 is 4 plus the offset of 7, matching the unprefixed ShopId.
            Return Me.DataDefinition.ParameterFields(11)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_rptCostExpenses_FromDate() As CrystalDecisions.Shared.IParameterField
        Get
            ' FromDate under the rptCostExpenses_ prefix is at 12, which is 5 plus 7.
            Return Me.DataDefinition.ParameterFields(12)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_rptCostExpenses_ToDate() As CrystalDecisions.Shared.IParameterField
        Get
            ' ToDate under the rptCostExpenses_ prefix is at 13, which is 6 plus 7.
            Return Me.DataDefinition.ParameterFields(13)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_rptCostExpenses_blnEnablePointInValue() As CrystalDecisions.Shared.IParameterField
        Get
            ' Index 14 is the last of 15 parameters. A parameter added at the end of the .rpt list
            ' would take index 15, and this class has no property that reaches it.
            Return Me.DataDefinition.ParameterFields(14)
        End Get
    End Property
End Class
