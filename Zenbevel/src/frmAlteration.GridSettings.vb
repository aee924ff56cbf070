' Formats the all-records grid after its data is loaded, then applies captions through a shared
' helper. Columns are addressed by position, so the layout depends on the bound data keeping its
' column order. The amount columns 10, 11 and 15 take their decimal places from the global
' rounding setting and show summed totals. The remaining steps set widths and hide several
' columns.
Partial Public Class frmAlteration
    Inherits System.Windows.Forms.Form
    Implements IGeneral

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    ''' <summary>
    ''' Condition is accepted for the interface but not read here.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            With Me.grdAllRecords
                ' Every format is cleared first, so columns 2 and 3 end up with no format at all.
                .RootTable.Columns(2).FormatString = ""
                .RootTable.Columns(3).FormatString = ""
                .RootTable.Columns(10).FormatString = ""
                .RootTable.Columns(11).FormatString = ""
                .RootTable.Columns(15).FormatString = ""

                ' With gintAmountRound = 2 the pattern is "###,###,##0.00", and with 0 the values
                ' show no decimal part.
                .RootTable.Columns(10).FormatString = IIf(Utility.Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, Utility.Utility.gintAmountRound))
                .RootTable.Columns(11).FormatString = IIf(Utility.Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, Utility.Utility.gintAmountRound))
                .RootTable.Columns(15).FormatString = IIf(Utility.Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, Utility.Utility.gintAmountRound))

                ' Totals use the same pattern as the cells, so the footer sums line up with the
                ' values above them.
                .RootTable.Columns(10).TotalFormatString = IIf(Utility.Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, Utility.Utility.gintAmountRound))
                .RootTable.Columns(11).TotalFormatString = IIf(Utility.Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, Utility.Utility.gintAmountRound))
                .RootTable.Columns(15).TotalFormatString = IIf(Utility.Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, Utility.Utility.gintAmountRound))

                ' Sum gives the totals that TotalFormatString formats.
                .RootTable.Columns(10).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                .RootTable.Columns(11).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                .RootTable.Columns(15).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

                .RootTable.Columns(3).Width = 20
                .RootTable.Columns(2).Width = 60

                .RootTable.Columns(0).Visible = False
                .RootTable.Columns(3).Visible = False
                .RootTable.Columns(17).Visible = False
                .RootTable.Columns(19).Visible = False
                .RootTable.Columns(20).Visible = False
                .RootTable.Columns(21).Visible = False
                .RootTable.Columns(22).Visible = False
                .RootTable.Columns(23).Visible = False
            End With
            ' Captions are applied last and are looked up by form name and grid name.
            Call ModUtlGlobalFunctions.ApplyGridCaptions(Me.Name, "grdAllRecords", Me.grdAllRecords, "")
        Catch ex As Exception
            ' Any failure goes to the caller.
            Throw ex
        End Try
    End Sub

End Class
