' Designer-side part of a report form class, holding the component container that is released on
' disposal and private fields shared with the rest of the class.
Imports Janus.Windows
Imports Janus.Windows.Common.Dialogs
Imports Janus.Windows.GridEX
Imports C1.Win.C1TrueDBGrid
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports Microsoft.SqlServer
Imports Microsoft.SqlServer.Management.Smo
Imports System.Threading.Thread
Imports System.ComponentModel


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmArticleMovementReportMultipleShop
    Inherits System.Windows.Forms.Form
    Implements IGeneral

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit dispose (disposing True) and only if
        ' the container was created; the finalizer path skips this step.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Always runs, so the base form still frees its own resources when no components exist.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#Region "Declarations"
    Private mobjControlList As Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Starts False, as Visual Basic defaults Boolean fields.
    ''' </summary>
    Private blnReportGenerated As Boolean
    Dim TopValues_Sorting As Integer
    Dim Color_Sorting As System.Drawing.Color

    Dim objFormatStyle As Janus.Windows.GridEX.GridEXFormatStyle
#End Region

End Class
