''' <summary>
''' A user control whose buttons open session screens for the context named by UseFor: "Physical
''' Audit", "GRN" or "Process STR". The host sets the context properties first, and each click
''' copies them onto a new frmPhysicalAuditSession or frmSessionOperations, opens it as a modal
''' dialog on a set tab, and then disposes it. In "Physical Audit" mode, every button refuses to
''' proceed with a message when PhysicalInvChecks is Nothing. The merge and open-merged buttons copy
''' the dialog's TblQuantity and Action into TblUpdates and Action when it returns OK. When the
''' dialog reports UpdateData, they raise GetUpdatedData so the host can read those properties.
''' </summary>
Public Class uiCtrlSessions
    ''' <summary>
    ''' The control passes itself, so a handler can read TblUpdates and Action from the sender.
    ''' </summary>
    Public Delegate Sub UpdateData(ByVal sender As uiCtrlSessions)
    ''' <summary>
    ''' Compared with exact literals using VB's default case-sensitive comparison; any other value
    ''' skips the audit check and every context-specific assignment.
    ''' </summary>
    Private mstrUseFor As String
    ''' <summary>
    ''' Replaced only when a merge or open-merged dialog returns OK; otherwise it keeps its earlier
    ''' value.
    ''' </summary>
    Private mdtblUpdates As DataTable
    Private objPhysicalInvChecks As Model.PhysicalInventoryChecks
    Private objSupplierInvoice As Model.SupplierInvoice
    Private mstrAction As String
    Private mDispatchProducts As DataTable
    ''' <summary>
    ''' Forwarded to frmSessionOperations by the view, merge and open-merged buttons.
    ''' </summary>
    Private mstrSTRAction As String
    Public Property UseFor() As String
        Get
            Return mstrUseFor
        End Get
        Set(ByVal Value As String)
            mstrUseFor = Value
        End Set
    End Property
    Public Property TblUpdates() As DataTable
        Get
            Return mdtblUpdates
        End Get
        Set(ByVal Value As DataTable)
            mdtblUpdates = Value
        End Set
    End Property
    Public Property PhysicalInvChecks() As Model.PhysicalInventoryChecks
        Get
            Return objPhysicalInvChecks
        End Get
        Set(ByVal Value As Model.PhysicalInventoryChecks)
            objPhysicalInvChecks = Value
        End Set
    End Property
    Public Property Action() As String
        Get
            Return mstrAction
        End Get
        Set(ByVal Value As String)
            mstrAction = Value
        End Set
    End Property
    Public Property DispatchProducts() As DataTable
        Get
            Return mDispatchProducts
        End Get
        Set(ByVal value As DataTable)
            mDispatchProducts = value
        End Set
    End Property
    Public Property SupplierInvoice() As Model.SupplierInvoice
        Get
            Return objSupplierInvoice
        End Get
        Set(ByVal value As Model.SupplierInvoice)
            objSupplierInvoice = value
        End Set
    End Property
    Public Property STRAction() As String
        Get
            Return mstrSTRAction
        End Get
        Set(ByVal value As String)
            mstrSTRAction = value
        End Set
    End Property
    Private Sub btnNewSession_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewSession.Click
        Try
            ' The new-session form receives all four context values whatever UseFor is, unlike the
            ' view button, which passes only the ones that fit the context.
            Dim FrmSession As New frmPhysicalAuditSession
            FrmSession.UseFor = mstrUseFor
            FrmSession.PhysicalInvChecks = objPhysicalInvChecks
            FrmSession.DispatchProducts = mDispatchProducts
            FrmSession.SupplierInvoice = objSupplierInvoice
            If mstrUseFor = "Physical Audit" Then
                If objPhysicalInvChecks Is Nothing Then
                    ShowValidationMessage(GetMessageString("gMsgNoOpenAuditExist"))
                    Exit Sub
                End If

            ElseIf mstrUseFor = "GRN" Then
            End If
            ' Lets pending window messages be processed before the dialog is styled and opened.
            System.Windows.Forms.Application.DoEvents()
            ApplyStyleSheet(FrmSession, EnumProjectForms.frmPhysicalAuditSession.ToString)
            FrmSession.ShowDialog()
            ' ShowDialog does not dispose the form when it closes, so it is released here.
            FrmSession.Dispose()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnViewSessions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewSessions.Click
        Try
            If mstrUseFor = "Physical Audit" Then
                If objPhysicalInvChecks Is Nothing Then
                    ShowValidationMessage(GetMessageString("gMsgNoOpenAuditExist"))
                    Exit Sub
                End If

            ElseIf mstrUseFor = "GRN" Then
            End If
            Dim frmSessions As New frmSessionOperations
            frmSessions.ShowInTaskbar = False
            ApplyStyleSheet(frmSessions, Me.Name)
            frmSessions.UseFor = mstrUseFor
            frmSessions.SelectedTab = frmSessionOperations.EnumTabPages.ViewAllSessions
            ' Context selection: "Physical Audit" passes the audit checks, "GRN" the supplier
            ' invoice, and "Process STR" both the audit checks and STRAction.
            If mstrUseFor = "Physical Audit" Then
                frmSessions.PhysicalInvChecks = objPhysicalInvChecks
            ElseIf UseFor = "GRN" Then
                frmSessions.SupplierInvoice = objSupplierInvoice
            ElseIf mstrUseFor = "Process STR" Then
                frmSessions.PhysicalInvChecks = objPhysicalInvChecks
                frmSessions.STRAction = mstrSTRAction
            End If
            frmSessions.ShowDialog()
            frmSessions.Dispose()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnMergeAllSessions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMergeAllSessions.Click
        Try
            If mstrUseFor = "Physical Audit" Then
                If objPhysicalInvChecks Is Nothing Then
                    ShowValidationMessage(GetMessageString("gMsgNoOpenAuditExist"))
                    Exit Sub
                End If

            ElseIf mstrUseFor = "GRN" Then
            End If
            Dim frmSessions As New frmSessionOperations
            frmSessions.UseFor = mstrUseFor
            ' Merging always passes STRAction and the audit checks, never the supplier invoice,
            ' whatever UseFor is.
            frmSessions.STRAction = mstrSTRAction
            frmSessions.PhysicalInvChecks = Me.objPhysicalInvChecks
            frmSessions.SelectedTab = frmSessionOperations.EnumTabPages.MergeSessions
            ApplyStyleSheet(frmSessions, Me.Name)
            Dim DR As DialogResult = frmSessions.ShowDialog
            ' Results are copied only on OK; after a cancel, TblUpdates and Action keep their
            ' previous values.
            If DR = Windows.Forms.DialogResult.OK Then
                mdtblUpdates = frmSessions.TblQuantity
                mstrAction = frmSessions.Action
            End If

            ' Checked separately from the dialog result, so the event can fire after a non-OK
            ' close, with TblUpdates still holding older data.
            If frmSessions.UpdateData = True Then
                RaiseEvent GetUpdatedData(Me)
            End If

            frmSessions.Dispose()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    Private Sub btnOpenMergedSessions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenMergedSessions.Click
        Try
            If mstrUseFor = "Physical Audit" Then
                If objPhysicalInvChecks Is Nothing Then
                    ShowValidationMessage(GetMessageString("gMsgNoOpenAuditExist"))
                    Exit Sub
                End If

            ElseIf mstrUseFor = "GRN" Then
            End If
            Dim frmSessions As New frmSessionOperations
            frmSessions.UseFor = mstrUseFor
            frmSessions.STRAction = mstrSTRAction
            frmSessions.PhysicalInvChecks = Me.objPhysicalInvChecks
            ' Mirrors the merge button but opens on the merged-sessions tab, with the same result
            ' and event handling afterwards.
            frmSessions.SelectedTab = frmSessionOperations.EnumTabPages.OpenMergedSessions
            ApplyStyleSheet(frmSessions, Me.Name)
            Dim DR As DialogResult = frmSessions.ShowDialog
            If DR = Windows.Forms.DialogResult.OK Then
                mdtblUpdates = frmSessions.TblQuantity
                mstrAction = frmSessions.Action
            End If

            If frmSessions.UpdateData = True Then
                RaiseEvent GetUpdatedData(Me)
            End If
            frmSessions.Dispose()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Raised only by the merge and open-merged buttons, after TblUpdates and Action have been
    ''' refreshed from an OK result.
    ''' </summary>
    Public Event GetUpdatedData As UpdateData
End Class
