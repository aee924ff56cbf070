' Windows Forms form class that disposes its designer component container on disposal, keeps
' private per-form fields (a customer model, integer IDs, a change flag, a shop code, a date and a
' security code), and builds its controls in the constructor.
Option Strict On

Imports Model
Imports Utility
Imports Utility.Constants
Imports Microsoft.Reporting.WinForms
Imports DAL



Imports Customer_Activation.UIFramework
Imports VB = Microsoft.VisualBasic


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCustomerInfo
    Inherits System.Windows.Forms.Form
    Implements IGeneral

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit Dispose (disposing True) and only when it
        ' was created; during finalization other managed objects must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Form cleanup runs in every case.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Dim mobjControlList As Collections.Specialized.NameValueCollection
    Dim mobjModel As Model.Customer
    Dim intPKID As Integer
    Dim intpbShopID As Integer
    Dim blnMemberCodeChanged As Boolean = False
    Dim ShopCode As String
    Dim DBTransDate As Date
    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so string operations on it need no null
    ''' check.
    ''' </summary>
    Dim strCustSecurityCode As String = String.Empty

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
