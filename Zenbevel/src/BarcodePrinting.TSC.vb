Partial Public Class BarcodePrinting
#Region "Print Label"

   ''' <summary>
   ''' Prints every row queued in TmpLabels using the template header row dr. The header holds the
   ''' printer port, label size, column count, column spacing and barcode settings. Field positions,
   ''' fonts and lengths come from the template's detail rows in tblBarcodePrinterTemplateDetail.
   ''' </summary>
   Private Sub TSCBarcodePrinting(ByVal dr As DataRow)
      ' Set once the first openport call of the run returns. The Catch checks it, so a failure
      ' before any port was opened, such as while reading TmpLabels or the template detail, does
      ' not call closeport.
      Dim blnPortOpen As Boolean = False
      ' Everything from reading the queue to the last printlabel runs inside this Try, so a
      ' failure at any step, including a failed conversion of a template value, reaches the same
      ' Catch.
      Try
         ' strSql is reused: first for the queue query, then for the template detail query.
         Dim strSql As String
         ' dt holds the whole queue for the run and is read by index i. The template header row dr
         ' is read for every printed row but never changed.
         Dim dt As DataTable
         ' dv is reassigned for every field lookup, so it holds only the latest match and must be
         ' refreshed before each field is read.
         Dim dv As DataView
         ' ls_x and ls_y are Strings. In the first column they get the stored text. In the second
         ' and third columns they get a numeric sum from Val, which Visual Basic turns back into
         ' text, so 20 plus 320 is passed on as "340".
         Dim ls_x As String
         Dim ls_y As String

         ' Rows are printed in pk_id order. That order also decides which queued rows share a
         ' printed row and which column each one lands in.
         strSql = "SELECT * FROM TmpLabels ORDER BY pk_id"
         ' A new DALReports is created for each of the two queries in this method.
         Dim DALReports As New DALReports
         ' A TmpLabels column is read only when a template field that uses it is printed, and
         ' prod_code whenever bpBarType is 0 to 3. If that column is missing from this result, the
         ' lookup raises an error.
         dt = DALReports.GetDataTable(strSql)
         ' With no queued rows, the template detail is never read and the printer port is never
         ' opened.
         If dt.Rows.Count > 0 Then
            ' Val keeps only the leading number of bpID, so the query gets a numeric id. An id
            ' with no leading digits becomes 0.
            strSql = "SELECT * from tblBarcodePrinterTemplateDetail WHERE bpID=" & Val(dr("bpID").ToString)
            ' The detail rows are loaded once here and filtered again for every field of every
            ' label.
            Dim DALReportsDtl As New DALReports
            ' dtDetail stays the same for the whole run. Every field lookup below filters this one
            ' table instead of going back to the database.
            Dim dtDetail As DataTable = DALReportsDtl.GetDataTable(strSql)

            ' The loop counter is also advanced inside the body, once for the second column and
            ' once for the third. So one pass can use up to bpColumn queued rows, and Next then
            ' moves to the first row of the next printed row. With three columns and 7 queued
            ' rows, passes start at rows 0, 3 and 6. The last pass prints row 6 alone and leaves
            ' the other two columns blank.
            For i As Integer = 0 To dt.Rows.Count - 1
               ' Each printed row runs one full cycle: open the port, set the label size, clear
               ' the buffer, draw, print and close. Every branch that prints also closes the port
               ' before the next row opens it again.
               Dim strPortNo As String = dr("bpPrinterPort")
               ' The port name comes from the template header, so every printed row in a run goes
               ' to the same port. A null bpPrinterPort cannot be converted to String and raises
               ' an error before openport is reached.
               openport(strPortNo)
               ' Set only after openport returns. If openport itself fails, the flag keeps its
               ' earlier value.
               blnPortOpen = True
               ' Only label width and height come from the template. The other setup values are
               ' fixed and are the same for every template.
               setup(dr("bpLabelWidth").ToString, dr("bpLabelHeight").ToString, "3", "10", "0", "3.04", "0")
               ' Clearing after setup and before any field is drawn makes each printed row start
               ' without the previous row's drawing.
               clearbuffer()
               ' Each field is found by its bpLabelField caption, and only the first matching
               ' detail row is used. A duplicate caption in a template is ignored. A field with no
               ' detail row, or with bpPrintOnLabel off, is left off the label.
               dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Company'", "")
               ' dv.Count is the number of detail rows with this caption. 0 means the template has
               ' no Company field.
               If dv.Count > 0 Then
                  ' x and y are passed to the printer as text, exactly as stored in the template.
                  ls_x = dv(0).Item("bpXPosition")
                  ls_y = dv(0).Item("bpYPosition")
                  ' The flag is used directly as a condition. A null flag cannot be converted to
                  ' Boolean and raises an error that ends the run.
                  If dv(0).Item("bpPrintOnLabel") Then
                     ' The printed text is bpPrefix followed by the data cut to bpFieldLength
                     ' characters; the prefix is not counted in that length. For prefix "Rs " and
                     ' length 5, a price of "1250.00" prints as "Rs 1250.". A length of 0 prints
                     ' only the prefix. A null data value also prints only the prefix, because
                     ' DBNull.ToString gives an empty string.
                     printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("Company").ToString, Val(dv(0).Item("bpFieldLength"))))
                  End If
               End If

               ' Each field block below follows the Company pattern: find the caption, read x and
               ' y as stored, check bpPrintOnLabel, then print the prefix and the cut data. Only
               ' the caption and the TmpLabels column change. Product Name prints prod_name.
               dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Product Name'", "")
               If dv.Count > 0 Then
                  ls_x = dv(0).Item("bpXPosition")
                  ls_y = dv(0).Item("bpYPosition")
                  If dv(0).Item("bpPrintOnLabel") Then
                     ' A name longer than bpFieldLength is clipped. With length 10, "Cotton Shirt
                     ' Blue" prints as "Cotton Shi".
                     printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("prod_name").ToString, Val(dv(0).Item("bpFieldLength"))))
                  End If
               End If

               ' Product Price prints prod_Price.
               dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Product Price'", "")
               If dv.Count > 0 Then
                  ls_x = dv(0).Item("bpXPosition")
                  ls_y = dv(0).Item("bpYPosition")
                  If dv(0).Item("bpPrintOnLabel") Then
                     ' The price is printed as its stored text. A bpFieldLength shorter than the
                     ' value cuts off trailing digits or decimals.
                     printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("prod_Price").ToString, Val(dv(0).Item("bpFieldLength"))))
                  End If
               End If

               ' Size prints prod_size.
               dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Size'", "")
               If dv.Count > 0 Then
                  ls_x = dv(0).Item("bpXPosition")
                  ls_y = dv(0).Item("bpYPosition")
                  If dv(0).Item("bpPrintOnLabel") Then
                     ' A size of "XL" with bpFieldLength 1 prints only "X", so the length must
                     ' cover the longest value that should print whole.
                     printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("prod_size").ToString, Val(dv(0).Item("bpFieldLength"))))
                  End If
               End If

               ' Color prints prod_color.
               dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Color'", "")
               If dv.Count > 0 Then
                  ls_x = dv(0).Item("bpXPosition")
                  ls_y = dv(0).Item("bpYPosition")
                  If dv(0).Item("bpPrintOnLabel") Then
                     printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("prod_color").ToString, Val(dv(0).Item("bpFieldLength"))))
                  End If
               End If

               ' Category prints prod_atbs2, the same column that the Packaging Type caption
               ' prints further down.
               dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Category'", "")
               If dv.Count > 0 Then
                  ls_x = dv(0).Item("bpXPosition")
                  ls_y = dv(0).Item("bpYPosition")
                  If dv(0).Item("bpPrintOnLabel") Then
                     printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("prod_atbs2").ToString, Val(dv(0).Item("bpFieldLength"))))
                  End If
               End If

               ' Sub Category prints prod_atbs3, the same column that the Life Type caption
               ' prints.
               dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Sub Category'", "")
               If dv.Count > 0 Then
                  ls_x = dv(0).Item("bpXPosition")
                  ls_y = dv(0).Item("bpYPosition")
                  If dv(0).Item("bpPrintOnLabel") Then
                     printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("prod_atbs3").ToString, Val(dv(0).Item("bpFieldLength"))))
                  End If
               End If

               ' Product Group prints prod_atbs1, the same column that the Age Group caption
               ' prints. A template with both captions prints that value twice, each at its own
               ' caption's position.
               dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Product Group'", "")
               If dv.Count > 0 Then
                  ls_x = dv(0).Item("bpXPosition")
                  ls_y = dv(0).Item("bpYPosition")
                  If dv(0).Item("bpPrintOnLabel") Then
                     printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("prod_atbs1").ToString, Val(dv(0).Item("bpFieldLength"))))
                  End If
               End If

               ' This caption is read from system configuration. A template detail row matches
               ' only when its bpLabelField equals the configured text. The five configured
               ' captions print prod_atbs1 to prod_atbs5 in order. The first three share columns
               ' with Product Group, Category and Sub Category.
               dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Age Group") & "'", "")
               ' A configured caption that matches no detail row leaves this field off. If Age
               ' Group is configured as "Product Group", that detail row matches both lookups and
               ' prod_atbs1 is drawn twice at the same place.
               If dv.Count > 0 Then
                  ls_x = dv(0).Item("bpXPosition")
                  ls_y = dv(0).Item("bpYPosition")
                  If dv(0).Item("bpPrintOnLabel") Then
                     printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("prod_atbs1").ToString, Val(dv(0).Item("bpFieldLength"))))
                  End If
               End If

               ' Packaging Type prints prod_atbs2. GetSystemConfigurationValue is called afresh
               ' for each lookup; this method keeps no copy of the captions between labels.
               dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Packaging Type") & "'", "")
               If dv.Count > 0 Then
                  ls_x = dv(0).Item("bpXPosition")
                  ls_y = dv(0).Item("bpYPosition")
                  If dv(0).Item("bpPrintOnLabel") Then
                     printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("prod_atbs2").ToString, Val(dv(0).Item("bpFieldLength"))))
                  End If
               End If

               ' Life Type prints prod_atbs3.
               dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Life Type") & "'", "")
               If dv.Count > 0 Then
                  ls_x = dv(0).Item("bpXPosition")
                  ls_y = dv(0).Item("bpYPosition")
                  If dv(0).Item("bpPrintOnLabel") Then
                     printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("prod_atbs3").ToString, Val(dv(0).Item("bpFieldLength"))))
                  End If
               End If

               ' Product Gender prints prod_atbs4, and no fixed caption reads this column.
               dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Product Gender") & "'", "")
               If dv.Count > 0 Then
                  ls_x = dv(0).Item("bpXPosition")
                  ls_y = dv(0).Item("bpYPosition")
                  If dv(0).Item("bpPrintOnLabel") Then
                     printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("prod_atbs4").ToString, Val(dv(0).Item("bpFieldLength"))))
                  End If
               End If

               ' Value Addition prints prod_atbs5 and is the only field that reads it.
               dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Value Addition") & "'", "")
               If dv.Count > 0 Then
                  ls_x = dv(0).Item("bpXPosition")
                  ls_y = dv(0).Item("bpYPosition")
                  If dv(0).Item("bpPrintOnLabel") Then
                     printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("prod_atbs5").ToString, Val(dv(0).Item("bpFieldLength"))))
                  End If
               End If

               ' Batch prints batch_no.
               dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Batch'", "")
               If dv.Count > 0 Then
                  ls_x = dv(0).Item("bpXPosition")
                  ls_y = dv(0).Item("bpYPosition")
                  If dv(0).Item("bpPrintOnLabel") Then
                     ' With prefix "B:" and bpFieldLength 6, a batch_no of "LOT55781" prints as
                     ' "B:LOT557".
                     printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("batch_no").ToString, Val(dv(0).Item("bpFieldLength"))))
                  End If
               End If

               ' Supplier ID prints Supplier_id.
               dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Supplier ID'", "")
               If dv.Count > 0 Then
                  ls_x = dv(0).Item("bpXPosition")
                  ls_y = dv(0).Item("bpYPosition")
                  If dv(0).Item("bpPrintOnLabel") Then
                     ' With bpFieldLength 4, a Supplier_id of 10025 prints as its first four
                     ' characters, "1002".
                     printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("Supplier_id").ToString, Val(dv(0).Item("bpFieldLength"))))
                  End If
               End If

               ' Discount prints the Discount column as its stored text, cut like the other
               ' fields.
               dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Discount'", "")
               If dv.Count > 0 Then
                  ls_x = dv(0).Item("bpXPosition")
                  ls_y = dv(0).Item("bpYPosition")
                  If dv(0).Item("bpPrintOnLabel") Then
                     ' With prefix "Off " and bpFieldLength 3, a Discount of 15 prints as "Off
                     ' 15", because Left never pads a shorter value.
                     printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("Discount").ToString, Val(dv(0).Item("bpFieldLength"))))
                  End If
               End If

               ' bpBarType picks the barcode type sent to the printer: 0 sends "39", 1 "128", 2
               ' "EAN13", 3 "EAN8". Any other value prints the label without a barcode. The same
               ' choice is repeated for the second and third columns, and all three must be
               ' changed together.
               If dr("bpBarType") = 0 Then
                  ' The barcode position is read from the header (bpBarX, bpBarY), not from a
                  ' detail row. There is no bpPrintOnLabel switch for it, so it is drawn whenever
                  ' bpBarType is 0 to 3.
                  ls_x = dr("bpBarX")
                  ls_y = dr("bpBarY")
                  Const e_bar_no As String = "39"
                  ' Height, readability, rotation and bar widths come from the template header.
                  ' Every label and column in a run uses the same barcode settings.
                  Dim e_h As String = dr("bpBarHeight")
                  ' Each of these header values is converted to String as it is assigned. A null
                  ' bpBarHeight, bpBarReadable, bpBarRotation, bpBarNarrow or bpBarWide raises an
                  ' error that ends the run.
                  Dim e_r As String = dr("bpBarReadable")
                  Dim e_rev As String = dr("bpBarRotation")
                  Dim e_nar As String = dr("bpBarNarrow")
                  Dim e_wid As String = dr("bpBarWide")
                  ' The barcode always encodes prod_code. A null prod_code cannot be converted to
                  ' String and raises an error that ends the run. EAN-13 and EAN-8 carry digits
                  ' only, so those types need a numeric code.
                  Dim hubcode As String = dt.Rows(i).Item("prod_code")
                  ' The arguments go in the order x, y, type, height, readable, rotation, narrow,
                  ' wide and data. The four branches differ only in the type text.
                  barcode(ls_x, ls_y, e_bar_no, e_h, e_r, e_rev, e_nar, e_wid, hubcode)
               ElseIf dr("bpBarType") = 1 Then
                  ' This branch repeats the first one with only the type text changed, to "128".
                  ls_x = dr("bpBarX")
                  ls_y = dr("bpBarY")
                  Const e_bar_no As String = "128"
                  Dim e_h As String = dr("bpBarHeight")
                  Dim e_r As String = dr("bpBarReadable")
                  Dim e_rev As String = dr("bpBarRotation")
                  Dim e_nar As String = dr("bpBarNarrow")
                  Dim e_wid As String = dr("bpBarWide")
                  Dim hubcode As String = dt.Rows(i).Item("prod_code")
                  barcode(ls_x, ls_y, e_bar_no, e_h, e_r, e_rev, e_nar, e_wid, hubcode)
               ElseIf dr("bpBarType") = 2 Then
                  ' Type "EAN13". Nothing here checks the length or the digits of prod_code before
                  ' it is sent.
                  ls_x = dr("bpBarX")
                  ls_y = dr("bpBarY")
                  Const e_bar_no As String = "EAN13"
                  Dim e_h As String = dr("bpBarHeight")
                  Dim e_r As String = dr("bpBarReadable")
                  Dim e_rev As String = dr("bpBarRotation")
                  Dim e_nar As String = dr("bpBarNarrow")
                  Dim e_wid As String = dr("bpBarWide")
                  Dim hubcode As String = dt.Rows(i).Item("prod_code")
                  barcode(ls_x, ls_y, e_bar_no, e_h, e_r, e_rev, e_nar, e_wid, hubcode)
               ElseIf dr("bpBarType") = 3 Then
                  ' Type "EAN8", with the same header settings. prod_code is sent as read, with no
                  ' check of its length.
                  ls_x = dr("bpBarX")
                  ls_y = dr("bpBarY")
                  Const e_bar_no As String = "EAN8"
                  Dim e_h As String = dr("bpBarHeight")
                  Dim e_r As String = dr("bpBarReadable")
                  Dim e_rev As String = dr("bpBarRotation")
                  Dim e_nar As String = dr("bpBarNarrow")
                  Dim e_wid As String = dr("bpBarWide")
                  Dim hubcode As String = dt.Rows(i).Item("prod_code")
                  barcode(ls_x, ls_y, e_bar_no, e_h, e_r, e_rev, e_nar, e_wid, hubcode)
               End If

               ' With one column, each label is printed on its own. Any other bpColumn value goes
               ' on to fill a second column.
               If dr("bpColumn") = 1 Then
                  ' printlabel gets the same two constant values at every print point in this
                  ' method, so all printed rows use the same print settings.
                  Const ls_font As String = "1"
                  Const ln_font_height As String = "1"
                  printlabel(ls_font, ln_font_height)
                  ' This close pairs with the openport at the top of this pass. The next pass
                  ' reopens the port before drawing.
                  closeport()
               Else
                  ' Takes the next queued row for the second column. Everything drawn below reads
                  ' dt.Rows(i) with this new index, so the first column's data is not reused.
                  i = i + 1
                  ' When the queue runs out mid-row, the row is printed with only the columns
                  ' already drawn and the loop ends. No field data is sent for the empty columns.
                  If i > dt.Rows.Count - 1 Then
                     ' Reached when the last queued row was used in the first column. With two
                     ' columns and 3 queued rows, the second pass starts at row 2, i becomes 3,
                     ' and the row prints with only its left label.
                     Const ls_font As String = "1"
                     Const ln_font_height As String = "1"
                     printlabel(ls_font, ln_font_height)
                     closeport()
                     ' Exit For is needed: without it, the lines below would read dt.Rows(3) in
                     ' that example, past the end of the queue, and raise an error.
                     Exit For
                  End If

                  ' The second and third columns repeat the full field list. A field added to one
                  ' column must be added to all three to keep the columns alike.
                  dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Company'", "")
                  If dv.Count > 0 Then
                     ' The second column reuses the first column's layout, shifted right by
                     ' bpXDistance with y unchanged. With bpXPosition 20 and bpXDistance 320, the
                     ' field is drawn at x 340. Val makes this a numeric sum; without it, + on two
                     ' text values would join them into "20320".
                     ls_x = Val(dv(0).Item("bpXPosition")) + Val(dr("bpXDistance"))
                     ' y is the template value passed through Val, so the second column's field
                     ' sits at the same height as in the first.
                     ls_y = Val(dv(0).Item("bpYPosition"))
                     If dv(0).Item("bpPrintOnLabel") Then
                        ' dt.Rows(i) is now the second queued row of this printed row.
                        printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("Company").ToString, Val(dv(0).Item("bpFieldLength"))))
                     End If
                  End If

                  ' The remaining fields of the second column use the same captions and TmpLabels
                  ' columns as the first, each shifted by bpXDistance.
                  dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Product Name'", "")
                  If dv.Count > 0 Then
                     ' Val(bpXDistance) is read afresh for each field. A bpXDistance with no
                     ' leading digits gives 0, so the second column would be drawn on top of the
                     ' first.
                     ls_x = Val(dv(0).Item("bpXPosition")) + Val(dr("bpXDistance"))
                     ls_y = Val(dv(0).Item("bpYPosition"))
                     If dv(0).Item("bpPrintOnLabel") Then
                        printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("prod_name").ToString, Val(dv(0).Item("bpFieldLength"))))
                     End If
                  End If

                  dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Product Price'", "")
                  If dv.Count > 0 Then
                     ' With bpXPosition 40 and bpXDistance 300, the price is drawn at x 340 in
                     ' this column.
                     ls_x = Val(dv(0).Item("bpXPosition")) + Val(dr("bpXDistance"))
                     ls_y = Val(dv(0).Item("bpYPosition"))
                     If dv(0).Item("bpPrintOnLabel") Then
                        printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("prod_Price").ToString, Val(dv(0).Item("bpFieldLength"))))
                     End If
                  End If

                  dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Size'", "")
                  If dv.Count > 0 Then
                     ls_x = Val(dv(0).Item("bpXPosition")) + Val(dr("bpXDistance"))
                     ls_y = Val(dv(0).Item("bpYPosition"))
                     If dv(0).Item("bpPrintOnLabel") Then
                        printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("prod_size").ToString, Val(dv(0).Item("bpFieldLength"))))
                     End If
                  End If

                  dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Color'", "")
                  If dv.Count > 0 Then
                     ls_x = Val(dv(0).Item("bpXPosition")) + Val(dr("bpXDistance"))
                     ls_y = Val(dv(0).Item("bpYPosition"))
                     If dv(0).Item("bpPrintOnLabel") Then
                        printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("prod_color").ToString, Val(dv(0).Item("bpFieldLength"))))
                     End If
                  End If

                  dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Category'", "")
                  If dv.Count > 0 Then
                     ls_x = Val(dv(0).Item("bpXPosition")) + Val(dr("bpXDistance"))
                     ' For this field y is passed as the stored text, not through Val. For a
                     ' whole-number position such as 60, both give the same text "60".
                     ls_y = dv(0).Item("bpYPosition")
                     If dv(0).Item("bpPrintOnLabel") Then
                        printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("prod_atbs2").ToString, Val(dv(0).Item("bpFieldLength"))))
                     End If
                  End If

                  dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Sub Category'", "")
                  If dv.Count > 0 Then
                     ls_x = Val(dv(0).Item("bpXPosition")) + Val(dr("bpXDistance"))
                     ls_y = dv(0).Item("bpYPosition")
                     If dv(0).Item("bpPrintOnLabel") Then
                        printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("prod_atbs3").ToString, Val(dv(0).Item("bpFieldLength"))))
                     End If
                  End If

                  dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Product Group'", "")
                  If dv.Count > 0 Then
                     ls_x = Val(dv(0).Item("bpXPosition")) + Val(dr("bpXDistance"))
                     ls_y = dv(0).Item("bpYPosition")
                     If dv(0).Item("bpPrintOnLabel") Then
                        printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("prod_atbs1").ToString, Val(dv(0).Item("bpFieldLength"))))
                     End If
                  End If

                  ' The configured captions are looked up again for this column, and the second
                  ' column prints the same attribute columns as the first.
                  dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Age Group") & "'", "")
                  If dv.Count > 0 Then
                     ' With bpXPosition 15 and bpXDistance 300, this field is drawn at x 315.
                     ls_x = Val(dv(0).Item("bpXPosition")) + Val(dr("bpXDistance"))
                     ls_y = Val(dv(0).Item("bpYPosition"))
                     If dv(0).Item("bpPrintOnLabel") Then
                        printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("prod_atbs1").ToString, Val(dv(0).Item("bpFieldLength"))))
                     End If
                  End If

                  dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Packaging Type") & "'", "")
                  If dv.Count > 0 Then
                     ls_x = Val(dv(0).Item("bpXPosition")) + Val(dr("bpXDistance"))
                     ls_y = Val(dv(0).Item("bpYPosition"))
                     If dv(0).Item("bpPrintOnLabel") Then
                        printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("prod_atbs2").ToString, Val(dv(0).Item("bpFieldLength"))))
                     End If
                  End If

                  dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Life Type") & "'", "")
                  If dv.Count > 0 Then
                     ls_x = Val(dv(0).Item("bpXPosition")) + Val(dr("bpXDistance"))
                     ls_y = Val(dv(0).Item("bpYPosition"))
                     If dv(0).Item("bpPrintOnLabel") Then
                        printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("prod_atbs3").ToString, Val(dv(0).Item("bpFieldLength"))))
                     End If
                  End If

                  dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Product Gender") & "'", "")
                  If dv.Count > 0 Then
                     ls_x = Val(dv(0).Item("bpXPosition")) + Val(dr("bpXDistance"))
                     ls_y = Val(dv(0).Item("bpYPosition"))
                     If dv(0).Item("bpPrintOnLabel") Then
                        printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("prod_atbs4").ToString, Val(dv(0).Item("bpFieldLength"))))
                     End If
                  End If

                  dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Value Addition") & "'", "")
                  If dv.Count > 0 Then
                     ls_x = Val(dv(0).Item("bpXPosition")) + Val(dr("bpXDistance"))
                     ls_y = Val(dv(0).Item("bpYPosition"))
                     If dv(0).Item("bpPrintOnLabel") Then
                        printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("prod_atbs5").ToString, Val(dv(0).Item("bpFieldLength"))))
                     End If
                  End If

                  dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Batch'", "")
                  If dv.Count > 0 Then
                     ls_x = Val(dv(0).Item("bpXPosition")) + Val(dr("bpXDistance"))
                     ls_y = Val(dv(0).Item("bpYPosition"))
                     If dv(0).Item("bpPrintOnLabel") Then
                        printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("batch_no").ToString, Val(dv(0).Item("bpFieldLength"))))
                     End If
                  End If

                  dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Supplier ID'", "")
                  If dv.Count > 0 Then
                     ls_x = Val(dv(0).Item("bpXPosition")) + Val(dr("bpXDistance"))
                     ls_y = Val(dv(0).Item("bpYPosition"))
                     If dv(0).Item("bpPrintOnLabel") Then
                        printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("Supplier_id").ToString, Val(dv(0).Item("bpFieldLength"))))
                     End If
                  End If

                  dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Discount'", "")
                  If dv.Count > 0 Then
                     ls_x = Val(dv(0).Item("bpXPosition")) + Val(dr("bpXDistance"))
                     ls_y = Val(dv(0).Item("bpYPosition"))
                     If dv(0).Item("bpPrintOnLabel") Then
                        printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("Discount").ToString, Val(dv(0).Item("bpFieldLength"))))
                     End If
                  End If

                  ' The second column's barcode follows the same bpBarType choice as the first, so
                  ' both labels in a printed row carry the same barcode type.
                  If dr("bpBarType") = 0 Then
                     ' The barcode moves by the same bpXDistance as the text fields, so it stays
                     ' in line with its own label. Its y position is not shifted.
                     ls_x = Val(dr("bpBarX")) + Val(dr("bpXDistance"))
                     ' y is the header value as stored, so the barcode sits at the same height in
                     ' every column.
                     ls_y = dr("bpBarY")
                     Const e_bar_no As String = "39"
                     Dim e_h As String = dr("bpBarHeight")
                     Dim e_r As String = dr("bpBarReadable")
                     Dim e_rev As String = dr("bpBarRotation")
                     Dim e_nar As String = dr("bpBarNarrow")
                     Dim e_wid As String = dr("bpBarWide")
                     ' prod_code comes from the second queued row, so each label's barcode matches
                     ' its own text fields.
                     Dim hubcode As String = dt.Rows(i).Item("prod_code")
                     barcode(ls_x, ls_y, e_bar_no, e_h, e_r, e_rev, e_nar, e_wid, hubcode)
                  ElseIf dr("bpBarType") = 1 Then
                     ' With bpBarX 30 and bpXDistance 320, the second barcode starts at x 350.
                     ls_x = Val(dr("bpBarX")) + Val(dr("bpXDistance"))
                     ls_y = dr("bpBarY")
                     Const e_bar_no As String = "128"
                     Dim e_h As String = dr("bpBarHeight")
                     Dim e_r As String = dr("bpBarReadable")
                     Dim e_rev As String = dr("bpBarRotation")
                     Dim e_nar As String = dr("bpBarNarrow")
                     Dim e_wid As String = dr("bpBarWide")
                     Dim hubcode As String = dt.Rows(i).Item("prod_code")
                     barcode(ls_x, ls_y, e_bar_no, e_h, e_r, e_rev, e_nar, e_wid, hubcode)
                  ElseIf dr("bpBarType") = 2 Then
                     ls_x = Val(dr("bpBarX")) + Val(dr("bpXDistance"))
                     ls_y = dr("bpBarY")
                     Const e_bar_no As String = "EAN13"
                     Dim e_h As String = dr("bpBarHeight")
                     Dim e_r As String = dr("bpBarReadable")
                     Dim e_rev As String = dr("bpBarRotation")
                     Dim e_nar As String = dr("bpBarNarrow")
                     Dim e_wid As String = dr("bpBarWide")
                     Dim hubcode As String = dt.Rows(i).Item("prod_code")
                     barcode(ls_x, ls_y, e_bar_no, e_h, e_r, e_rev, e_nar, e_wid, hubcode)
                  ElseIf dr("bpBarType") = 3 Then
                     ls_x = Val(dr("bpBarX")) + Val(dr("bpXDistance"))
                     ls_y = dr("bpBarY")
                     Const e_bar_no As String = "EAN8"
                     Dim e_h As String = dr("bpBarHeight")
                     Dim e_r As String = dr("bpBarReadable")
                     Dim e_rev As String = dr("bpBarRotation")
                     Dim e_nar As String = dr("bpBarNarrow")
                     Dim e_wid As String = dr("bpBarWide")
                     Dim hubcode As String = dt.Rows(i).Item("prod_code")
                     barcode(ls_x, ls_y, e_bar_no, e_h, e_r, e_rev, e_nar, e_wid, hubcode)
                  End If

                  ' bpColumn 2 prints after the second label. Any value other than 1 or 2 goes on
                  ' to fill a third column.
                  If dr("bpColumn") = 2 Then
                     ' With bpColumn 2, each printed row carries two queued rows, and the Next
                     ' that follows moves i to the first row of the next pair.
                     Const ls_font As String = "1"
                     Const ln_font_height As String = "1"
                     printlabel(ls_font, ln_font_height)
                     closeport()
                  Else
                     ' Takes the next queued row for the third column, the same way as for the
                     ' second.
                     i = i + 1
                     ' Reached when the queue ends after the second column. With three columns and
                     ' 5 queued rows, the second pass starts at row 3, uses row 4 for the second
                     ' column, and i becomes 5, so that row prints with two labels.
                     If i > dt.Rows.Count - 1 Then
                        Const ls_font As String = "1"
                        Const ln_font_height As String = "1"
                        printlabel(ls_font, ln_font_height)
                        closeport()
                        ' As in the second column, leaving the loop here stops the lines below
                        ' from reading a row past the end.
                        Exit For
                     End If

                     dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Company'", "")
                     If dv.Count > 0 Then
                        ' The third column is shifted by twice bpXDistance, which keeps the
                        ' columns evenly spaced. With bpXPosition 20 and bpXDistance 320, the
                        ' field is drawn at x 660.
                        ls_x = Val(dv(0).Item("bpXPosition")) + Val(dr("bpXDistance")) * 2
                        ' y is unchanged from the template, so all three columns draw this field
                        ' at the same height.
                        ls_y = Val(dv(0).Item("bpYPosition"))
                        If dv(0).Item("bpPrintOnLabel") Then
                           ' dt.Rows(i) is now the third queued row of this printed row.
                           printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("Company").ToString, Val(dv(0).Item("bpFieldLength"))))
                        End If
                     End If

                     ' The rest of the third column repeats the full field list with the doubled
                     ' shift.
                     dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Product Name'", "")
                     If dv.Count > 0 Then
                        ls_x = Val(dv(0).Item("bpXPosition")) + Val(dr("bpXDistance")) * 2
                        ls_y = Val(dv(0).Item("bpYPosition"))
                        If dv(0).Item("bpPrintOnLabel") Then
                           printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("prod_name").ToString, Val(dv(0).Item("bpFieldLength"))))
                        End If
                     End If

                     dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Product Price'", "")
                     If dv.Count > 0 Then
                        ls_x = Val(dv(0).Item("bpXPosition")) + Val(dr("bpXDistance")) * 2
                        ls_y = Val(dv(0).Item("bpYPosition"))
                        If dv(0).Item("bpPrintOnLabel") Then
                           printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("prod_Price").ToString, Val(dv(0).Item("bpFieldLength"))))
                        End If
                     End If

                     dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Size'", "")
                     If dv.Count > 0 Then
                        ls_x = Val(dv(0).Item("bpXPosition")) + Val(dr("bpXDistance")) * 2
                        ls_y = Val(dv(0).Item("bpYPosition"))
                        If dv(0).Item("bpPrintOnLabel") Then
                           printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("prod_size").ToString, Val(dv(0).Item("bpFieldLength"))))
                        End If
                     End If

                     dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Color'", "")
                     If dv.Count > 0 Then
                        ls_x = Val(dv(0).Item("bpXPosition")) + Val(dr("bpXDistance")) * 2
                        ls_y = Val(dv(0).Item("bpYPosition"))
                        If dv(0).Item("bpPrintOnLabel") Then
                           printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("prod_color").ToString, Val(dv(0).Item("bpFieldLength"))))
                        End If
                     End If

                     dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Category'", "")
                     If dv.Count > 0 Then
                        ls_x = Val(dv(0).Item("bpXPosition")) + Val(dr("bpXDistance")) * 2
                        ls_y = dv(0).Item("bpYPosition")
                        If dv(0).Item("bpPrintOnLabel") Then
                           printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("prod_atbs2").ToString, Val(dv(0).Item("bpFieldLength"))))
                        End If
                     End If

                     dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Sub Category'", "")
                     If dv.Count > 0 Then
                        ls_x = Val(dv(0).Item("bpXPosition")) + Val(dr("bpXDistance")) * 2
                        ls_y = dv(0).Item("bpYPosition")
                        If dv(0).Item("bpPrintOnLabel") Then
                           printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("prod_atbs3").ToString, Val(dv(0).Item("bpFieldLength"))))
                        End If
                     End If

                     dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Product Group'", "")
                     If dv.Count > 0 Then
                        ls_x = Val(dv(0).Item("bpXPosition")) + Val(dr("bpXDistance")) * 2
                        ls_y = dv(0).Item("bpYPosition")
                        If dv(0).Item("bpPrintOnLabel") Then
                           printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("prod_atbs1").ToString, Val(dv(0).Item("bpFieldLength"))))
                        End If
                     End If

                     ' The configured captions are looked up a third time for this column.
                     dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Age Group") & "'", "")
                     If dv.Count > 0 Then
                        ' With bpXPosition 15 and bpXDistance 300, this field is drawn at x 615.
                        ls_x = Val(dv(0).Item("bpXPosition")) + Val(dr("bpXDistance")) * 2
                        ls_y = Val(dv(0).Item("bpYPosition"))
                        If dv(0).Item("bpPrintOnLabel") Then
                           printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("prod_atbs1").ToString, Val(dv(0).Item("bpFieldLength"))))
                        End If
                     End If

                     dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Packaging Type") & "'", "")
                     If dv.Count > 0 Then
                        ls_x = Val(dv(0).Item("bpXPosition")) + Val(dr("bpXDistance")) * 2
                        ls_y = Val(dv(0).Item("bpYPosition"))
                        If dv(0).Item("bpPrintOnLabel") Then
                           printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("prod_atbs2").ToString, Val(dv(0).Item("bpFieldLength"))))
                        End If
                     End If

                     dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Life Type") & "'", "")
                     If dv.Count > 0 Then
                        ls_x = Val(dv(0).Item("bpXPosition")) + Val(dr("bpXDistance")) * 2
                        ls_y = Val(dv(0).Item("bpYPosition"))
                        If dv(0).Item("bpPrintOnLabel") Then
                           printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("prod_atbs3").ToString, Val(dv(0).Item("bpFieldLength"))))
                        End If
                     End If

                     dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Product Gender") & "'", "")
                     If dv.Count > 0 Then
                        ls_x = Val(dv(0).Item("bpXPosition")) + Val(dr("bpXDistance")) * 2
                        ls_y = Val(dv(0).Item("bpYPosition"))
                        If dv(0).Item("bpPrintOnLabel") Then
                           printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("prod_atbs4").ToString, Val(dv(0).Item("bpFieldLength"))))
                        End If
                     End If

                     dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Value Addition") & "'", "")
                     If dv.Count > 0 Then
                        ls_x = Val(dv(0).Item("bpXPosition")) + Val(dr("bpXDistance")) * 2
                        ls_y = Val(dv(0).Item("bpYPosition"))
                        If dv(0).Item("bpPrintOnLabel") Then
                           printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("prod_atbs5").ToString, Val(dv(0).Item("bpFieldLength"))))
                        End If
                     End If

                     dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Batch'", "")
                     If dv.Count > 0 Then
                        ls_x = Val(dv(0).Item("bpXPosition")) + Val(dr("bpXDistance")) * 2
                        ls_y = Val(dv(0).Item("bpYPosition"))
                        If dv(0).Item("bpPrintOnLabel") Then
                           printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("batch_no").ToString, Val(dv(0).Item("bpFieldLength"))))
                        End If
                     End If

                     dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Supplier ID'", "")
                     If dv.Count > 0 Then
                        ls_x = Val(dv(0).Item("bpXPosition")) + Val(dr("bpXDistance")) * 2
                        ls_y = Val(dv(0).Item("bpYPosition"))
                        If dv(0).Item("bpPrintOnLabel") Then
                           printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("Supplier_id").ToString, Val(dv(0).Item("bpFieldLength"))))
                        End If
                     End If

                     ' Discount is the last text field of the third column, as in the other two.
                     ' Only the barcode follows it.
                     dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Discount'", "")
                     If dv.Count > 0 Then
                        ls_x = Val(dv(0).Item("bpXPosition")) + Val(dr("bpXDistance")) * 2
                        ls_y = Val(dv(0).Item("bpYPosition"))
                        If dv(0).Item("bpPrintOnLabel") Then
                           printerfont(ls_x, ls_y, dv(0).Item("bpFont"), dv(0).Item("bpRotation"), dv(0).Item("bpFontWidth"), dv(0).Item("bpFontHeight"), dv(0).Item("bpPrefix") & Left(dt.Rows(i).Item("Discount").ToString, Val(dv(0).Item("bpFieldLength"))))
                        End If
                     End If

                     ' The third barcode uses the same bpBarType choice, so all three labels in a
                     ' printed row carry the same barcode type.
                     If dr("bpBarType") = 0 Then
                        ' The third-column barcode uses the same doubled shift as the text fields.
                        ls_x = Val(dr("bpBarX")) + Val(dr("bpXDistance")) * 2
                        ' The barcode's y is not shifted in any column.
                        ls_y = dr("bpBarY")
                        Const e_bar_no As String = "39"
                        Dim e_h As String = dr("bpBarHeight")
                        Dim e_r As String = dr("bpBarReadable")
                        Dim e_rev As String = dr("bpBarRotation")
                        Dim e_nar As String = dr("bpBarNarrow")
                        Dim e_wid As String = dr("bpBarWide")
                        ' prod_code of the third queued row.
                        Dim hubcode As String = dt.Rows(i).Item("prod_code")
                        barcode(ls_x, ls_y, e_bar_no, e_h, e_r, e_rev, e_nar, e_wid, hubcode)
                     ElseIf dr("bpBarType") = 1 Then
                        ' With bpBarX 30 and bpXDistance 320, the third barcode starts at x 670.
                        ls_x = Val(dr("bpBarX")) + Val(dr("bpXDistance")) * 2
                        ls_y = dr("bpBarY")
                        Const e_bar_no As String = "128"
                        Dim e_h As String = dr("bpBarHeight")
                        Dim e_r As String = dr("bpBarReadable")
                        Dim e_rev As String = dr("bpBarRotation")
                        Dim e_nar As String = dr("bpBarNarrow")
                        Dim e_wid As String = dr("bpBarWide")
                        Dim hubcode As String = dt.Rows(i).Item("prod_code")
                        barcode(ls_x, ls_y, e_bar_no, e_h, e_r, e_rev, e_nar, e_wid, hubcode)
                     ElseIf dr("bpBarType") = 2 Then
                        ls_x = Val(dr("bpBarX")) + Val(dr("bpXDistance")) * 2
                        ls_y = dr("bpBarY")
                        Const e_bar_no As String = "EAN13"
                        Dim e_h As String = dr("bpBarHeight")
                        Dim e_r As String = dr("bpBarReadable")
                        Dim e_rev As String = dr("bpBarRotation")
                        Dim e_nar As String = dr("bpBarNarrow")
                        Dim e_wid As String = dr("bpBarWide")
                        Dim hubcode As String = dt.Rows(i).Item("prod_code")
                        barcode(ls_x, ls_y, e_bar_no, e_h, e_r, e_rev, e_nar, e_wid, hubcode)
                     ElseIf dr("bpBarType") = 3 Then
                        ls_x = Val(dr("bpBarX")) + Val(dr("bpXDistance")) * 2
                        ls_y = dr("bpBarY")
                        Const e_bar_no As String = "EAN8"
                        Dim e_h As String = dr("bpBarHeight")
                        Dim e_r As String = dr("bpBarReadable")
                        Dim e_rev As String = dr("bpBarRotation")
                        Dim e_nar As String = dr("bpBarNarrow")
                        Dim e_wid As String = dr("bpBarWide")
                        Dim hubcode As String = dt.Rows(i).Item("prod_code")
                        barcode(ls_x, ls_y, e_bar_no, e_h, e_r, e_rev, e_nar, e_wid, hubcode)
                     End If

                     ' Only bpColumn 3 prints here. This ends the printed-row cycle, and Next
                     ' moves to the row after the third one used.
                     If dr("bpColumn") = 3 Then
                        ' These are the same two constants used at the one-column and two-column
                        ' print points.
                        Const ls_font As String = "1"
                        Const ln_font_height As String = "1"
                        printlabel(ls_font, ln_font_height)
                        ' After this close, Next adds 1 to i, which already points at the third
                        ' row used, so the next pass starts right after it. With 6 queued rows,
                        ' passes start at rows 0 and 3.
                        closeport()
                     End If
                  End If
               End If
            Next
         End If
      Catch ex As Exception
         ' Any failure is passed to the caller, so one bad queued row stops the remaining labels
         ' in the run.
         If blnPortOpen Then closeport()
         Throw ex
      End Try
   End Sub


#End Region

End Class
