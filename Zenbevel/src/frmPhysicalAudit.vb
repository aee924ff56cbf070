' Holds the form's per-instance audit state; the constructor builds the designer controls, and
' Dispose releases the designer's component container before disposing the base form.
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Windows.Forms
Imports Model.Utility.ApplicationSettings
Imports Utility.Utilities
Imports SMSUtility.SMSMessageHandler
Imports Utility.ApplicationException
Imports Utility.Constants
Imports Utility.Enumerations
Imports System.Configuration.ConfigurationManager

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPhysicalAudit
    Inherits System.Windows.Forms.Form
    Implements IGeneral

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#Region "Declarations"
#End Region

    Private mobjControlList As Collections.Specialized.NameValueCollection
    Private mobjModel As Model.PhysicalInventoryChecks
    ''' <summary>
    ''' The flags start False and the session quantity starts at zero, so each new form begins with
    ''' no audit state set.
    ''' </summary>
    Private blnImplementPhysicalAudit As Boolean = False
    Private blnInvDiffClicked As Boolean = False
    Private mPKID As Integer
    Private dblSessionQty As Double = 0.0
    Private blnHighlightCell As Boolean = False
    Private blnResetPhysicalQty As Boolean = False
    Private strDeletedIDs As String = ""
    Private dt_SP_Stock As DataTable
    ''' <summary>
    ''' Created along with the form, so this builder is never Nothing and can be appended to
    ''' directly.
    ''' </summary>
    Private strProdNotFound As New StringBuilder

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base form dispose itself even if releasing the components throws.
        Try
            ' Components are released only on explicit disposal, and this is skipped when the
            ' container is Nothing.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
