Imports System.IO
Imports Model
Imports DAL

''' <summary>
''' The saved scanning sessions of one job (UseFor "Physical Audit", "GRN" or "Process STR"), as
''' uiCtrlSessions opens it on one of its tabs: view all sessions and open one in
''' frmPhysicalAuditSession, merge open sessions into the host screen, or open merged sessions
''' again. Sessions are the files frmPhysicalAuditSession saves (name_O.rtf open, name_M.rtf
''' merged). A merge hands the sessions' rows to the host in TblQuantity, with UpdateData set and
''' DialogResult OK; opening merged sessions again hands their quantities back negated, so the
''' host takes them out and a later merge does not count them twice.
''' </summary>
Public Class frmSessionOperations

    ''' <summary>
    ''' Ordinals match the tab page indexes of tabSessions.
    ''' </summary>
    Enum EnumTabPages
        ViewAllSessions
        MergeSessions
        OpenMergedSessions
    End Enum

    ''' <summary>
    ''' Columns of the session list: PhysicalAuditSessionsDAL.ViewSessions' four, then the check
    ''' column added here.
    ''' </summary>
    Enum EnumGridSessions
        FileName
        Session
        CreationDate
        Status
        Selected
    End Enum

    Private mstrUseFor As String
    Private mobjPhysicalInvChecks As PhysicalInventoryChecks
    Private mobjSupplierInvoice As SupplierInvoice
    Private mstrSTRAction As String
    Private menmSelectedTab As EnumTabPages
    Private mdtblQuantity As DataTable
    Private mstrAction As String = ""
    Private mblnUpdateData As Boolean = False

