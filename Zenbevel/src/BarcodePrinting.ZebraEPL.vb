Imports System.Text
Imports System.IO

Partial Public Class BarcodePrinting
#Region "Zebra Printer"


    ''' <summary>
    ''' Builds one EPL job for every row in TmpLabels, using the layout row dr for label size,
    ''' barcode, column count and port, and the template detail rows for dr("bpID") for the text
    ''' fields. The job is written to C:\Bar.txt and copied to the printer by a generated
    ''' runbar.bat. With bpColumn 2 or 3, consecutive rows are drawn side by side in one printout,
    ''' each column bpXDistance dots right of the one before.
    ''' </summary>
    Private Sub ZebraEPLBarcodePrinting(ByVal dr As DataRow)
        ' Every step, from the two queries through writing C:\Bar.txt and running the batch, sits
        ' in this one Try. An exception anywhere stops all later steps. For example, a failure
        ' while writing runbar.bat leaves a fresh C:\Bar.txt on disk that nothing has copied to
        ' the printer.
        Try
            Dim dt As DataTable
            Dim dv As DataView
            ' Width and Height hold the dot counts as text. They are set once before the loop and
            ' written unchanged into every q and Q line of the job.
            Dim Width As String
            Dim Height As String
            ' rot starts as Nothing, and & turns Nothing into no text. A field drawn before any
            ' rotation has matched therefore gets two commas in a row, as in A20,10,,3,1,1,N,"x".
            Dim rot As String
            Dim sb As New StringBuilder
            Dim QueryString As String
            ' content holds the finished text operand, including its surrounding quote characters.
            ' It is rebuilt for each field and each barcode before its line is appended.
            Dim content As String
            ' Xpos and Ypos are Strings, so each Double from Math.Round is converted on
            ' assignment: 20.0 is stored as "20". In the shifted columns a fractional bpXDistance
            ' keeps its fraction, which is written with the current culture's decimal separator.
            Dim Xpos As String
            Dim Ypos As String
            ' Each TmpLabels row gives one label. Ordering by pk_id fixes the print order and
            ' which rows share a printout from left to right.
            QueryString = "SELECT * FROM TmpLabels ORDER BY pk_id"
            ' dt is read by index as dt.Rows(i). prod_code is read for every printed row, so
            ' TmpLabels must have that column. The other product columns are read only when a
            ' template row for their field exists and has bpPrintOnLabel set.
            dt = (New DALReports).GetDataTable(QueryString)
            ' An empty TmpLabels skips the template query and all drawing, so sb stays empty.
            If dt.Rows.Count > 0 Then
                ' Each field below uses only the first template row whose bpLabelField matches. A
                ' field with no row is left off the label, and duplicate rows beyond the first are
                ' ignored.
                QueryString = "SELECT * from tblBarcodePrinterTemplateDetail WHERE bpID=" & dr("bpID")
                ' dtTemplate is fetched once and reused for every row and column. If it has no
                ' rows, every text block is skipped and each label carries only the barcode, which
                ' comes from dr.
                Dim dtTemplate As DataTable = (New DALReports).GetDataTable(QueryString)
                ' This replaces the StringBuilder created with the declarations. That one is still
                ' empty here, so nothing is lost, and the job text starts from nothing.
                sb = New StringBuilder
                ' Label height and width are multiplied by 8 to give the dot counts that q and Q
                ' take. Math.Round uses half-to-even by default: 50 gives 400, and 31.3125 gives
                ' 250.5, which rounds to 250.
                Height = CStr(Math.Round((dr("bpLabelHeight") * 8), 0))
                ' Only the width and height are scaled. Every x, y and barcode value elsewhere is
                ' sent as stored, so those must already be in dots. For example, a width of 40.06
                ' gives 320.48, which is sent as q320.
                Width = CStr(Math.Round((dr("bpLabelWidth") * 8), 0))
                ' A VB For loop honours changes made to its counter inside the body. The second
                ' and third column branches advance i themselves, so each pass uses bpColumn table
                ' rows. With 5 rows and bpColumn=2, the passes start at i=0, 2 and 4, and the last
                ' pass holds row 4 alone.
                For i As Integer = 0 To dt.Rows.Count - 1
                    ' EPL N clears the image buffer, so every pass starts a fresh printout. q sets
                    ' the label width in dots.
                    sb.AppendLine("N")
                    ' q and Q are repeated at the start of every printout, although their values
                    ' never change within one call.
                    sb.AppendLine("q" & Width)
                    ' Q takes the form length and then the gap between labels, here fixed at 24
                    ' dots.
                    sb.AppendLine("Q" & Height & "," & "24")
                    '----------------Company Name--------------------
                    dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='Company'", "")
                    ' Count is used as a Boolean here: zero skips the field and any match draws
                    ' it.
                    If dv.Count Then
                        ' Val reads the leading number of the text and yields 0 for empty or
                        ' non-numeric text, so a blank position puts the field at the label edge.
                        ' For example, "12abc" gives 12 and "12.6" rounds to 13.
                        Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0)
                        ' No column branch shifts Ypos, so all columns of one printout share each
                        ' field's vertical position and differ only in x.
                        Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                        ' Degrees from the template map to the EPL rotation codes 0 to 3. A value
                        ' other than 0, 90, 180 or 270 leaves rot as it was. The field then takes
                        ' the rotation of the previous field, or an empty code if none has been
                        ' set yet in this call.
                        If dv(0)("bpRotation") = "0" Then
                            ' If bpRotation is stored as text, the match is exact. A value such as
                            ' "90 " with a trailing blank matches none of the four cases, and the
                            ' previous rot is kept.
                            rot = "0"
                        ElseIf dv(0)("bpRotation") = "90" Then
                            rot = "1"
                        ElseIf dv(0)("bpRotation") = "180" Then
                            rot = "2"
                        ElseIf dv(0)("bpRotation") = "270" Then
                            rot = "3"
                        End If
                        ' bpPrintOnLabel is converted to Boolean. A template row can keep its
                        ' position and font yet print nothing while this is false.
                        If (dv(0)("bpPrintOnLabel")) Then
                            ' Only the data value is cut to bpFieldLength characters. The prefix
                            ' is added whole in front of it. Left returns the whole value when it
                            ' is shorter and throws for a negative length. CInt rounds a
                            ' fractional length half-to-even. For example, prefix "P:" with
                            ' company "Northwind Traders" and length 9 prints "P:Northwind". A
                            ' DBNull value prints as an empty pair of quotes, since
                            ' DBNull.ToString gives "".
                            content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("Company").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                            ' The EPL A command takes x, y, rotation, font, horizontal multiplier,
                            ' vertical multiplier, N for normal rather than reverse print, then
                            ' the quoted text. Trim removes any padding stored around the font
                            ' code.
                            sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                        End If
                    End If
                    '-------------------Name----------------------------------
                    dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='Product Name'", "")
                    ' Each field block filters dtTemplate again, on every pass and in every
                    ' column, although dtTemplate does not change during the call. The filtering
                    ' work therefore grows with the number of rows times the number of fields.
                    If dv.Count Then
                        ' Because rounding is half-to-even, a stored x of "2.5" becomes 2 and
                        ' "3.5" becomes 4. A template written with half-dot values can therefore
                        ' land one dot either way.
                        Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0)
                        Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                        If dv(0)("bpRotation") = "0" Then
                            rot = "0"
                        ElseIf dv(0)("bpRotation") = "90" Then
                            rot = "1"
                        ElseIf dv(0)("bpRotation") = "180" Then
                            rot = "2"
                        ElseIf dv(0)("bpRotation") = "270" Then
                            rot = "3"
                        End If
                        If (dv(0)("bpPrintOnLabel")) Then
                            ' A bpFieldLength of 0 makes Left return an empty string, so only the
                            ' prefix is printed between the quotes. The value itself is placed
                            ' between the quotes as it is, with no character escaped.
                            content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("prod_name").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                            ' Worked example: x 20, y 10, rotation 0, font "3 " trimmed to 3,
                            ' multipliers 1 and 1, an empty prefix, name "Shirt" and length 10
                            ' give the line A20,10,0,3,1,1,N,"Shirt".
                            sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                        End If
                    End If
                    '----------------Price--------------------
                    dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='Product Price'", "")
                    ' The filter compares the whole caption. A template row captioned "Price"
                    ' instead of "Product Price" is never found, and no price is drawn.
                    If dv.Count Then
                        Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0)
                        Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                        If dv(0)("bpRotation") = "0" Then
                            rot = "0"
                        ElseIf dv(0)("bpRotation") = "90" Then
                            rot = "1"
                        ElseIf dv(0)("bpRotation") = "180" Then
                            rot = "2"
                        ElseIf dv(0)("bpRotation") = "270" Then
                            rot = "3"
                        End If
                        If (dv(0)("bpPrintOnLabel")) Then
                            ' ToString on the price uses the current culture, so the decimal
                            ' separator follows the machine's regional settings. No currency sign
                            ' or rounding is added here; any symbol has to come from bpPrefix.
                            content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("prod_price").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                            ' The length cut applies to the formatted text, decimals included. A
                            ' price that prints as "1234.50" with bpFieldLength 4 becomes "1234",
                            ' and with prefix "Price " the text is "Price 1234".
                            sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                        End If
                    End If
                    '----------------Size--------------------
                    dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='Size'", "")
                    ' Because prod_size is read only inside the print branch, TmpLabels can lack
                    ' that column as long as no Size row with bpPrintOnLabel set exists. The same
                    ' holds for every text field.
                    If dv.Count Then
                        Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0)
                        Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                        If dv(0)("bpRotation") = "0" Then
                            rot = "0"
                        ElseIf dv(0)("bpRotation") = "90" Then
                            rot = "1"
                        ElseIf dv(0)("bpRotation") = "180" Then
                            rot = "2"
                        ElseIf dv(0)("bpRotation") = "270" Then
                            rot = "3"
                        End If

                        If (dv(0)("bpPrintOnLabel")) Then
                            ' Example: prefix "Size " with prod_size "XL" and length 5 gives the
                            ' quoted text "Size XL". The length limits the data only, so the
                            ' prefix never uses it up.
                            content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("prod_size").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                            sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                        End If
                    End If
                    '----------------Color--------------------
                    dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='Color'", "")
                    ' rot is set before bpPrintOnLabel is tested. A Color row that prints nothing
                    ' can therefore still pass its rotation on to a later field whose own
                    ' bpRotation matches no case.
                    If dv.Count Then
                        Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0)
                        Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                        If dv(0)("bpRotation") = "0" Then
                            rot = "0"
                        ElseIf dv(0)("bpRotation") = "90" Then
                            rot = "1"
                        ElseIf dv(0)("bpRotation") = "180" Then
                            rot = "2"
                        ElseIf dv(0)("bpRotation") = "270" Then
                            rot = "3"
                        End If
                        If (dv(0)("bpPrintOnLabel")) Then
                            ' Example: prod_color "Navy Blue" with length 4 and no prefix gives
                            ' "Navy".
                            content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("prod_color").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                            sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                        End If
                    End If
                    '----------------Category--------------------
                    dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='Category'", "")
                    ' Category uses the fixed caption "Category". The fields from Age Group on
                    ' look up a caption read from the system configuration instead.
                    If dv.Count Then
                        Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0)
                        Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                        If dv(0)("bpRotation") = "0" Then
                            rot = "0"
                        ElseIf dv(0)("bpRotation") = "90" Then
                            rot = "1"
                        ElseIf dv(0)("bpRotation") = "180" Then
                            rot = "2"
                        ElseIf dv(0)("bpRotation") = "270" Then
                            rot = "3"
                        End If
                        If (dv(0)("bpPrintOnLabel")) Then
                            ' Category reads prod_atbs2, the same source column as the configured
                            ' Packaging Type field further down.
                            content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("prod_atbs2").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                            sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                        End If
                    End If
                    '----------------Sub Category--------------------
                    dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='Sub Category'", "")
                    If dv.Count Then
                        Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0)
                        Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                        If dv(0)("bpRotation") = "0" Then
                            rot = "0"
                        ElseIf dv(0)("bpRotation") = "90" Then
                            rot = "1"
                        ElseIf dv(0)("bpRotation") = "180" Then
                            rot = "2"
                        ElseIf dv(0)("bpRotation") = "270" Then
                            rot = "3"
                        End If
                        If (dv(0)("bpPrintOnLabel")) Then
                            ' Sub Category reads prod_atbs3, the same source column as the
                            ' configured Life Type field further down.
                            content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("prod_atbs3").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                            ' Example: prod_atbs3 "Cotton" with length 3 gives "Cot", and the same
                            ' cut happens in the Life Type block when that field is configured.
                            sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                        End If
                    End If
                    '-----------------------------------------------------------------------
                    dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='Product Group'", "")
                    ' The unlabelled divider above belongs to the "Product Group" block. Its
                    ' caption is fixed, like the blocks before it.
                    If dv.Count Then
                        Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0)
                        Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                        If dv(0)("bpRotation") = "0" Then
                            rot = "0"
                        ElseIf dv(0)("bpRotation") = "90" Then
                            rot = "1"
                        ElseIf dv(0)("bpRotation") = "180" Then
                            rot = "2"
                        ElseIf dv(0)("bpRotation") = "270" Then
                            rot = "3"
                        End If
                        If (dv(0)("bpPrintOnLabel")) Then
                            ' Product Group reads prod_atbs1, the same source column as the
                            ' configured Age Group field further down.
                            content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("prod_atbs1").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                            ' Example: prefix "Grp:" with prod_atbs1 "Kids" and length 10 gives
                            ' "Grp:Kids".
                            sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                        End If
                    End If
                    '----------------Batch--------------------
                    dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='Batch'", "")
                    ' Each TmpLabels row carries its own batch_no. Two rows for the same product
                    ' with different batches therefore print as two labels with different batch
                    ' text.
                    If dv.Count Then
                        Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0)
                        Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                        If dv(0)("bpRotation") = "0" Then
                            rot = "0"
                        ElseIf dv(0)("bpRotation") = "90" Then
                            rot = "1"
                        ElseIf dv(0)("bpRotation") = "180" Then
                            rot = "2"
                        ElseIf dv(0)("bpRotation") = "270" Then
                            rot = "3"
                        End If
                        If (dv(0)("bpPrintOnLabel")) Then
                            ' batch_no is printed as stored. A DBNull batch prints an empty quoted
                            ' string while the prefix still appears.
                            content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("batch_no").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                            sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                        End If
                    End If
                    '----------------Supplier ID--------------------
                    dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='Supplier ID'", "")
                    ' The caption "Supplier ID" has a space, while the column read is Supplier_id.
                    ' This block is the only place the two are paired.
                    If dv.Count Then
                        Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0)
                        Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                        If dv(0)("bpRotation") = "0" Then
                            rot = "0"
                        ElseIf dv(0)("bpRotation") = "90" Then
                            rot = "1"
                        ElseIf dv(0)("bpRotation") = "180" Then
                            rot = "2"
                        ElseIf dv(0)("bpRotation") = "270" Then
                            rot = "3"
                        End If
                        If (dv(0)("bpPrintOnLabel")) Then
                            ' Example: Supplier_id 4521 with length 2 prints "45". The length cut
                            ' works on the digits as text, not on the number.
                            content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("Supplier_id").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                            sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                        End If
                    End If
                    '------------------------------------Discount----------------------------
                    dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='Discount'", "")
                    ' The caption and the column share the name Discount, and the value is read
                    ' from the current row of dt.
                    If dv.Count Then
                        Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0)
                        Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                        If dv(0)("bpRotation") = "0" Then
                            rot = "0"
                        ElseIf dv(0)("bpRotation") = "90" Then
                            rot = "1"
                        ElseIf dv(0)("bpRotation") = "180" Then
                            rot = "2"
                        ElseIf dv(0)("bpRotation") = "270" Then
                            rot = "3"
                        End If
                        If (dv(0)("bpPrintOnLabel")) Then
                            ' The discount is printed as stored, with no percent sign or
                            ' formatting; any symbol has to come from bpPrefix.
                            content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("Discount").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                            ' Example: prefix "Off " with a discount of 10 and length 3 gives "Off
                            ' 10".
                            sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                        End If
                    End If
                    '------------------------------------Age Group----------------------------
                    dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Age Group") & "'", "")
                    ' The field name matched above comes from GetSystemConfigurationValue("Age
                    ' Group"). The template row must therefore carry the configured caption rather
                    ' than the fixed words. The same rule holds for Packaging Type, Life Type,
                    ' Product Gender and Value Addition.
                    If dv.Count Then
                        ' If the configured caption equals a fixed caption used above, such as
                        ' "Product Group", both blocks find the same template row. Its text is
                        ' then drawn twice at the same spot.
                        Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0)
                        Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                        If dv(0)("bpRotation") = "0" Then
                            rot = "0"
                        ElseIf dv(0)("bpRotation") = "90" Then
                            rot = "1"
                        ElseIf dv(0)("bpRotation") = "180" Then
                            rot = "2"
                        ElseIf dv(0)("bpRotation") = "270" Then
                            rot = "3"
                        End If
                        If (dv(0)("bpPrintOnLabel")) Then
                            ' The Age Group field prints prod_atbs1, the column the Product Group
                            ' field also prints, so a template using both shows the same value
                            ' twice.
                            content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("prod_atbs1").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                            sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                        End If
                    End If
                    '----------------Packaging Type--------------------
                    dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Packaging Type") & "'", "")
                    ' If no template row carries the configured Packaging Type caption, this block
                    ' draws nothing, and only a Category row can show prod_atbs2.
                    If dv.Count Then
                        Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0)
                        Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                        If dv(0)("bpRotation") = "0" Then
                            rot = "0"
                        ElseIf dv(0)("bpRotation") = "90" Then
                            rot = "1"
                        ElseIf dv(0)("bpRotation") = "180" Then
                            rot = "2"
                        ElseIf dv(0)("bpRotation") = "270" Then
                            rot = "3"
                        End If
                        If (dv(0)("bpPrintOnLabel")) Then
                            ' The Packaging Type field prints prod_atbs2, the column the Category
                            ' field also prints.
                            content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("prod_atbs2").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                            sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                        End If
                    End If
                    '----------------Life Type--------------------
                    dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Life Type") & "'", "")
                    If dv.Count Then
                        Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0)
                        Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                        If dv(0)("bpRotation") = "0" Then
                            rot = "0"
                        ElseIf dv(0)("bpRotation") = "90" Then
                            rot = "1"
                        ElseIf dv(0)("bpRotation") = "180" Then
                            rot = "2"
                        ElseIf dv(0)("bpRotation") = "270" Then
                            rot = "3"
                        End If
                        If (dv(0)("bpPrintOnLabel")) Then
                            ' The Life Type field prints prod_atbs3, the column the Sub Category
                            ' field also prints.
                            content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("prod_atbs3").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                            sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                        End If
                    End If
                    '----------------Gender--------------------
                    dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Product Gender") & "'", "")
                    ' The configuration key looked up is "Product Gender", not the word Gender in
                    ' the divider above.
                    If dv.Count Then
                        Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0)
                        Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                        If dv(0)("bpRotation") = "0" Then
                            rot = "0"
                        ElseIf dv(0)("bpRotation") = "90" Then
                            rot = "1"
                        ElseIf dv(0)("bpRotation") = "180" Then
                            rot = "2"
                        ElseIf dv(0)("bpRotation") = "270" Then
                            rot = "3"
                        End If
                        If (dv(0)("bpPrintOnLabel")) Then
                            ' The configured gender field is the only one that reads prod_atbs4.
                            content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("prod_atbs4").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                            ' Example: prod_atbs4 "Unisex" with length 1 prints "U".
                            sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                        End If
                    End If
                    '------------------------------------Value Addition----------------------------
                    dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Value Addition") & "'", "")
                    If dv.Count Then
                        Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0)
                        Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                        If dv(0)("bpRotation") = "0" Then
                            rot = "0"
                        ElseIf dv(0)("bpRotation") = "90" Then
                            rot = "1"
                        ElseIf dv(0)("bpRotation") = "180" Then
                            rot = "2"
                        ElseIf dv(0)("bpRotation") = "270" Then
                            rot = "3"
                        End If
                        If (dv(0)("bpPrintOnLabel")) Then
                            ' The configured Value Addition field is the only one that reads
                            ' prod_atbs5.
                            content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("prod_atbs5").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                            ' This is the last text field of the first column. The barcode that
                            ' follows is appended after all text lines of the same printout.
                            sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                        End If
                    End If
                    '-----------------------------------------------BARCODE CODETYPES---------------------------------

                    Xpos = Math.Round(Val(dr("bpBarX")), 0)
                    ' Barcode placement comes from the layout row dr, not from the template detail
                    ' rows, so every label carries exactly one barcode at a fixed place.
                    Ypos = Math.Round(Val(dr("bpBarY")), 0)
                    ' Same degree-to-code mapping as the text fields. An unmatched bpBarRotation
                    ' keeps the rotation of the last text field drawn.
                    If dr("bpBarRotation") = "0" Then
                        ' bpBarRotation is read from dr, so every barcode in the job gets the same
                        ' rotation code, e.g. "90" becomes 1 in all columns.
                        rot = "0"
                    ElseIf dr("bpBarRotation") = "90" Then
                        rot = "1"
                    ElseIf dr("bpBarRotation") = "180" Then
                        rot = "2"
                    ElseIf dr("bpBarRotation") = "270" Then
                        rot = "3"
                    End If
                    ' prod_code is sent unchanged between quotes, so its characters must suit the
                    ' chosen symbology. EAN-13 and EAN-8 accept digits only.
                    content = """" & dt.Rows(i)("prod_code") & """"
                    ' The EPL symbology codes used are 0 for "3" (Code 39), 1 for "1" (Code 128,
                    ' automatic subset), 2 for "E30" (EAN-13) and 3 for "E80" (EAN-8). Any other
                    ' bpBarType draws no barcode, and the label still prints. After the code come
                    ' the narrow and wide bar widths, the bar height in dots, and bpBarReadable
                    ' for the human-readable line.
                    If dr("bpBarType") = 0 Then
                        ' Worked example: bpBarX "15", bpBarY "100", rotation "0", narrow 2, wide
                        ' 5, height 50, readable "B" and prod_code 12345 give
                        ' B15,100,0,3,2,5,50,B,"12345". bpBarReadable is written as stored, so it
                        ' must hold the letter EPL expects there.
                        sb.AppendLine("B" & Xpos & "," & Ypos & "," & rot & ",3," & dr("bpBarNarrow") & "," & dr("bpBarWide") & "," & dr("bpBarHeight") & "," & dr("bpBarReadable") & "," & content)
                    ElseIf dr("bpBarType") = 1 Then
                        ' All four branches send the same narrow, wide, height and readable
                        ' values. Only the symbology code between the rotation and the narrow
                        ' width differs.
                        sb.AppendLine("B" & Xpos & "," & Ypos & "," & rot & ",1," & dr("bpBarNarrow") & "," & dr("bpBarWide") & "," & dr("bpBarHeight") & "," & dr("bpBarReadable") & "," & content)
                    ElseIf dr("bpBarType") = 2 Then
                        sb.AppendLine("B" & Xpos & "," & Ypos & "," & rot & ",E30," & dr("bpBarNarrow") & "," & dr("bpBarWide") & "," & dr("bpBarHeight") & "," & dr("bpBarReadable") & "," & content)
                    ElseIf dr("bpBarType") = 3 Then
                        sb.AppendLine("B" & Xpos & "," & Ypos & "," & rot & ",E80," & dr("bpBarNarrow") & "," & dr("bpBarWide") & "," & dr("bpBarHeight") & "," & dr("bpBarReadable") & "," & content)
                    End If
                    '-----------------------------------------------------Column wise FOR MULTIPLE COLUMN SETTING--------------------------------
                    If dr("bpColumn") = 1 Then
                        ' One-column layout: each table row is printed by itself before the next
                        ' pass clears the buffer.
                        sb.AppendLine("P1")
                    Else
                        'Second Colmn when bpcolumn=2
                        i = i + 1
                        ' i has just moved to the row for the second column. When no row is left,
                        ' the printout is issued with only its first column drawn and the loop
                        ' ends, so the table is never read past its last row.
                        If i > dt.Rows.Count - 1 Then
                            sb.AppendLine("P1")
                            Exit For
                        End If
                        '----------------Company Name--------------------
                        dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='Company'", "")
                        ' Trace with 4 rows and bpColumn 2: the first pass draws row 0, moves i to
                        ' 1 and draws row 1. Next raises i to 2 and the second pass draws rows 2
                        ' and 3. Next then makes i 4 and the loop ends after two full printouts.
                        If dv.Count Then
                            ' In the second column every template position moves right by
                            ' bpXDistance dots. The shift is added after Math.Round and is not
                            ' rounded itself, so x stays a whole number only while bpXDistance is
                            ' whole. For example, x 20 with distance 270 lands at 290.
                            Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0) + Microsoft.VisualBasic.Val(dr("bpXDistance"))
                            Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                            ' rot is shared across columns too. A second-column field with an
                            ' unmatched rotation takes the last code set, which can be the first
                            ' column's barcode rotation.
                            If dv(0)("bpRotation") = "0" Then
                                rot = "0"
                            ElseIf dv(0)("bpRotation") = "90" Then
                                rot = "1"
                            ElseIf dv(0)("bpRotation") = "180" Then
                                rot = "2"
                            ElseIf dv(0)("bpRotation") = "270" Then
                                rot = "3"
                            End If
                            If (dv(0)("bpPrintOnLabel")) Then
                                ' i now points at the next table row, so this column prints the
                                ' next product with the first column's template positions shifted
                                ' right.
                                content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("Company").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                                sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                            End If
                        End If
                        '-------------------Name----------------------------------
                        dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='Product Name'", "")
                        If dv.Count Then
                            ' Val returns 0 for an empty or non-numeric bpXDistance, so the second
                            ' column is then drawn on top of the first at the same x.
                            Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0) + Microsoft.VisualBasic.Val(dr("bpXDistance"))
                            Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                            If dv(0)("bpRotation") = "0" Then
                                rot = "0"
                            ElseIf dv(0)("bpRotation") = "90" Then
                                rot = "1"
                            ElseIf dv(0)("bpRotation") = "180" Then
                                rot = "2"
                            ElseIf dv(0)("bpRotation") = "270" Then
                                rot = "3"
                            End If
                            If (dv(0)("bpPrintOnLabel")) Then
                                ' Example: a name at x 25 with bpXDistance 300 is drawn at x 325.
                                ' The text is the advanced row's prod_name, cut to the same length
                                ' as in the first column.
                                content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("prod_name").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                                sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                            End If
                        End If
                        '----------------Price--------------------
                        dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='Product Price'", "")
                        If dv.Count Then
                            ' bpXDistance is read and converted again for every field, but it
                            ' comes from dr, so all fields of one column move by the same amount.
                            Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0) + Microsoft.VisualBasic.Val(dr("bpXDistance"))
                            Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                            If dv(0)("bpRotation") = "0" Then
                                rot = "0"
                            ElseIf dv(0)("bpRotation") = "90" Then
                                rot = "1"
                            ElseIf dv(0)("bpRotation") = "180" Then
                                rot = "2"
                            ElseIf dv(0)("bpRotation") = "270" Then
                                rot = "3"
                            End If
                            If (dv(0)("bpPrintOnLabel")) Then
                                content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("prod_price").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                                sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                            End If
                        End If
                        '----------------Size--------------------
                        dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='Size'", "")
                        If dv.Count Then
                            Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0) + Microsoft.VisualBasic.Val(dr("bpXDistance"))
                            Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                            If dv(0)("bpRotation") = "0" Then
                                rot = "0"
                            ElseIf dv(0)("bpRotation") = "90" Then
                                rot = "1"
                            ElseIf dv(0)("bpRotation") = "180" Then
                                rot = "2"
                            ElseIf dv(0)("bpRotation") = "270" Then
                                rot = "3"
                            End If

                            If (dv(0)("bpPrintOnLabel")) Then
                                content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("prod_size").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                                sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                            End If
                        End If
                        '----------------Color--------------------
                        dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='Color'", "")
                        If dv.Count Then
                            Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0) + Microsoft.VisualBasic.Val(dr("bpXDistance"))
                            Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                            If dv(0)("bpRotation") = "0" Then
                                rot = "0"
                            ElseIf dv(0)("bpRotation") = "90" Then
                                rot = "1"
                            ElseIf dv(0)("bpRotation") = "180" Then
                                rot = "2"
                            ElseIf dv(0)("bpRotation") = "270" Then
                                rot = "3"
                            End If
                            If (dv(0)("bpPrintOnLabel")) Then
                                content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("prod_color").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                                sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                            End If
                        End If
                        '----------------Category--------------------
                        dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='Category'", "")
                        If dv.Count Then
                            Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0) + Microsoft.VisualBasic.Val(dr("bpXDistance"))
                            Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                            If dv(0)("bpRotation") = "0" Then
                                rot = "0"
                            ElseIf dv(0)("bpRotation") = "90" Then
                                rot = "1"
                            ElseIf dv(0)("bpRotation") = "180" Then
                                rot = "2"
                            ElseIf dv(0)("bpRotation") = "270" Then
                                rot = "3"
                            End If
                            If (dv(0)("bpPrintOnLabel")) Then
                                content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("prod_atbs2").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                                sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                            End If
                        End If
                        '----------------Sub Category--------------------
                        dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='Sub Category'", "")
                        If dv.Count Then
                            Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0) + Microsoft.VisualBasic.Val(dr("bpXDistance"))
                            Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                            If dv(0)("bpRotation") = "0" Then
                                rot = "0"
                            ElseIf dv(0)("bpRotation") = "90" Then
                                rot = "1"
                            ElseIf dv(0)("bpRotation") = "180" Then
                                rot = "2"
                            ElseIf dv(0)("bpRotation") = "270" Then
                                rot = "3"
                            End If
                            If (dv(0)("bpPrintOnLabel")) Then
                                content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("prod_atbs3").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                                sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                            End If
                        End If
                        '-----------------------------------------------------------------------
                        dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='Product Group'", "")
                        If dv.Count Then
                            Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0) + Microsoft.VisualBasic.Val(dr("bpXDistance"))
                            Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                            If dv(0)("bpRotation") = "0" Then
                                rot = "0"
                            ElseIf dv(0)("bpRotation") = "90" Then
                                rot = "1"
                            ElseIf dv(0)("bpRotation") = "180" Then
                                rot = "2"
                            ElseIf dv(0)("bpRotation") = "270" Then
                                rot = "3"
                            End If
                            If (dv(0)("bpPrintOnLabel")) Then
                                content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("prod_atbs1").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                                sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                            End If
                        End If
                        '----------------Batch--------------------
                        dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='Batch'", "")
                        If dv.Count Then
                            ' Each column reads batch_no from its own row, so side-by-side labels
                            ' in one printout can show different batches.
                            Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0) + Microsoft.VisualBasic.Val(dr("bpXDistance"))
                            Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                            If dv(0)("bpRotation") = "0" Then
                                rot = "0"
                            ElseIf dv(0)("bpRotation") = "90" Then
                                rot = "1"
                            ElseIf dv(0)("bpRotation") = "180" Then
                                rot = "2"
                            ElseIf dv(0)("bpRotation") = "270" Then
                                rot = "3"
                            End If
                            If (dv(0)("bpPrintOnLabel")) Then
                                content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("batch_no").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                                sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                            End If
                        End If
                        '----------------Supplier ID--------------------
                        dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='Supplier ID'", "")
                        If dv.Count Then
                            Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0) + Microsoft.VisualBasic.Val(dr("bpXDistance"))
                            Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                            If dv(0)("bpRotation") = "0" Then
                                rot = "0"
                            ElseIf dv(0)("bpRotation") = "90" Then
                                rot = "1"
                            ElseIf dv(0)("bpRotation") = "180" Then
                                rot = "2"
                            ElseIf dv(0)("bpRotation") = "270" Then
                                rot = "3"
                            End If
                            If (dv(0)("bpPrintOnLabel")) Then
                                content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("Supplier_id").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                                sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                            End If
                        End If
                        '------------------------------------Discount----------------------------
                        dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='Discount'", "")
                        If dv.Count Then
                            ' The Discount row, font and length are those of the first column.
                            ' Only x and the source row differ, so a discount hidden by
                            ' bpPrintOnLabel stays hidden in every column.
                            Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0) + Microsoft.VisualBasic.Val(dr("bpXDistance"))
                            Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                            If dv(0)("bpRotation") = "0" Then
                                rot = "0"
                            ElseIf dv(0)("bpRotation") = "90" Then
                                rot = "1"
                            ElseIf dv(0)("bpRotation") = "180" Then
                                rot = "2"
                            ElseIf dv(0)("bpRotation") = "270" Then
                                rot = "3"
                            End If
                            If (dv(0)("bpPrintOnLabel")) Then
                                content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("Discount").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                                sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                            End If
                        End If
                        '------------------------------------Age Group----------------------------
                        dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Age Group") & "'", "")
                        If dv.Count Then
                            ' GetSystemConfigurationValue is called again here for the second
                            ' column, so the caption is looked up once per column on every pass.
                            Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0) + Microsoft.VisualBasic.Val(dr("bpXDistance"))
                            Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                            If dv(0)("bpRotation") = "0" Then
                                rot = "0"
                            ElseIf dv(0)("bpRotation") = "90" Then
                                rot = "1"
                            ElseIf dv(0)("bpRotation") = "180" Then
                                rot = "2"
                            ElseIf dv(0)("bpRotation") = "270" Then
                                rot = "3"
                            End If
                            If (dv(0)("bpPrintOnLabel")) Then
                                content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("prod_atbs1").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                                sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                            End If
                        End If
                        '----------------Packaging Type--------------------
                        dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Packaging Type") & "'", "")
                        If dv.Count Then
                            Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0) + Microsoft.VisualBasic.Val(dr("bpXDistance"))
                            Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                            If dv(0)("bpRotation") = "0" Then
                                rot = "0"
                            ElseIf dv(0)("bpRotation") = "90" Then
                                rot = "1"
                            ElseIf dv(0)("bpRotation") = "180" Then
                                rot = "2"
                            ElseIf dv(0)("bpRotation") = "270" Then
                                rot = "3"
                            End If
                            If (dv(0)("bpPrintOnLabel")) Then
                                content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("prod_atbs2").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                                sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                            End If
                        End If
                        '----------------Life Type--------------------
                        dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Life Type") & "'", "")
                        If dv.Count Then
                            Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0) + Microsoft.VisualBasic.Val(dr("bpXDistance"))
                            Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                            If dv(0)("bpRotation") = "0" Then
                                rot = "0"
                            ElseIf dv(0)("bpRotation") = "90" Then
                                rot = "1"
                            ElseIf dv(0)("bpRotation") = "180" Then
                                rot = "2"
                            ElseIf dv(0)("bpRotation") = "270" Then
                                rot = "3"
                            End If
                            If (dv(0)("bpPrintOnLabel")) Then
                                content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("prod_atbs3").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                                sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                            End If
                        End If
                        '----------------Gender--------------------
                        dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Product Gender") & "'", "")
                        If dv.Count Then
                            Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0) + Microsoft.VisualBasic.Val(dr("bpXDistance"))
                            Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                            If dv(0)("bpRotation") = "0" Then
                                rot = "0"
                            ElseIf dv(0)("bpRotation") = "90" Then
                                rot = "1"
                            ElseIf dv(0)("bpRotation") = "180" Then
                                rot = "2"
                            ElseIf dv(0)("bpRotation") = "270" Then
                                rot = "3"
                            End If
                            If (dv(0)("bpPrintOnLabel")) Then
                                content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("prod_atbs4").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                                sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                            End If
                        End If
                        '------------------------------------Value Addition----------------------------
                        dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Value Addition") & "'", "")
                        If dv.Count Then
                            Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0) + Microsoft.VisualBasic.Val(dr("bpXDistance"))
                            Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                            If dv(0)("bpRotation") = "0" Then
                                rot = "0"
                            ElseIf dv(0)("bpRotation") = "90" Then
                                rot = "1"
                            ElseIf dv(0)("bpRotation") = "180" Then
                                rot = "2"
                            ElseIf dv(0)("bpRotation") = "270" Then
                                rot = "3"
                            End If
                            If (dv(0)("bpPrintOnLabel")) Then
                                content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("prod_atbs5").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                                sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                            End If
                        End If
                        '--------------------------------------Barcode Vertical Second Column-------------------------------------

                        Xpos = Math.Round(Val(dr("bpBarX")) + Microsoft.VisualBasic.Val(dr("bpXDistance")), 0)
                        ' For the barcode, the distance is added before rounding, unlike the text
                        ' fields. bpBarX 15.4 with distance 270 gives 285.4, which rounds to 285.
                        Ypos = Math.Round(Val(dr("bpBarY")), 0)

                        ' The rotation comes from dr, as in the first column. Unless bpBarRotation
                        ' is unmatched, this barcode gets the same code as the first column's.
                        If dr("bpBarRotation") = "0" Then
                            rot = "0"
                        ElseIf dr("bpBarRotation") = "90" Then
                            rot = "1"
                        ElseIf dr("bpBarRotation") = "180" Then
                            rot = "2"
                        ElseIf dr("bpBarRotation") = "270" Then
                            rot = "3"
                        End If
                        ' The second-column barcode encodes the advanced row's product code,
                        ' matching the text drawn beside it.
                        content = """" & dt.Rows(i)("prod_code") & """"
                        ' Example: bpBarX 15 with bpXDistance 300 puts this barcode at x 315,
                        ' beside the first column's barcode at 15, at the same y and with the same
                        ' symbology.
                        If dr("bpBarType") = 0 Then
                            sb.AppendLine("B" & Xpos & "," & Ypos & "," & rot & ",3," & dr("bpBarNarrow") & "," & dr("bpBarWide") & "," & dr("bpBarHeight") & "," & dr("bpBarReadable") & "," & content)
                        ElseIf dr("bpBarType") = 1 Then
                            sb.AppendLine("B" & Xpos & "," & Ypos & "," & rot & ",1," & dr("bpBarNarrow") & "," & dr("bpBarWide") & "," & dr("bpBarHeight") & "," & dr("bpBarReadable") & "," & content)
                        ElseIf dr("bpBarType") = 2 Then
                            sb.AppendLine("B" & Xpos & "," & Ypos & "," & rot & ",E30," & dr("bpBarNarrow") & "," & dr("bpBarWide") & "," & dr("bpBarHeight") & "," & dr("bpBarReadable") & "," & content)
                        ElseIf dr("bpBarType") = 3 Then
                            sb.AppendLine("B" & Xpos & "," & Ypos & "," & rot & ",E80," & dr("bpBarNarrow") & "," & dr("bpBarWide") & "," & dr("bpBarHeight") & "," & dr("bpBarReadable") & "," & content)
                        End If

                        'Three
                        If dr("bpColumn") = 2 Then
                            ' Two-column layout prints here, once both labels are drawn into the
                            ' same image.
                            sb.AppendLine("P1")
                        Else
                            'Third Colmn when bpcolumn=3
                            i = i + 1
                            ' Same guard for the third column. With 5 rows and bpColumn=3, the
                            ' first pass holds rows 0, 1 and 2. The second holds rows 3 and 4,
                            ' then i reaches 5 here and that printout goes out with two columns.
                            If i > dt.Rows.Count - 1 Then
                                sb.AppendLine("P1")
                                Exit For
                            End If
                            '----------------Company Name--------------------
                            dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='Company'", "")
                            ' Trace with 6 rows and bpColumn 3: the first pass draws rows 0, 1 and
                            ' 2, and Next moves i to 3. The second pass draws rows 3, 4 and 5,
                            ' then Next makes i 6 and the loop ends with two full printouts.
                            If dv.Count Then
                                ' The multiplication binds before the addition, so the third
                                ' column sits two distances to the right. For example, x 20 with
                                ' distance 270 lands at 560.
                                Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0) + Microsoft.VisualBasic.Val(dr("bpXDistance")) * 2
                                Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                                If dv(0)("bpRotation") = "0" Then
                                    rot = "0"
                                ElseIf dv(0)("bpRotation") = "90" Then
                                    rot = "1"
                                ElseIf dv(0)("bpRotation") = "180" Then
                                    rot = "2"
                                ElseIf dv(0)("bpRotation") = "270" Then
                                    rot = "3"
                                End If
                                If (dv(0)("bpPrintOnLabel")) Then
                                    ' i has advanced a second time, so the third column prints the
                                    ' third product of this printout.
                                    content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("Company").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                                    sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                                End If
                            End If
                            '-------------------Name----------------------------------
                            dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='Product Name'", "")
                            If dv.Count Then
                                ' Doubling can turn a fractional distance whole. For example, x 20
                                ' with bpXDistance 270.5 gives 20 + 541 = 561.
                                Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0) + Microsoft.VisualBasic.Val(dr("bpXDistance")) * 2
                                Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                                If dv(0)("bpRotation") = "0" Then
                                    rot = "0"
                                ElseIf dv(0)("bpRotation") = "90" Then
                                    rot = "1"
                                ElseIf dv(0)("bpRotation") = "180" Then
                                    rot = "2"
                                ElseIf dv(0)("bpRotation") = "270" Then
                                    rot = "3"
                                End If
                                If (dv(0)("bpPrintOnLabel")) Then
                                    ' The third column prints the same template fields as the
                                    ' first two, using the twice-advanced row's prod_name.
                                    content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("prod_name").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                                    sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                                End If
                            End If
                            '----------------Price--------------------
                            dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='Product Price'", "")
                            If dv.Count Then
                                Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0) + Microsoft.VisualBasic.Val(dr("bpXDistance")) * 2
                                Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                                If dv(0)("bpRotation") = "0" Then
                                    rot = "0"
                                ElseIf dv(0)("bpRotation") = "90" Then
                                    rot = "1"
                                ElseIf dv(0)("bpRotation") = "180" Then
                                    rot = "2"
                                ElseIf dv(0)("bpRotation") = "270" Then
                                    rot = "3"
                                End If
                                If (dv(0)("bpPrintOnLabel")) Then
                                    content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("prod_price").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                                    sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                                End If
                            End If
                            '----------------Size--------------------
                            dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='Size'", "")
                            If dv.Count Then
                                Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0) + Microsoft.VisualBasic.Val(dr("bpXDistance")) * 2
                                Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                                If dv(0)("bpRotation") = "0" Then
                                    rot = "0"
                                ElseIf dv(0)("bpRotation") = "90" Then
                                    rot = "1"
                                ElseIf dv(0)("bpRotation") = "180" Then
                                    rot = "2"
                                ElseIf dv(0)("bpRotation") = "270" Then
                                    rot = "3"
                                End If
                                If (dv(0)("bpPrintOnLabel")) Then
                                    content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("prod_size").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                                    sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                                End If
                            End If
                            '----------------Color--------------------
                            dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='Color'", "")
                            If dv.Count Then
                                Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0) + Microsoft.VisualBasic.Val(dr("bpXDistance")) * 2
                                Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                                If dv(0)("bpRotation") = "0" Then
                                    rot = "0"
                                ElseIf dv(0)("bpRotation") = "90" Then
                                    rot = "1"
                                ElseIf dv(0)("bpRotation") = "180" Then
                                    rot = "2"
                                ElseIf dv(0)("bpRotation") = "270" Then
                                    rot = "3"
                                End If
                                If (dv(0)("bpPrintOnLabel")) Then
                                    content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("prod_color").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                                    sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                                End If
                            End If
                            '----------------Category--------------------
                            dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='Category'", "")
                            If dv.Count Then
                                Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0) + Microsoft.VisualBasic.Val(dr("bpXDistance")) * 2
                                Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                                If dv(0)("bpRotation") = "0" Then
                                    rot = "0"
                                ElseIf dv(0)("bpRotation") = "90" Then
                                    rot = "1"
                                ElseIf dv(0)("bpRotation") = "180" Then
                                    rot = "2"
                                ElseIf dv(0)("bpRotation") = "270" Then
                                    rot = "3"
                                End If
                                If (dv(0)("bpPrintOnLabel")) Then
                                    content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("prod_atbs2").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                                    sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                                End If
                            End If
                            '----------------Sub Category--------------------
                            dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='Sub Category'", "")
                            If dv.Count Then
                                Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0) + Microsoft.VisualBasic.Val(dr("bpXDistance")) * 2
                                Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                                If dv(0)("bpRotation") = "0" Then
                                    rot = "0"
                                ElseIf dv(0)("bpRotation") = "90" Then
                                    rot = "1"
                                ElseIf dv(0)("bpRotation") = "180" Then
                                    rot = "2"
                                ElseIf dv(0)("bpRotation") = "270" Then
                                    rot = "3"
                                End If
                                If (dv(0)("bpPrintOnLabel")) Then
                                    content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("prod_atbs3").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                                    sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                                End If
                            End If
                            '-----------------------------------------------------------------------
                            dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='Product Group'", "")
                            If dv.Count Then
                                Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0) + Microsoft.VisualBasic.Val(dr("bpXDistance")) * 2
                                Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                                If dv(0)("bpRotation") = "0" Then
                                    rot = "0"
                                ElseIf dv(0)("bpRotation") = "90" Then
                                    rot = "1"
                                ElseIf dv(0)("bpRotation") = "180" Then
                                    rot = "2"
                                ElseIf dv(0)("bpRotation") = "270" Then
                                    rot = "3"
                                End If
                                If (dv(0)("bpPrintOnLabel")) Then
                                    content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("prod_atbs1").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                                    sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                                End If
                            End If
                            '----------------Batch--------------------
                            dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='Batch'", "")
                            ' As in the second column, the third column's batch text comes from
                            ' its own row, not from the first row of the printout.
                            If dv.Count Then
                                Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0) + Microsoft.VisualBasic.Val(dr("bpXDistance")) * 2
                                Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                                If dv(0)("bpRotation") = "0" Then
                                    rot = "0"
                                ElseIf dv(0)("bpRotation") = "90" Then
                                    rot = "1"
                                ElseIf dv(0)("bpRotation") = "180" Then
                                    rot = "2"
                                ElseIf dv(0)("bpRotation") = "270" Then
                                    rot = "3"
                                End If
                                If (dv(0)("bpPrintOnLabel")) Then
                                    content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("batch_no").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                                    sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                                End If
                            End If
                            '----------------Supplier ID--------------------
                            dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='Supplier ID'", "")
                            If dv.Count Then
                                Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0) + Microsoft.VisualBasic.Val(dr("bpXDistance")) * 2
                                Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                                If dv(0)("bpRotation") = "0" Then
                                    rot = "0"
                                ElseIf dv(0)("bpRotation") = "90" Then
                                    rot = "1"
                                ElseIf dv(0)("bpRotation") = "180" Then
                                    rot = "2"
                                ElseIf dv(0)("bpRotation") = "270" Then
                                    rot = "3"
                                End If
                                If (dv(0)("bpPrintOnLabel")) Then
                                    content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("Supplier_id").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                                    sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                                End If
                            End If
                            '------------------------------------Discount----------------------------
                            dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='Discount'", "")
                            If dv.Count Then
                                Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0) + Microsoft.VisualBasic.Val(dr("bpXDistance")) * 2
                                Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                                If dv(0)("bpRotation") = "0" Then
                                    rot = "0"
                                ElseIf dv(0)("bpRotation") = "90" Then
                                    rot = "1"
                                ElseIf dv(0)("bpRotation") = "180" Then
                                    rot = "2"
                                ElseIf dv(0)("bpRotation") = "270" Then
                                    rot = "3"
                                End If
                                If (dv(0)("bpPrintOnLabel")) Then
                                    content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("Discount").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                                    sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                                End If
                            End If
                            '------------------------------------Age Group----------------------------
                            dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Age Group") & "'", "")
                            If dv.Count Then
                                ' The configured Age Group caption is looked up a third time on
                                ' this pass, for the third column.
                                Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0) + Microsoft.VisualBasic.Val(dr("bpXDistance")) * 2
                                Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                                If dv(0)("bpRotation") = "0" Then
                                    rot = "0"
                                ElseIf dv(0)("bpRotation") = "90" Then
                                    rot = "1"
                                ElseIf dv(0)("bpRotation") = "180" Then
                                    rot = "2"
                                ElseIf dv(0)("bpRotation") = "270" Then
                                    rot = "3"
                                End If
                                If (dv(0)("bpPrintOnLabel")) Then
                                    content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("prod_atbs1").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                                    sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                                End If
                            End If
                            '----------------Packaging Type--------------------
                            dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Packaging Type") & "'", "")
                            If dv.Count Then
                                Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0) + Microsoft.VisualBasic.Val(dr("bpXDistance")) * 2
                                Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                                If dv(0)("bpRotation") = "0" Then
                                    rot = "0"
                                ElseIf dv(0)("bpRotation") = "90" Then
                                    rot = "1"
                                ElseIf dv(0)("bpRotation") = "180" Then
                                    rot = "2"
                                ElseIf dv(0)("bpRotation") = "270" Then
                                    rot = "3"
                                End If
                                If (dv(0)("bpPrintOnLabel")) Then
                                    content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("prod_atbs2").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                                    sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                                End If
                            End If
                            '----------------Life Type--------------------
                            dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Life Type") & "'", "")
                            If dv.Count Then
                                Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0) + Microsoft.VisualBasic.Val(dr("bpXDistance")) * 2
                                Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                                If dv(0)("bpRotation") = "0" Then
                                    rot = "0"
                                ElseIf dv(0)("bpRotation") = "90" Then
                                    rot = "1"
                                ElseIf dv(0)("bpRotation") = "180" Then
                                    rot = "2"
                                ElseIf dv(0)("bpRotation") = "270" Then
                                    rot = "3"
                                End If
                                If (dv(0)("bpPrintOnLabel")) Then
                                    content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("prod_atbs3").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                                    sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                                End If
                            End If
                            '----------------Gender--------------------
                            dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Product Gender") & "'", "")
                            If dv.Count Then
                                Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0) + Microsoft.VisualBasic.Val(dr("bpXDistance")) * 2
                                Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                                If dv(0)("bpRotation") = "0" Then
                                    rot = "0"
                                ElseIf dv(0)("bpRotation") = "90" Then
                                    rot = "1"
                                ElseIf dv(0)("bpRotation") = "180" Then
                                    rot = "2"
                                ElseIf dv(0)("bpRotation") = "270" Then
                                    rot = "3"
                                End If
                                If (dv(0)("bpPrintOnLabel")) Then
                                    content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("prod_atbs4").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                                    sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                                End If
                            End If
                            '------------------------------------Value Addition----------------------------
                            dv = Utility.Utility.GetFilterDataFromDataTable(dtTemplate, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Value Addition") & "'", "")
                            If dv.Count Then
                                Xpos = Math.Round(Val(dv(0)("bpXPosition")), 0) + Microsoft.VisualBasic.Val(dr("bpXDistance")) * 2
                                Ypos = Math.Round(Val(dv(0)("bpYPosition")), 0)
                                If dv(0)("bpRotation") = "0" Then
                                    rot = "0"
                                ElseIf dv(0)("bpRotation") = "90" Then
                                    rot = "1"
                                ElseIf dv(0)("bpRotation") = "180" Then
                                    rot = "2"
                                ElseIf dv(0)("bpRotation") = "270" Then
                                    rot = "3"
                                End If
                                If (dv(0)("bpPrintOnLabel")) Then
                                    content = """" & dv(0)("bpPrefix") & Microsoft.VisualBasic.Left(dt.Rows(i)("prod_atbs5").ToString(), CInt(dv(0)("bpFieldLength"))) & """"
                                    sb.AppendLine("A" & Xpos & "," & Ypos & "," & rot & "," & dv(0)("bpFont").ToString.Trim & "," & dv(0)("bpFontWidth") & "," & dv(0)("bpFontHeight") & "," & "N" & "," & content)
                                End If
                            End If
                            '--------------------------------------Barcode Vertical Third Column-------------------------------------
                            Xpos = Math.Round(Val(dr("bpBarX")) + Microsoft.VisualBasic.Val(dr("bpXDistance")) * 2, 0)
                            Ypos = Math.Round(Val(dr("bpBarY")), 0)
                            If dr("bpBarRotation") = "0" Then
                                rot = "0"
                            ElseIf dr("bpBarRotation") = "90" Then
                                rot = "1"
                            ElseIf dr("bpBarRotation") = "180" Then
                                rot = "2"
                            ElseIf dr("bpBarRotation") = "270" Then
                                rot = "3"
                            End If
                            ' The third-column barcode encodes the same row as the third column's
                            ' text fields.
                            content = """" & dt.Rows(i)("prod_code") & """"
                            ' All three columns use the same bpBarType, so one printout never
                            ' mixes symbologies.
                            If dr("bpBarType") = 0 Then
                                sb.AppendLine("B" & Xpos & "," & Ypos & "," & rot & ",3," & dr("bpBarNarrow") & "," & dr("bpBarWide") & "," & dr("bpBarHeight") & "," & dr("bpBarReadable") & "," & content)
                            ElseIf dr("bpBarType") = 1 Then
                                sb.AppendLine("B" & Xpos & "," & Ypos & "," & rot & ",1," & dr("bpBarNarrow") & "," & dr("bpBarWide") & "," & dr("bpBarHeight") & "," & dr("bpBarReadable") & "," & content)
                            ElseIf dr("bpBarType") = 2 Then
                                sb.AppendLine("B" & Xpos & "," & Ypos & "," & rot & ",E30," & dr("bpBarNarrow") & "," & dr("bpBarWide") & "," & dr("bpBarHeight") & "," & dr("bpBarReadable") & "," & content)
                            ElseIf dr("bpBarType") = 3 Then
                                sb.AppendLine("B" & Xpos & "," & Ypos & "," & rot & ",E80," & dr("bpBarNarrow") & "," & dr("bpBarWide") & "," & dr("bpBarHeight") & "," & dr("bpBarReadable") & "," & content)
                            End If
                            '-----------------------------------------------------Column wise FOR MULTIPLE COLUMN SETTING--------------------------------
                            If dr("bpColumn") = 3 Then
                                ' Only bpColumn=3 ends its printout here. A bpColumn other than 1,
                                ' 2 or 3 also runs all three column branches and reaches this
                                ' point, but gets no P1. The N at the start of the next pass then
                                ' clears what was drawn.
                                sb.AppendLine("P1")
                            End If
                        End If
                    End If
                Next
            End If
            'Write to Bar.txt file
            If sb.ToString() <> "" Then
                ' When TmpLabels is empty, sb stays empty, nothing is written or sent, and the
                ' previous C:\Bar.txt is left as it was.
                Dim SW As StreamWriter
                ' The StreamWriter(String) constructor creates or overwrites the file, so both
                ' branches start from an empty C:\Bar.txt and the previous job is replaced. The
                ' default encoding is UTF-8, so characters outside ASCII go out as several bytes
                ' each.
                If Not File.Exists("C:\Bar.txt") Then
                    ' C:\Bar.txt is a fixed path at the drive root, so the user running the
                    ' program must be able to write there. An exception from the constructor
                    ' leaves through the Catch before any batch is written.
                    SW = New StreamWriter("C:\Bar.txt")
                Else
                    SW = New StreamWriter("C:\Bar.txt")
                    SW.Write("")
                End If
                ' The whole job goes out in one Write. For a one-column job with two rows, the
                ' file holds two blocks, each N, q, Q, the A lines, one B line and P1.
                SW.Write(sb.ToString())
                ' Setting AutoFlush to true also flushes whatever Write has buffered. Close below
                ' would flush it in any case.
                SW.AutoFlush = True
                ' Close flushes the writer and releases C:\Bar.txt before the batch that copies it
                ' is started.
                SW.Close()
                ' A port that starts with \\ is treated as a printer share. It is mapped to LPT4
                ' only for the copy and unmapped afterwards. Any other value prints to LPT1, and
                ' the stored port text is then not used at all.
                If Microsoft.VisualBasic.Left(CStr(dr("bpPrinterPort")), 2) = "\" & "\" Then
                    ' The port text is written into a batch file. There, & | < > and ^ are cmd
                    ' operators and a CR or LF would begin another command, so a port containing
                    ' any of them is refused before the batch is built. C:\Bar.txt has already
                    ' been written by then. The exception leaves through the Catch below to the
                    ' caller.
                    If CStr(dr("bpPrinterPort")).IndexOfAny(New Char() {"&"c, "|"c, "<"c, ">"c, "^"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then
                        Throw New ArgumentException("Invalid printer port.")
                    End If
                    ' runbar.bat lives in the application folder and is rewritten on every print,
                    ' so that folder must be writable by the user running the program.
                    If Not File.Exists(Application.StartupPath & "\runbar.bat") Then
                        ' runbar.bat has a fixed name in the executable's folder, so all copies of
                        ' the program started from that folder use the same batch file.
                        SW = New StreamWriter(Application.StartupPath & "\runbar.bat")
                    Else
                        SW = New StreamWriter(Application.StartupPath & "\runbar.bat")
                        SW.Write("")
                    End If
                    ' The EPL job is already on disk, so sb can be replaced here to build the
                    ' batch text.
                    sb = New StringBuilder
                    ' The three lines run in order. cmd goes on to the next line even when one
                    ' fails, so the LPT4 mapping is removed after a failed copy as well.
                    sb.AppendLine("net use LPT4: " & dr("bpPrinterPort"))
                    ' Example: port \\server\labels first makes the batch run net use LPT4:
                    ' \\server\labels. This line then sends C:\Bar.txt through that mapping.
                    sb.AppendLine("Copy C:\Bar.txt LPT4:")
                    ' If LPT4 was already mapped before the batch ran, the first net use fails
                    ' because the device name is in use. The copy then goes to the older mapping,
                    ' and this line removes that mapping.
                    sb.AppendLine("net use LPT4: " & "/Delete")
                    ' For port \\server\labels the file holds three lines: net use LPT4:
                    ' \\server\labels, then Copy C:\Bar.txt LPT4:, then net use LPT4: /Delete.
                    SW.Write(sb.ToString())
                    SW.AutoFlush = True
                    ' Closing before Shell makes the complete batch text available on disk when
                    ' cmd starts reading it.
                    SW.Close()
                    ' Shell waits for the batch to end, in a minimized window, so a second print
                    ' cannot rewrite C:\Bar.txt or runbar.bat while this copy still uses them.
                    ' Nothing from net use or copy comes back to this method, so a port that
                    ' cannot be reached raises no exception here.
                    Shell(Application.StartupPath & "\runbar.bat", AppWinStyle.MinimizedFocus, True)
                Else
                    ' Ports such as LPT1, COM1 or an empty text reach this branch. A DBNull port
                    ' never gets this far, because CStr on DBNull.Value throws in the test above
                    ' and the Catch passes that on.
                    If Not File.Exists(Application.StartupPath & "\runbar.bat") Then
                        SW = New StreamWriter(Application.StartupPath & "\runbar.bat")
                    Else
                        SW = New StreamWriter(Application.StartupPath & "\runbar.bat")
                        SW.Write("")
                    End If
                    ' sb is replaced again, since the EPL job is already in C:\Bar.txt.
                    sb = New StringBuilder
                    ' Local printing always goes to LPT1 whatever bpPrinterPort holds.
                    sb.AppendLine("Copy C:\Bar.txt LPT1")
                    ' The batch holds the single line Copy C:\Bar.txt LPT1. No mapping is made or
                    ' removed, so whatever LPT1 stands for on this machine receives the job.
                    SW.Write(sb.ToString())
                    SW.AutoFlush = True
                    ' Closed before Shell so the batch is complete when cmd reads it.
                    SW.Close()
                    ' Shell is given no timeout, so it waits without limit and the calling thread
                    ' stays blocked until cmd exits, as in the share branch.
                    Shell(Application.StartupPath & "\runbar.bat", AppWinStyle.MinimizedFocus, True)
                End If
            End If
        Catch ex As Exception
            ' No error is handled in this method; every exception, including the refused port,
            ' reaches the caller.
            Throw ex
        End Try
    End Sub

#End Region

End Class
