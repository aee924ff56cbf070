' A dialog that lets the user pick a font family, size, style, back color and fore color, then
' applies them to a GridEX grid passed in by the caller. Load fills the lists from the installed
' fonts, sizes 8 to 16 and the non-system known colors, then sets defaults. Button1 builds the
' font and writes the styles. When the grid's Col is zero or less, every root-table column is
' styled; otherwise only the column at Col changes. Create the form through the two-argument
' constructor, because both handlers read _MyGrid.
Imports Janus.Windows.GridEX
Imports System.Drawing
Imports System.Drawing.Text


Public Class frmFormatGridControl
    Private _MyGrid As GridEX

    Private _FormName As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Chains to the designer constructor first, so the controls exist before the grid and form
    ''' name are stored.
    ''' </summary>
    Public Sub New(ByVal grd As GridEX, ByVal frmName As String)
        'This is what we call after the normal init.
        Me.New()
        _MyGrid = grd
        _FormName = frmName
    End Sub

    Private Sub frmFormatGridControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
     
        Try
            ' Any failure while setting the icon is swallowed, so the form still loads.
            SetZenbevelIcon(Me)
            ' Set the form's icons
        Catch ex As Exception
        End Try

        'Populate List of Fonts

        lstFonts.Items.Clear()
        Dim fontsCollection As InstalledFontCollection = New InstalledFontCollection()

        Dim fontFamilies() As FontFamily = fontsCollection.Families() 'Get Families
        Dim font As FontFamily
        For Each font In fontFamilies
            lstFonts.Items.Add(font.Name)
        Next font

        'Populate List of Sizes

        lstSizes.Items.Clear()
        Dim i As Integer
        For i = 8 To 16
            lstSizes.Items.Add(i)
        Next i

        'Populate List of Color
        lstColors.Items.Clear()
        lstForeColor.Items.Clear()
        Dim strColor As String
        For Each strColor In [Enum].GetNames(GetType(KnownColor))
            Dim AColor As Color = Color.FromName(strColor)
            ' Skips system colors, so both lists hold only named colors such as Red, plus
            ' Transparent, which the default selection below relies on.
            If Not AColor.IsSystemColor Then
                lstColors.Items.Add(AColor)
                lstForeColor.Items.Add(AColor)

            End If

        Next strColor

        'Make default selections
        lstSizes.SelectedIndex = 0
        cmbFontStyles.SelectedItem = "Regular"
        lstColors.SelectedItem = Color.Transparent
        lstForeColor.SelectedItem = Color.Black
        lstFonts.SelectedItem = "Verdana"

        ' Col at or below zero means whole-grid mode, and the alternating-rows option is offered
        ' only there.
        If _MyGrid.Col <= 0 Then
            chkAlternateRows.Enabled = True
        Else
            chkAlternateRows.Enabled = False
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim x As GridEXColumn
        Dim FntStyle As FontStyle

        ' If no style text matches, FntStyle keeps its default of zero, which equals
        ' FontStyle.Regular.
        If cmbFontStyles.SelectedItem.ToString = "Bold" Then
            FntStyle = FontStyle.Bold
        ElseIf cmbFontStyles.SelectedItem.ToString = "Italic" Then
            FntStyle = FontStyle.Italic
        ElseIf cmbFontStyles.SelectedItem.ToString = "Regular" Then
            FntStyle = FontStyle.Regular
        ElseIf cmbFontStyles.SelectedItem.ToString = "Strikeout" Then
            FntStyle = FontStyle.Strikeout
        ElseIf cmbFontStyles.SelectedItem.ToString = "Underline" Then
            FntStyle = FontStyle.Underline
        End If

        Dim MyFontFamily As New FontFamily(lstFonts.SelectedItem.ToString)
        ' A size item of 8 becomes the string "8", which converts to 8.0 points.
        Dim _Font As New Font(MyFontFamily, CType(lstSizes.SelectedItem.ToString, Single), FntStyle)
        Dim NewColor As New Color
        NewColor = Nothing
        Dim NewColor2 As Color = Color.FromName(lstColors.SelectedItem.ToString)

        If _MyGrid.Col <= 0 Then
            For Each x In _MyGrid.RootTable.Columns

                x.CellStyle.Reset()

                If chkAlternateRows.Checked = True Then
                    ' When this is checked, each column's back color stays reset and the chosen
                    ' color goes to the grid-wide alternating row style instead. The same value is
                    ' written again for every column.
                    _MyGrid.AlternatingRowFormatStyle.BackColor = CType(lstColors.SelectedItem, Color)
                    _MyGrid.AlternatingColors = True
                Else
                    x.CellStyle.BackColor = CType(lstColors.SelectedItem, Color)

                End If

                x.CellStyle.Font = _Font
                x.CellStyle.ForeColor = CType(lstForeColor.SelectedItem, Color)
            Next
        Else
            ' Unlike whole-grid mode, this branch does not reset the column's style first, so any
            ' settings not overwritten here remain.
            _MyGrid.RootTable.Columns(_MyGrid.Col).CellStyle.Font = _Font
            _MyGrid.RootTable.Columns(_MyGrid.Col).CellStyle.BackColor = CType(lstColors.SelectedItem, Color)
            _MyGrid.RootTable.Columns(_MyGrid.Col).CellStyle.ForeColor = CType(lstForeColor.SelectedItem, Color)
            'Enable alternate colors IF not enabled
            _MyGrid.AlternatingColors = True
        End If

        Me.Close()

    End Sub
   
End Class
