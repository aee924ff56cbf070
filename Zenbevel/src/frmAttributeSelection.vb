' Lets the user pick reporting attributes with checkboxes and passes the choice on through the
' shared gstrSelectedAttribute string. On load, five checkbox captions are replaced with names
' read from system configuration. The Close button builds a comma-separated list from the Tag of
' each checked box in a fixed order, then closes the form. If the attribute collection is missing
' from the application hash table, it clears the selection, warns the user and closes without
' reading the boxes. Reset unchecks the boxes and empties the selection string.
Imports System.Data.OleDb
Imports Utility.Utility

Public Class frmAttributeSelection

#Region "Control Events"

    ''' <summary>
    ''' Wired to the Reset button despite its name. It clears both the visible ticks and the shared
    ''' selection string, so a caller reading gstrSelectedAttribute after a reset sees an empty
    ''' string.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
        ResetControl()
        gstrSelectedAttribute = ""
    End Sub

    ''' <summary>
    ''' Walks only the controls placed directly on the form and unchecks every CheckBox found there.
    ''' Checkboxes inside container controls are not visited by this loop.
    ''' </summary>
    Private Sub ResetControl()

        ''get the reference of the control
        Dim lControlToScan As Control

        ''check the checkbox control
        For Each lControlToScan In Me.Controls
            If TypeOf lControlToScan Is CheckBox Then
                ''as the type is matched, cast the control
                Dim lCmbControl As CheckBox
                lCmbControl = CType(lControlToScan, CheckBox)
                lCmbControl.Checked = False
            End If
        Next lControlToScan
    End Sub
    ''' <summary>
    ''' The style sheet is applied after InitializeComponent, so the form's controls already exist
    ''' when styles are set.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        ApplyStyleSheet(Me, Me.Name, "Form")
    End Sub
    ''' <summary>
    ''' The guard runs first, so when the attribute collection is absent the result is always an
    ''' empty string, whatever boxes are ticked.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        If gObjMyAppHashTable(EnumHashTableKeyConstants.AttributeCollection.ToString) Is Nothing Then
            MessageBox.Show("Attribute grouping collection is not filled. Please change setting at system configuration, check the 'Bypass Attribute Collection' and re-login")
            gstrSelectedAttribute = ""
            Me.Close()
            Exit Sub
        End If
        ' Starts from empty so that a previous selection never carries over. Tags are appended in
        ' the order of the blocks below, not in the order the user ticked them. For example,
        ' ticking Gender and then Line Item gives "LineItemTag,GenderTag". If nothing is ticked,
        ' the string stays empty.
        gstrSelectedAttribute = ""
        If chkLineItem.Checked = True Then gstrSelectedAttribute = chkLineItem.Tag
        If chkCategory.Checked = True Then
            ' A comma is added only when something is already in the string. This keeps a leading
            ' comma out of the list, so the first checked tag stands alone.
            If Len(gstrSelectedAttribute) > 0 Then
                gstrSelectedAttribute = gstrSelectedAttribute & "," & chkCategory.Tag
            Else
                gstrSelectedAttribute = chkCategory.Tag
            End If
        End If
        If chkSubCategory.Checked = True Then
            If Len(gstrSelectedAttribute) > 0 Then
                gstrSelectedAttribute = gstrSelectedAttribute & "," & chkSubCategory.Tag
            Else
                gstrSelectedAttribute = chkSubCategory.Tag
            End If
        End If
        If chkProductGroup.Checked = True Then
            If Len(gstrSelectedAttribute) > 0 Then
                gstrSelectedAttribute = gstrSelectedAttribute & "," & chkProductGroup.Tag
            Else
                gstrSelectedAttribute = chkProductGroup.Tag
            End If
        End If
        If chkAgeGroup.Checked = True Then
            If Len(gstrSelectedAttribute) > 0 Then
                gstrSelectedAttribute = gstrSelectedAttribute & "," & chkAgeGroup.Tag
            Else
                gstrSelectedAttribute = chkAgeGroup.Tag
            End If
        End If
        If chkPackagingCode.Checked = True Then
            If Len(gstrSelectedAttribute) > 0 Then
                gstrSelectedAttribute = gstrSelectedAttribute & "," & chkPackagingCode.Tag
            Else
                gstrSelectedAttribute = chkPackagingCode.Tag
            End If
        End If
        If chkCalSeason.Checked = True Then
            If Len(gstrSelectedAttribute) > 0 Then
                gstrSelectedAttribute = gstrSelectedAttribute & "," & chkCalSeason.Tag
            Else
                gstrSelectedAttribute = chkCalSeason.Tag
            End If
        End If
        If chkGender.Checked = True Then
            If Len(gstrSelectedAttribute) > 0 Then
                gstrSelectedAttribute = gstrSelectedAttribute & "," & chkGender.Tag
            Else
                gstrSelectedAttribute = chkGender.Tag
            End If
        End If
        If chkValueAddition.Checked = True Then
            If Len(gstrSelectedAttribute) > 0 Then
                gstrSelectedAttribute = gstrSelectedAttribute & "," & chkValueAddition.Tag
            Else
                gstrSelectedAttribute = chkValueAddition.Tag
            End If
        End If
        If chkLifeType.Checked = True Then
            If Len(gstrSelectedAttribute) > 0 Then
                gstrSelectedAttribute = gstrSelectedAttribute & "," & chkLifeType.Tag
            Else
                gstrSelectedAttribute = chkLifeType.Tag
            End If
        End If
        If chkAcquireType.Checked = True Then
            If Len(gstrSelectedAttribute) > 0 Then
                gstrSelectedAttribute = gstrSelectedAttribute & "," & chkAcquireType.Tag
            Else
                gstrSelectedAttribute = chkAcquireType.Tag
            End If
        End If
        If chkPurchaseType.Checked = True Then
            If Len(gstrSelectedAttribute) > 0 Then
                gstrSelectedAttribute = gstrSelectedAttribute & "," & chkPurchaseType.Tag
            Else
                gstrSelectedAttribute = chkPurchaseType.Tag
            End If
        End If
        If chkManufactureType.Checked = True Then
            If Len(gstrSelectedAttribute) > 0 Then
                gstrSelectedAttribute = gstrSelectedAttribute & "," & chkManufactureType.Tag
            Else
                gstrSelectedAttribute = chkManufactureType.Tag
            End If
        End If
        If chkCostType.Checked = True Then
            If Len(gstrSelectedAttribute) > 0 Then
                gstrSelectedAttribute = gstrSelectedAttribute & "," & chkCostType.Tag
            Else
                gstrSelectedAttribute = chkCostType.Tag
            End If
        End If
        If chkSupplier.Checked = True Then
            If Len(gstrSelectedAttribute) > 0 Then
                gstrSelectedAttribute = gstrSelectedAttribute & "," & chkSupplier.Tag
            Else
                gstrSelectedAttribute = chkSupplier.Tag
            End If
        End If

        ' Closing is the only way the result is handed back. The caller reads
        ' gstrSelectedAttribute after the form is gone.
        Me.Close()

    End Sub


    Private Sub frmAttributeSelection_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub

#End Region

#Region "Form Events"

    Private Sub frmAttributeSelection_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Any failure while setting the icon is swallowed, so the captions below are still loaded.
        Try
            SetZenbevelIcon(Me)
        Catch ex As Exception
        End Try
        setAttributeConfiguration()
    End Sub
    ''' <summary>
    ''' Overwrites the designer captions of five checkboxes with configured names: age group,
    ''' gender, life type, packaging and value addition. Only the visible text changes. Their Tag
    ''' values, which feed the selection string, are left as they are. The remaining checkboxes keep
    ''' their designer text.
    ''' </summary>
    Function setAttributeConfiguration() As String
        chkAgeGroup.Text = GetSystemConfigurationValue("Age Group")
        chkGender.Text = GetSystemConfigurationValue("Product Gender")
        chkLifeType.Text = GetSystemConfigurationValue("Life Type")
        chkPackagingCode.Text = GetSystemConfigurationValue("Packaging Type")
        chkValueAddition.Text = GetSystemConfigurationValue("Value Addition")

    End Function
#End Region

End Class
