Imports Model
Imports Utility.Utility
Imports System.Data.SqlClient
Public Class ShopCreditCardFranchiseOpenningDAL

    ''' <summary>
    ''' Runs the transactional overload in a transaction of its own and commits only after every
    ''' item is written. Any exception rolls back the whole list and is rethrown, and the connection
    ''' is closed in every case.
    ''' </summary>
    Public Function Add(ByVal objTPS As List(Of ShopCreditCardFranchiseOpenning)) As Boolean

        Dim con As New SqlConnection(SQLHelper.CON_STR)
        con.Open()

        Dim trans As SqlTransaction = con.BeginTransaction
        Try
            Add(objTPS, trans)
            trans.Commit()
            Return True

        Catch ex As SqlException
            trans.Rollback()
            Throw ex
        Catch ex As Exception
            trans.Rollback()
            Throw ex
        Finally
            con.Close()
        End Try

    End Function

    ''' <summary>
    ''' For each item, finds the shop's daily report with the latest SDR_Date and writes CreditCard
    ''' into its Physical_Cash_5. When OwnerShop is not "2", it also writes Frenchise into the
    ''' tblDefShopOpenBalance row that references that report. All reads and writes use the caller's
    ''' transaction.
    ''' </summary>
    Public Function Add(ByVal objTPS As List(Of ShopCreditCardFranchiseOpenning), ByVal trans As SqlTransaction) As Boolean

        ' Lets pending window messages run so the screen repaints before the progress form is
        ' shown, since the work runs on the calling thread.
        Application.DoEvents()
        Application.DoEvents()
        Dim objfrmProgressBar_Dynamic As Utility.frmProgressBar_Dynamic
        objfrmProgressBar_Dynamic = Utility.ShowProgressBar_Dynamic("frmShopOpenningBalanceForCreditCardAndFrenchise", objTPS.Count, "Inserting Opening Balances")
        objfrmProgressBar_Dynamic.Show()
        Try
            Dim strSQL As String
            Dim dr As DataRow
            For Each objelem As ShopCreditCardFranchiseOpenning In objTPS

                Application.DoEvents()
                Application.DoEvents()
                ' The bar's maximum is objTPS.Count, so the bar is full after the last item.
                objfrmProgressBar_Dynamic.PB.Value += 1

                strSQL = "Select SDR_ID from tblShopDailyReport Where Shop_ID=" & objelem.ShopID & " And SDR_Date=(Select Max(SDR_Date) from tblShopDailyReport Where Shop_ID=" & objelem.ShopID & ")"

                Dim dalReports As New DALReports
                dr = dalReports.ReturnDataRow(strSQL, trans)

                ' A shop with no daily report gives no row and is skipped, with no update and no
                ' log.
                If Not dr Is Nothing Then
                    strSQL = "Update tblShopDailyReport Set Physical_Cash_5=" & objelem.CreditCard & " Where SDR_ID=" & dr("SDR_ID")

                    SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL)
                    ' The same ActivityLog object is overwritten before each BuildSQLLog, so each
                    ' log row carries the statement just run.
                    objelem.ActivityLog.SQLType = "Update"
                    objelem.ActivityLog.TableName = "tblShopDailyReport"
                    objelem.ActivityLog.SQL = strSQL
                    BuildSQLLog(objelem.ActivityLog, trans)
                    If objelem.OwnerShop <> "2" Then
                        strSQL = "Update tblDefShopOpenBalance Set frenchise_closing_PayableTo_Ho=" & objelem.Frenchise & " Where sdr_ref_ID=" & dr("SDR_ID")
                        SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL)
                        objelem.ActivityLog.SQLType = "Update"
                        objelem.ActivityLog.TableName = "tblDefShopOpenBalance"
                        objelem.ActivityLog.SQL = strSQL
                        BuildSQLLog(objelem.ActivityLog, trans)
                    End If
                End If
            Next

            objfrmProgressBar_Dynamic.Dispose()
            Application.DoEvents()
            Application.DoEvents()
            Return True
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Also closes the progress form when the loop throws before the Dispose above.
            If Not objfrmProgressBar_Dynamic.IsDisposed Then
                objfrmProgressBar_Dynamic.Dispose()
            End If
        End Try

    End Function

End Class
