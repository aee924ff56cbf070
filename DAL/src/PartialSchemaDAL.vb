Imports System.Data.SqlClient
''' <summary>
''' The schema snapshot (frmPartialSchema): a new database on the program's server holding every
''' table of the program's database (columns, types, nulls and identity), its functions, views,
''' procedures and triggers, and the rows the caller chooses.
''' </summary>
Public Class PartialSchemaDAL

    ''' <summary>
    ''' Creates the database strDatabaseName and copies this database into it. A table named in
    ''' colFilters keeps the rows of its WHERE condition (the condition's @names are read from
    ''' colValues); every other table is copied whole. Identity values are kept and each identity
    ''' goes on from the highest copied value. Functions, views, procedures and triggers are made
    ''' from their text, again and again while one that depends on another still fails; the names
    ''' of those that could not be made are returned (none when all were made).
    ''' </summary>
    Public Function CreatePartialSchema(ByVal strDatabaseName As String, ByVal colFilters As Dictionary(Of String, String), ByVal colValues As Dictionary(Of String, Object)) As List(Of String)
        Dim objBuilder As New SqlConnectionStringBuilder(SQLHelper.CON_STR)
        objBuilder.InitialCatalog = strDatabaseName
        Dim strTargetConStr As String = objBuilder.ToString

        SQLHelper.ExecuteNonQuery(SQLHelper.CON_STR, CommandType.Text, "CREATE DATABASE " & QuoteName(strDatabaseName))

        Dim dtTables As New DataTable
        Using sdaTables As New SqlDataAdapter("SELECT name FROM sysobjects WHERE xtype = 'U' ORDER BY name", SQLHelper.CON_STR)
            sdaTables.Fill(dtTables)
        End Using

        Using conSource As New SqlConnection(SQLHelper.CON_STR), conTarget As New SqlConnection(strTargetConStr)
            conSource.Open()
            conTarget.Open()
            For Each drTable As DataRow In dtTables.Rows
                CopyTable(conSource, conTarget, CStr(drTable("name")), colFilters, colValues)
            Next
        End Using

        Return CopyRoutines(strTargetConStr)
    End Function

    ''' <summary>
    ''' Makes one table in the target from the columns its rows come with, copies the rows (all, or
    ''' those of its filter) and moves its identity on to the highest copied value.
    ''' </summary>
    Private Sub CopyTable(ByVal conSource As SqlConnection, ByVal conTarget As SqlConnection, ByVal strTable As String, ByVal colFilters As Dictionary(Of String, String), ByVal colValues As Dictionary(Of String, Object))
        Dim strSQL As String = "SELECT * FROM " & QuoteName(strTable)
        If colFilters IsNot Nothing AndAlso colFilters.ContainsKey(strTable) Then
            strSQL &= " WHERE " & colFilters(strTable)
        End If
        Using cmdRead As New SqlCommand(strSQL, conSource)
            cmdRead.CommandTimeout = 0
            If colValues IsNot Nothing Then
                For Each objValue As KeyValuePair(Of String, Object) In colValues
                    If System.Text.RegularExpressions.Regex.IsMatch(strSQL, System.Text.RegularExpressions.Regex.Escape(objValue.Key) & "(?![A-Za-z0-9_])", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                        cmdRead.Parameters.AddWithValue(objValue.Key, objValue.Value)
                    End If
                Next
            End If
            Dim blnIdentity As Boolean = False
            Using rdrRows As SqlDataReader = cmdRead.ExecuteReader()
                Dim dtColumns As DataTable = rdrRows.GetSchemaTable()
                Dim colDefinitions As New List(Of String)
                For Each drColumn As DataRow In dtColumns.Rows
                    Dim blnIsIdentity As Boolean = IsTrue(drColumn, "IsIdentity") OrElse IsTrue(drColumn, "IsAutoIncrement")
                    If blnIsIdentity Then blnIdentity = True
                    colDefinitions.Add(QuoteName(CStr(drColumn("ColumnName"))) & " " & ColumnType(drColumn) & _
                                       IIf(blnIsIdentity, " IDENTITY(1,1) NOT NULL", IIf(IsTrue(drColumn, "AllowDBNull"), " NULL", " NOT NULL")))
                Next
                Using cmdCreate As New SqlCommand("CREATE TABLE " & QuoteName(strTable) & " (" & String.Join(", ", colDefinitions.ToArray) & ")", conTarget)
                    cmdCreate.ExecuteNonQuery()
                End Using
                Using objBulkCopy As New SqlBulkCopy(conTarget, SqlBulkCopyOptions.KeepIdentity, Nothing)
                    objBulkCopy.DestinationTableName = QuoteName(strTable)
                    objBulkCopy.BulkCopyTimeout = 0
                    For Each drColumn As DataRow In dtColumns.Rows
                        objBulkCopy.ColumnMappings.Add(CStr(drColumn("ColumnName")), CStr(drColumn("ColumnName")))
                    Next
                    objBulkCopy.WriteToServer(rdrRows)
                End Using
            End Using
            If blnIdentity Then
                Using cmdReseed As New SqlCommand("DBCC CHECKIDENT ('" & QuoteName(strTable).Replace("'", "''") & "', RESEED)", conTarget)
                    cmdReseed.ExecuteNonQuery()
                End Using
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Makes the functions, views, procedures and triggers in the target from their text
    ''' (sp_helptext), in that order, repeating the ones that failed while each round makes at least
    ''' one more. Objects without text are left out. Returns the names still not made.
    ''' </summary>
    Private Function CopyRoutines(ByVal strTargetConStr As String) As List(Of String)
        Dim dtObjects As New DataTable
        Using sdaObjects As New SqlDataAdapter("SELECT name, xtype FROM sysobjects WHERE xtype IN ('FN', 'IF', 'TF', 'V', 'P', 'TR') " & _
                                               " ORDER BY CASE WHEN xtype IN ('FN', 'IF', 'TF') THEN 1 WHEN xtype = 'V' THEN 2 WHEN xtype = 'P' THEN 3 ELSE 4 END, name", SQLHelper.CON_STR)
            sdaObjects.Fill(dtObjects)
        End Using

        Dim colPending As New List(Of KeyValuePair(Of String, String))
        For Each drObject As DataRow In dtObjects.Rows
            Dim strText As String = ObjectText(CStr(drObject("name")))
            If strText.Trim <> "" Then colPending.Add(New KeyValuePair(Of String, String)(CStr(drObject("name")), strText))
        Next

        Using conTarget As New SqlConnection(strTargetConStr)
            conTarget.Open()
            Dim intMade As Integer
            Do
                intMade = 0
                Dim colFailed As New List(Of KeyValuePair(Of String, String))
                For Each objPending As KeyValuePair(Of String, String) In colPending
                    Try
                        Using cmdCreate As New SqlCommand(objPending.Value, conTarget)
                            cmdCreate.ExecuteNonQuery()
                        End Using
                        intMade += 1
                    Catch ex As SqlException
                        colFailed.Add(objPending)
                    End Try
                Next
                colPending = colFailed
            Loop While intMade > 0 AndAlso colPending.Count > 0
        End Using

        Dim colNames As New List(Of String)
        For Each objPending As KeyValuePair(Of String, String) In colPending
            colNames.Add(objPending.Key)
        Next
        Return colNames
    End Function

    ''' <summary>The text of a function, view, procedure or trigger, as sp_helptext gives it.</summary>
    Private Function ObjectText(ByVal strName As String) As String
        Dim dtLines As New DataTable
        Using sdaLines As New SqlDataAdapter("sp_helptext", SQLHelper.CON_STR)
            sdaLines.SelectCommand.CommandType = CommandType.StoredProcedure
            sdaLines.SelectCommand.Parameters.AddWithValue("@objname", strName)
            sdaLines.Fill(dtLines)
        End Using
        Dim sbText As New System.Text.StringBuilder
        For Each drLine As DataRow In dtLines.Rows
            sbText.Append(Convert.ToString(drLine(0)))
        Next
        Return sbText.ToString
    End Function

    ''' <summary>The column's SQL Server type with its length, or precision and scale.</summary>
    Private Function ColumnType(ByVal drColumn As DataRow) As String
        Dim strType As String = CStr(drColumn("DataTypeName")).ToLower
        Select Case strType
            Case "varchar", "char", "varbinary", "binary"
                Dim intSize As Integer = CInt(drColumn("ColumnSize"))
                Return strType & "(" & IIf(intSize <= 0 OrElse intSize > 8000, "max", intSize.ToString) & ")"
            Case "nvarchar", "nchar"
                Dim intSize As Integer = CInt(drColumn("ColumnSize"))
                Return strType & "(" & IIf(intSize <= 0 OrElse intSize > 4000, "max", intSize.ToString) & ")"
            Case "decimal", "numeric"
                Return strType & "(" & CInt(drColumn("NumericPrecision")) & "," & CInt(drColumn("NumericScale")) & ")"
            Case Else
                Return strType
        End Select
    End Function

    Private Function IsTrue(ByVal drColumn As DataRow, ByVal strField As String) As Boolean
        Return drColumn.Table.Columns.Contains(strField) AndAlso Not IsDBNull(drColumn(strField)) AndAlso CBool(drColumn(strField))
    End Function

    Private Function QuoteName(ByVal strName As String) As String
        Return "[" & strName.Replace("]", "]]") & "]"
    End Function

End Class
