' Runs a modal settings dialog that gathers a top or bottom choice, four numeric limits and a
' color from its controls, then copies them into public properties when Apply passes validation.
' The caller is expected to show the form and, once it closes, read ApplyFormat first: True means
' the other properties hold fresh values, False means the user closed without applying. The chosen
' color is kept in grdclr until Apply copies it into GridColor.
Imports Zenbevel.Common.DAL

Public Class frmGridFormating
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Holds the picked color between the picker and Apply; Load seeds it with Aquamarine, so Apply
    ''' still has a color if the picker is never used.
    ''' </summary>
    Dim grdclr As New System.Drawing.Color

#Region "Form level variables"
    Private _TopSelected As Boolean = True
    Public Property TopSelected() As Boolean
        Get
            TopSelected = _TopSelected
        End Get
        Set(ByVal Value As Boolean)
            _TopSelected = Value
        End Set
    End Property

    Private _ApplyFormat As Boolean = False
    Public Property ApplyFormat() As Boolean
        Get
            ApplyFormat = _ApplyFormat
        End Get
        Set(ByVal Value As Boolean)
            _ApplyFormat = Value
        End Set
    End Property

    Private _TopValues As Integer = 0
    Public Property TopValues() As Integer
        Get
            TopValues = _TopValues
        End Get
        Set(ByVal Value As Integer)
            _TopValues = Value
        End Set
    End Property

    Private _BottomValues As Integer = 0
    Public Property BottomValues() As Integer
        Get
            BottomValues = _BottomValues
        End Get
        Set(ByVal Value As Integer)
            _BottomValues = Value
        End Set
    End Property

    Private _GreaterThan As Int64 = 0
    Public Property GreaterThan() As Int64
        Get
            GreaterThan = _GreaterThan
        End Get
        Set(ByVal Value As Int64)
            _GreaterThan = Value
        End Set
    End Property

    Private _LessThan As Int64 = 0
    Public Property LessThan() As Int64
        Get
            LessThan = _LessThan
        End Get
        Set(ByVal Value As Int64)
            _LessThan = Value
        End Set
    End Property

    Private _GridColor As Drawing.Color
    Public Property GridColor() As Drawing.Color
        Get
            GridColor = _GridColor
        End Get
        Set(ByVal Value As Drawing.Color)
            _GridColor = Value
        End Set
    End Property


#End Region

#Region "Form Load Event"

    Private Sub frmGridFormating_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The empty Catch means a failure to fetch or convert the image only leaves the
            ' default icon, and loading goes on.
            Me.Icon = System.Drawing.Icon.FromHandle(CType(gobjMyImageListForOperationBar.Images("Zenbevel2"), System.Drawing.Bitmap).GetHicon)
        Catch ex As Exception
        End Try
        ' These defaults of Top and a top value of 10 satisfy Validate_Record, so Apply works
        ' without any edits.
        optTop.Checked = True
        txtTopValue.Text = 10
        grdclr = Color.Aquamarine
    End Sub

#End Region

#Region "Clicks"

    Private Sub cmdColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdColor.Click

        ' Only OK takes the new color; cancelling the picker keeps the previous grdclr, and
        ' TextBox1 shows the choice as a preview.
        If Clr.ShowDialog = Windows.Forms.DialogResult.OK Then
            grdclr = Clr.Color
            TextBox1.BackColor = Clr.Color
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' ApplyFormat starts as False, and Close sets it to False to let the caller tell a cancel
        ' from an apply.
        ApplyFormat = False
        Me.Close()
    End Sub

    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        ' On failure the form stays open and no property changes.
        If Validate_Record() = False Then Exit Sub
        ApplyFormat = True
        ' Appending an empty string turns a Nothing text into an empty string before Val parses
        ' the leading number, so "12abc" gives 12 and "" gives 0. The Double result is then
        ' converted implicitly, so "2.5" becomes 2 under banker's rounding.
        TopValues = Val(txtTopValue.Text & "")
        BottomValues = Val(txtBottomValue.Text & "")
        GreaterThan = Val(txtGreaterThan.Text & "")
        LessThan = Val(txtLessThan.Text & "")
        GridColor = grdclr
        ' Validation has already required one option, so False here means Bottom was checked.
        If optTop.Checked = True Then
            TopSelected = True
        Else
            TopSelected = False
        End If
        Me.Close()
    End Sub

#End Region

#Region "Method to validate record."
    Private Function Validate_Record() As Boolean
        If optTop.Checked = False And optBottom.Checked = False Then
            MessageBox.Show("Select either Top or Bottom option")
            optTop.Focus()
            Return False
        End If
        ' Only the top-value box must be nonzero: "abc" and "0" both give 0 and are rejected,
        ' while the other boxes may stay empty and yield 0 on Apply.
        If Val(txtTopValue.Text) = 0 Then
            MessageBox.Show("Please Enter value")
            txtTopValue.Focus()
            Return False
        End If
        Return True
    End Function
#End Region

End Class
