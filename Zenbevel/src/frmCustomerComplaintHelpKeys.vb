' Declares the frmCustomerComplaintHelpKeys form class, which adds no members here.
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports Utility
Public Class frmCustomerComplaintHelpKeys

End Class
