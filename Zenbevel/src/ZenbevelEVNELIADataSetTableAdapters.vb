Imports System.Data.SqlClient

Namespace ZenbevelEVNELIADataSetTableAdapters

    ''' <summary>
    ''' Fills ZenbevelEVNELIADataSet.spSalesInvoiceNew from the stored procedure of that name:
    ''' the lines of the sales invoices SalesIds of the shops ShopIds (both comma lists), as the
    ''' invoice viewer prints them.
    ''' </summary>
    Partial Public Class spSalesInvoiceNewTableAdapter
        Inherits System.ComponentModel.Component

        Private _connection As SqlConnection
        Private _clearBeforeFill As Boolean = True

        Friend Property Connection() As SqlConnection
            Get
                If _connection Is Nothing Then _connection = New SqlConnection(DAL.SQLHelper.CON_STR)
                Return _connection
            End Get
            Set(ByVal value As SqlConnection)
                _connection = value
            End Set
        End Property

        Public Property ClearBeforeFill() As Boolean
            Get
                Return _clearBeforeFill
            End Get
            Set(ByVal value As Boolean)
                _clearBeforeFill = value
            End Set
        End Property

        Public Overridable Function Fill(ByVal dataTable As ZenbevelEVNELIADataSet.spSalesInvoiceNewDataTable, ByVal Flag As Global.System.Nullable(Of Integer), ByVal SalesIds As String, ByVal ShopIds As String) As Integer
            Return FillFromProcedure(Connection, "spSalesInvoiceNew", dataTable, ClearBeforeFill, Flag, SalesIds, ShopIds)
        End Function

        Public Overridable Function GetData(ByVal Flag As Global.System.Nullable(Of Integer), ByVal SalesIds As String, ByVal ShopIds As String) As ZenbevelEVNELIADataSet.spSalesInvoiceNewDataTable
            Dim dataTable As New ZenbevelEVNELIADataSet.spSalesInvoiceNewDataTable
            Fill(dataTable, Flag, SalesIds, ShopIds)
            Return dataTable
        End Function

    End Class

    ''' <summary>
    ''' Fills ZenbevelEVNELIADataSet.spBillInvoiceNew from the stored procedure of that name: the
    ''' lines of the non-payment till bills SalesIds of the shops ShopIds.
    ''' </summary>
    Partial Public Class spBillInvoiceNewTableAdapter
        Inherits System.ComponentModel.Component

        Private _connection As SqlConnection
        Private _clearBeforeFill As Boolean = True

        Friend Property Connection() As SqlConnection
            Get
                If _connection Is Nothing Then _connection = New SqlConnection(DAL.SQLHelper.CON_STR)
                Return _connection
            End Get
            Set(ByVal value As SqlConnection)
                _connection = value
            End Set
        End Property

        Public Property ClearBeforeFill() As Boolean
            Get
                Return _clearBeforeFill
            End Get
            Set(ByVal value As Boolean)
                _clearBeforeFill = value
            End Set
        End Property

        Public Overridable Function Fill(ByVal dataTable As ZenbevelEVNELIADataSet.spBillInvoiceNewDataTable, ByVal Flag As Global.System.Nullable(Of Integer), ByVal SalesIds As String, ByVal ShopIds As String) As Integer
            Return FillFromProcedure(Connection, "spBillInvoiceNew", dataTable, ClearBeforeFill, Flag, SalesIds, ShopIds)
        End Function

        Public Overridable Function GetData(ByVal Flag As Global.System.Nullable(Of Integer), ByVal SalesIds As String, ByVal ShopIds As String) As ZenbevelEVNELIADataSet.spBillInvoiceNewDataTable
            Dim dataTable As New ZenbevelEVNELIADataSet.spBillInvoiceNewDataTable
            Fill(dataTable, Flag, SalesIds, ShopIds)
            Return dataTable
        End Function

    End Class

    Friend Module InvoiceTableAdapterCommon

        ''' <summary>
        ''' Runs the invoice procedure with @Flag, @SalesIds and @ShopIds (a missing value goes as
        ''' NULL) and fills the table with its rows; returns the number of rows read.
        ''' </summary>
        Friend Function FillFromProcedure(ByVal connection As SqlConnection, ByVal procedureName As String, ByVal dataTable As DataTable, ByVal clearBeforeFill As Boolean, ByVal Flag As Global.System.Nullable(Of Integer), ByVal SalesIds As String, ByVal ShopIds As String) As Integer
            Using command As New SqlCommand("dbo." & procedureName, connection)
                command.CommandType = CommandType.StoredProcedure
                command.Parameters.Add("@Flag", SqlDbType.Int).Value = If(Flag.HasValue, CObj(Flag.Value), DBNull.Value)
                command.Parameters.Add("@SalesIds", SqlDbType.NVarChar, 1000).Value = If(SalesIds Is Nothing, CObj(DBNull.Value), SalesIds)
                command.Parameters.Add("@ShopIds", SqlDbType.NVarChar, 1000).Value = If(ShopIds Is Nothing, CObj(DBNull.Value), ShopIds)
                Using adapter As New SqlDataAdapter(command)
                    If clearBeforeFill Then dataTable.Clear()
                    Return adapter.Fill(dataTable)
                End Using
            End Using
        End Function

    End Module

End Namespace