#Region "Public Properties"
    Public Property UseFor() As String
        Get
            Return mstrUseFor
        End Get
        Set(ByVal Value As String)
            mstrUseFor = Value
        End Set
    End Property
    Public Property PhysicalInvChecks() As PhysicalInventoryChecks
        Get
            Return mobjPhysicalInvChecks
        End Get
        Set(ByVal Value As PhysicalInventoryChecks)
            mobjPhysicalInvChecks = Value
        End Set
    End Property
    Public Property SupplierInvoice() As SupplierInvoice
        Get
            Return mobjSupplierInvoice
        End Get
        Set(ByVal Value As SupplierInvoice)
            mobjSupplierInvoice = Value
        End Set
    End Property
    Public Property STRAction() As String
        Get
            Return mstrSTRAction
        End Get
        Set(ByVal Value As String)
            mstrSTRAction = Value
        End Set
    End Property
    Public Property SelectedTab() As EnumTabPages
        Get
            Return menmSelectedTab
        End Get
        Set(ByVal Value As EnumTabPages)
            menmSelectedTab = Value
        End Set
    End Property
    ''' <summary>
    ''' The rows handed to the host: ProductCode, ProductName, Quantity.
    ''' </summary>
    Public ReadOnly Property TblQuantity() As DataTable
        Get
            Return mdtblQuantity
        End Get
    End Property
    ''' <summary>
    ''' The message the host shows once it has taken TblQuantity.
    ''' </summary>
    Public ReadOnly Property Action() As String
        Get
            Return mstrAction
        End Get
    End Property
    ''' <summary>
    ''' True once sessions were merged or opened again, so the host has rows to take.
    ''' </summary>
    Public ReadOnly Property UpdateData() As Boolean
        Get
            Return mblnUpdateData
        End Get
    End Property
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' The folder frmPhysicalAuditSession saves this job's sessions in.
    ''' </summary>
    Private Function SessionFolder() As String
        If mstrUseFor = "Physical Audit" Then
            Return Application.StartupPath & "\PhysicalSession"
        ElseIf mstrUseFor = "Process STR" Then
            Return Application.StartupPath & "\ProcessSTR"
        ElseIf mstrUseFor = "GRN" Then
            Return Application.StartupPath & "\GRNSession"
        End If
        Return ""
    End Function

    ''' <summary>
    ''' The start of this job's session file names, as frmPhysicalAuditSession builds them: the
    ''' audit's PCheckID_ShopID_001_, the STR's SessionSTR_, nothing for GRN.
    ''' </summary>
    Private Function SessionPrefix() As String
        If mstrUseFor = "Physical Audit" Then
            Return mobjPhysicalInvChecks.PCheckID & "_" & mobjPhysicalInvChecks.ShopID & "_001_"
        ElseIf mstrUseFor = "Process STR" Then
            If mobjPhysicalInvChecks Is Nothing Then Return "_"
            Return mobjPhysicalInvChecks.SessionSTR & "_"
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Lists the sessions of the selected tab: all of them, the open ones or the merged ones.
    ''' File names are handed on as folder\name, the form the session files are named in.
    ''' </summary>
    Private Sub GetAllRecords()
        Try
            Dim strFolder As String = SessionFolder()
            Dim lstFiles As New List(Of String)
            If strFolder <> "" AndAlso Directory.Exists(strFolder) Then
                For Each strFile As String In Directory.GetFiles(strFolder, SessionPrefix() & "*.rtf")
                    lstFiles.Add(strFolder & "\" & Path.GetFileName(strFile))
                Next
            End If
            lstFiles.Sort()
            Dim dtSessions As DataTable = New PhysicalAuditSessionsDAL().ViewSessions(lstFiles.ToArray)
            dtSessions.Columns.Add("Selected", GetType(Boolean))
            For Each dr As DataRow In dtSessions.Rows
                dr(EnumGridSessions.Selected) = False
            Next
            Dim strFilter As String = ""
            If tabSessions.SelectedIndex = EnumTabPages.MergeSessions Then
                strFilter = "Status = 'OPEN'"
            ElseIf tabSessions.SelectedIndex = EnumTabPages.OpenMergedSessions Then
                strFilter = "Status = 'MERGE'"
            End If
            dtSessions.DefaultView.RowFilter = strFilter
            dtSessions = dtSessions.DefaultView.ToTable
            dtSessions.AcceptChanges()
            grdSessions.DataSource = dtSessions
            grdSessions.RetrieveStructure()
            With grdSessions.RootTable
                .Columns(EnumGridSessions.FileName).Visible = False
                .Columns(EnumGridSessions.Session).EditType = Janus.Windows.GridEX.EditType.NoEdit
                .Columns(EnumGridSessions.CreationDate).EditType = Janus.Windows.GridEX.EditType.NoEdit
                .Columns(EnumGridSessions.Status).EditType = Janus.Windows.GridEX.EditType.NoEdit
                .Columns(EnumGridSessions.CreationDate).Caption = "Creation Date"
                ' Only the merge tabs pick sessions; the view tab opens the current row.
                .Columns(EnumGridSessions.Selected).Visible = (tabSessions.SelectedIndex <> EnumTabPages.ViewAllSessions)
                .Columns(EnumGridSessions.Selected).Caption = "Select"
            End With
            btnOpenSession.Visible = (tabSessions.SelectedIndex = EnumTabPages.ViewAllSessions)
            btnMerge.Visible = (tabSessions.SelectedIndex = EnumTabPages.MergeSessions)
            btnOpenMerged.Visible = (tabSessions.SelectedIndex = EnumTabPages.OpenMergedSessions)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The file names of the checked sessions.
    ''' </summary>
    Private Function CheckedFiles() As String()
        grdSessions.UpdateData()
        Dim lstFiles As New List(Of String)
        Dim dtSessions As DataTable = CType(grdSessions.DataSource, DataTable)
        For Each dr As DataRow In dtSessions.Rows
            If dr.RowState <> DataRowState.Deleted AndAlso Not IsDBNull(dr(EnumGridSessions.Selected)) AndAlso CBool(dr(EnumGridSessions.Selected)) Then
                lstFiles.Add(dr(EnumGridSessions.FileName).ToString)
            End If
        Next
        Return lstFiles.ToArray
    End Function

    ''' <summary>
    ''' The rows of the given session files, one table: ProductCode, ProductName, Quantity, with
    ''' each quantity multiplied by dblSign.
    ''' </summary>
    Private Function SessionRows(ByVal arrFiles() As String, ByVal dblSign As Double) As DataTable
        Dim objDAL As New PhysicalAuditSessionsDAL
        Dim dtRows As New DataTable
        dtRows.Columns.Add("ProductCode")
        dtRows.Columns.Add("ProductName")
        dtRows.Columns.Add("Quantity", GetType(Double))
        For Each strFile As String In arrFiles
            For Each dr As DataRow In objDAL.LoadSessions(strFile).Rows
                dtRows.Rows.Add(dr("ProductCode"), dr("ProductName"), Val(dr("Quantity").ToString) * dblSign)
            Next
        Next
        Return dtRows
    End Function
#End Region

#Region "Form Events"
    Private Sub frmSessionOperations_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            If tabSessions.SelectedIndex = menmSelectedTab Then
                GetAllRecords()
            Else
                ' SelectedIndexChanged lists the sessions of the tab.
                tabSessions.SelectedIndex = menmSelectedTab
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub tabSessions_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabSessions.SelectedIndexChanged
        GetAllRecords()
    End Sub

    ''' <summary>
    ''' The dialog stays on the tab its caller opened it on: each button of the sessions bar reads
    ''' back only what its own tab does.
    ''' </summary>
    Private Sub tabSessions_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles tabSessions.Selecting
        If e.TabPageIndex <> menmSelectedTab Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' Opens the current session in frmPhysicalAuditSession with its saved rows. A merged session
    ''' opens read-only there.
    ''' </summary>
    Private Sub btnOpenSession_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenSession.Click, grdSessions.DoubleClick
        Try
            If tabSessions.SelectedIndex <> EnumTabPages.ViewAllSessions Then Exit Sub
            If grdSessions.RecordCount = 0 OrElse grdSessions.GetRow Is Nothing OrElse grdSessions.GetRow.RowType <> Janus.Windows.GridEX.RowType.Record Then
                ShowValidationMessage(GetMessageString("gMsgNoSessionSelected"))
                Exit Sub
            End If
            Dim strFile As String = grdSessions.GetValue(EnumGridSessions.FileName).ToString
            Dim objDAL As New PhysicalAuditSessionsDAL
            ' LoadSavedSessionData reads the code from column 0 and the quantity from column 1.
            Dim dtSaved As DataTable = objDAL.LoadSessions(strFile).DefaultView.ToTable(False, "ProductCode", "Quantity")
            Dim frmSession As New frmPhysicalAuditSession
            frmSession.UseFor = mstrUseFor
            frmSession.PhysicalInvChecks = mobjPhysicalInvChecks
            frmSession.SupplierInvoice = mobjSupplierInvoice
            frmSession.SessionName = grdSessions.GetValue(EnumGridSessions.Session).ToString
            frmSession.SessionPath = strFile
            frmSession.SessionStatus = grdSessions.GetValue(EnumGridSessions.Status).ToString
            frmSession.SavedPhyiscalSessions = objDAL.LoadSavedSessionData(dtSaved)
            ApplyStyleSheet(frmSession, EnumProjectForms.frmPhysicalAuditSession.ToString)
            frmSession.ShowDialog()
            frmSession.Dispose()
            GetAllRecords()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Marks the checked open sessions merged and hands their rows to the host.
    ''' </summary>
    Private Sub btnMerge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMerge.Click
        Try
            Dim arrFiles() As String = CheckedFiles()
            If arrFiles.Length = 0 Then
                ShowValidationMessage(GetMessageString("gMsgNoSessionSelected"))
                Exit Sub
            End If
            ' The rows are read before the files are renamed.
            mdtblQuantity = SessionRows(arrFiles, 1)
            Call New PhysicalAuditSessionsDAL().MergeOpenSessions(arrFiles)
            mstrAction = GetMessageString("gMsgSessionsMerged")
            mblnUpdateData = True
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Makes the checked merged sessions open again and hands their quantities back negated, so
    ''' the host takes out what their merge added.
    ''' </summary>
    Private Sub btnOpenMerged_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenMerged.Click
        Try
            Dim arrFiles() As String = CheckedFiles()
            If arrFiles.Length = 0 Then
                ShowValidationMessage(GetMessageString("gMsgNoSessionSelected"))
                Exit Sub
            End If
            mdtblQuantity = SessionRows(arrFiles, -1)
            Call New PhysicalAuditSessionsDAL().OpenMergedSessions(arrFiles)
            mstrAction = GetMessageString("gMsgMergedSessionsOpened")
            mblnUpdateData = True
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
#End Region

End Class
