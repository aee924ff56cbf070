Option Explicit On
Imports System.Data.SqlTypes
Imports System.Data.SqlClient

Imports Microsoft.SqlServer.Management.Smo
Imports System.Security.Cryptography
Imports System.Data.OleDb
''' <summary>
''' Declares no members, so an instance offers only what Object provides.
''' </summary>
Public Class OfflinePOSConfigDAL

End Class
