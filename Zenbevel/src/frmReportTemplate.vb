Imports DAL
Imports Utility
Imports Utility.Utility

''' <summary>
''' Dialog that saves the current criteria of a report screen as a named template, or updates or
''' deletes the template chosen in its template bar (uiCtrlReportTemplate, set in Control). The bar
''' has already gathered the screen's control values in its HashTable and the report's dates; this
''' dialog adds the template name, report title, default flag and how each date is kept (as the
''' fixed date, or as days counted from the current day). It closes with OK after a change, so the
''' bar reloads its templates.
''' </summary>
Public Class frmReportTemplate

    Private _Control As uiCtrlReportTemplate = Nothing
    ''' <summary>
    ''' The template bar of the report screen; must be set before the dialog is shown.
    ''' </summary>
    Public Property Control() As uiCtrlReportTemplate
        Get
            Return _Control
        End Get
        Set(ByVal value As uiCtrlReportTemplate)
            _Control = value
        End Set
    End Property

#Region "User Defined Function"
    ''' <summary>
    ''' The template as the dialog and the report screen now stand. The product criteria are read
    ''' the way the template bar restores them: attribute 1 from lstProductVar4 and attribute 2
    ''' from lstProductVar1.
    ''' </summary>
    Private Function FillModel() As Model.ReportTemplate
        Dim objModel As New Model.ReportTemplate
        With objModel
            .TemplateID = _Control.TemplateID
            .ReportReference = _Control.ReportReference
            .TemplateName = txtTemplateName.Text.Trim
            .ReportTitle = txtReportTitle.Text.Trim
            .DefaultFlag = IIf(chkDefault.Checked, 1, 0)
            .DateTypeRangeFlagFrom = IIf(optFromRelative.Checked, 1, 0)
            .RelativeDaysFrom = numFromDays.Value
            .FromDate = _Control.FromDate
            .DateTypeRangeFlagTo = IIf(optToRelative.Checked, 1, 0)
            .RelativeDaysTo = numToDays.Value
            .ToDate = _Control.ToDate
            .HashTable = IIf(_Control.HashTable Is Nothing, New Hashtable, _Control.HashTable)
            If _Control.ShopList IsNot Nothing Then
                .ShopIDs = _Control.ShopList.SelectedIDs
            End If
            If _Control.SalePersonList IsNot Nothing Then
                .SalePersonIDs = _Control.SalePersonList.SelectedIDs
            End If
            If _Control.Control IsNot Nothing Then
                With _Control.Control
                    objModel.LineItemIDs = .lstLineItems.SelectedIDs
                    objModel.FromProductCode = .txtProductFrom.txtProductCode.Text.Trim
                    objModel.ToProductCode = .txtProductTo.txtProductCode.Text.Trim
                    If .tbProductAttributes.SelectedTab Is .TabPgAdvance Then
                        objModel.BasicAdvanceQueryTypeFlag = 1
                        objModel.AdvanceComments = .txtComments.Text
                        objModel.AdvanceQuery = IIf(.WhereString Is Nothing, "", .WhereString)
                    Else
                        objModel.BasicAdvanceQueryTypeFlag = 0
                        objModel.CategoryIDs = .lstCategory.SelectedIDs
                        objModel.GroupIDs = .lstProductGroup.SelectedIDs
                        objModel.ProductBaseAttribute1 = .lstProductVar4.SelectedIDs
                        objModel.ProductBaseAttribute2 = .lstProductVar1.SelectedIDs
                    End If
                End With
            End If
        End With
        Return objModel
    End Function

    Private Function IsValidate() As Boolean
        If txtTemplateName.Text.Trim = "" Then
            ShowValidationMessage(GetMessageString("gMsgValueRequired"))
            txtTemplateName.Focus()
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Days from the server's current day to the given date, for example -7 for a week ago.
    ''' </summary>
    Private Function DaysFromToday(ByVal datValue As Nullable(Of Date)) As Decimal
        If Not datValue.HasValue Then Return 0
        Return CDec((datValue.Value.Date - CBOCollectionDAL.GetServerDateTime.Date).TotalDays)
    End Function
#End Region

#Region "Events"
    Private Sub frmReportTemplate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' A missing icon only keeps the default icon.
            Me.Icon = System.Drawing.Icon.FromHandle(CType(gobjMyImageListForOperationBar.Images("Zenbevel2"), System.Drawing.Bitmap).GetHicon)
        Catch ex As Exception
        End Try

        Try
            grpFromDate.Enabled = _Control.FromDate.HasValue
            grpToDate.Enabled = _Control.ToDate.HasValue
            numFromDays.Value = DaysFromToday(_Control.FromDate)
            numToDays.Value = DaysFromToday(_Control.ToDate)
            txtReportTitle.Text = _Control.ReportHeader

            ' A chosen template can be updated or deleted; the placeholder (0) only saved as new.
            btnUpdate.Enabled = _Control.TemplateID > 0
            btnDelete.Enabled = _Control.TemplateID > 0
            If _Control.TemplateID > 0 Then
                txtTemplateName.Text = _Control.TemplateName
                Dim dtTemplate As DataTable = New ReportTemplateDAL().GetTemplateByID(_Control.TemplateID)
                If dtTemplate.Rows.Count > 0 Then
                    With dtTemplate.Rows(0)
                        chkDefault.Checked = CBool(IIf(IsDBNull(.Item("default_flag")), False, .Item("default_flag")))
                        txtReportTitle.Text = .Item("REPORT_TITLE_NAME").ToString()
                        If Not IsDBNull(.Item("DATE_TYPE_RANGE_FLAG_FROM")) AndAlso CBool(.Item("DATE_TYPE_RANGE_FLAG_FROM")) Then
                            optFromRelative.Checked = True
                            numFromDays.Value = CDec(Val("" & .Item("RELATIVE_DAYS_FROM")))
                        End If
                        If Not IsDBNull(.Item("DATE_TYPE_RANGE_FLAG_TO")) AndAlso CBool(.Item("DATE_TYPE_RANGE_FLAG_TO")) Then
                            optToRelative.Checked = True
                            numToDays.Value = CDec(Val("" & .Item("RELATIVE_DAYS_TO")))
                        End If
                    End With
                End If
            End If
            optFromRelative_CheckedChanged(Nothing, Nothing)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            If IsValidate() = False Then Exit Sub
            Dim objModel As Model.ReportTemplate = FillModel()
            Dim objDAL As New ReportTemplateDAL
            ' Throws with its own message when the name is already used for this report.
            objDAL.IsValidateForSave(0, objModel.ReportReference, objModel.TemplateName, True)
            If ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                If objDAL.Add(objModel) Then
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        Try
            If IsValidate() = False Then Exit Sub
            Dim objModel As Model.ReportTemplate = FillModel()
            Dim objDAL As New ReportTemplateDAL
            objDAL.IsValidateForSave(objModel.TemplateID, objModel.ReportReference, objModel.TemplateName, False)
            If ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                If objDAL.Update(objModel) Then
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Try
            If ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Dim objModel As New Model.ReportTemplate
                objModel.TemplateID = _Control.TemplateID
                objModel.ReportReference = _Control.ReportReference
                If New ReportTemplateDAL().Delete(objModel) Then
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub optFromRelative_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optFromRelative.CheckedChanged, optToRelative.CheckedChanged
        numFromDays.Enabled = optFromRelative.Checked
        numToDays.Enabled = optToRelative.Checked
    End Sub
#End Region

End Class
