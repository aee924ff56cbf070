Imports System.Text
Imports Utility
Imports System.IO
Partial Public Class BarcodePrinting

    ''' <summary>
    ''' Builds ZPL for every record in TmpLabels, one ^XA ... ^XZ format per row of labels across,
    ''' and places each template field and the barcode. It then writes the result to C:\Bar.txt and
    ''' copies it to the printer port through runbar.bat. The DataRow dr supplies the width, barcode
    ''' settings, across count (bpColumn), horizontal step (bpXDistance) and port. Per-field
    ''' settings come from tblBarcodePrinterTemplateDetail rows with the same bpID.
    ''' </summary>
    Private Sub ZebraZPLBarcodePrinting(ByVal dr As DataRow)
        ' dt holds every queued label record for the run and is read only by position through
        ' dt.Rows(i). loadstring holds one query text at a time. Once records are known to exist,
        ' it is reassigned to the template detail query, so after that point it no longer holds
        ' the TmpLabels text.
        Dim dt As DataTable
        Dim loadstring, horizontaloverallsize, verticaloverallsize As String
        ' This builder holds ZPL text through the loop. When the batch file is written, the
        ' variable is pointed at a fresh builder holding batch commands. After C:\Bar.txt has been
        ' written, this variable never holds label text again.
        Dim mystr_barcode As StringBuilder = Nothing
        ' Any exception goes to the caller. The file and batch are written only after the loop
        ' ends, so a failure while building leaves the previous C:\Bar.txt as it was and sends
        ' nothing.
        Try
            ' Ordering by pk_id fixes both print order and which records share a format. With
            ' bpColumn 3, records 1 to 3 go into the first format, 4 to 6 into the second, and so
            ' on.
            loadstring = "SELECT * FROM TmpLabels ORDER BY pk_id"
            ' This DALReports instance serves only the record query. The detail query below
            ' creates its own instance instead of reusing this one.
            Dim obj As New DAL.DALReports
            ' Every column read below comes from these rows, for example Company, prod_name,
            ' prod_code and Supplier_id. If TmpLabels lacks one of them, the DataRow indexer
            ' throws ArgumentException when the first label reaches that column. The exception
            ' then passes to the caller before anything is written.
            dt = obj.GetDataTable(loadstring)
            ' dv is reassigned before every field lookup. Each dv.Count test and each dv(0) read
            ' therefore refers only to the template row of the field being placed at that moment.
            Dim dv As DataView
            ' With no queued records the builder stays Nothing, and the check after the loop skips
            ' writing and printing.
            If dt.Rows.Count > 0 Then
                ' The field settings are read once here. Each label then filters this same table
                ' per field instead of querying again.
                loadstring = "SELECT * from tblBarcodePrinterTemplateDetail WHERE bpID=" & dr("bpID")
                ' objt is a second DALReports instance, used for the template detail query alone.
                Dim objt As New DAL.DALReports
                ' dtDetail is never modified for the rest of the run. Every record, and every
                ' position across a row, uses one shared set of field positions, fonts, rotations,
                ' prefixes and lengths.
                Dim dtDetail As DataTable = objt.GetDataTable(loadstring)

                ' The builder is created only when records exist, and the Nothing test after the
                ' loop relies on this.
                mystr_barcode = New StringBuilder
                verticaloverallsize = Math.Round(((dr("bpLabelHeight") * 203.2) / 72), 2)
                horizontaloverallsize = Math.Round(((dr("bpLabelWidth") * 203.2) / 72), 2)
                ' i indexes dt and is also advanced inside the body when labels are printed
                ' across, so dt.Rows(i) is always the record being laid out.
                Dim i As Integer = 0
                ' rotate is declared once and never reset, so its value carries from field to
                ' field and from one label to the next.
                Dim rotate As String
                ' topvalue and LeftValue are Strings. On the first label of a row they take the
                ' stored positions through implicit conversion. On the second and third labels
                ' LeftValue takes a Double sum, which becomes text such as 290 in the same way. A
                ' DBNull position cannot be converted to String and throws InvalidCastException.
                Dim topvalue As String
                ' LeftValue is also reused for the barcode X. After the barcode block it holds
                ' bpBarX, or bpBarX plus the column offset, rather than any field position. That
                ' value lasts until the next field lookup overwrites it.
                Dim LeftValue As String
                ' Each pass of this loop emits one ^XA ... ^XZ format. With two or three labels
                ' across, the body takes extra records itself and Next then steps past the last
                ' one used. Example with bpColumn 3 and 7 records: passes start at i = 0, 3 and 6,
                ' and the third pass prints record 6 alone before the bounds check closes it.
                For i = 0 To dt.Rows.Count - 1
                    ' ^XA opens a format. When bpColumn is 1, 2 or 3, the body appends the
                    ' matching ^XZ before this line runs again. It does so either at the bpColumn
                    ' check for that count or earlier when the records run out.
                    mystr_barcode.AppendLine("^XA")
                    ' ^PW takes the print width in dots. The width is multiplied by 8 and rounded
                    ' to a whole number, so 50 gives 400. Math.Round rounds halves to even, so
                    ' 50.0625 gives 400.5 and prints 400.
                    mystr_barcode.AppendLine("^PW" & Math.Round((dr("bpLabelWidth") * 8), 0))

                    ' Only dv(0) is used, so any further template rows with the same bpLabelField
                    ' are ignored. A field with no template row is left off the label.
                    dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Company'", "")
                    ' When the template has no Company row, nothing for Company is appended.
                    ' rotate, LeftValue and topvalue then keep whatever the previous label, field
                    ' or barcode left in them. Only a field that is found overwrites them.
                    If dv.Count > 0 Then
                        ' Positions are copied as stored. ^FO reads them as X then Y in dots from
                        ' the top-left of the format.
                        LeftValue = dv(0)("bpXPosition")
                        topvalue = (dv(0)("bpYPosition"))

                        If dv(0)("bpRotation") = "0" Then
                            rotate = "N"
                        ElseIf dv(0)("bpRotation") = "90" Then
                            rotate = "R"
                        ElseIf dv(0)("bpRotation") = "180" Then
                            rotate = "I"
                        ElseIf dv(0)("bpRotation") = "270" Then
                            rotate = "B"
                        End If
                        ' rotate is set before this check, so a field hidden by bpPrintOnLabel
                        ' still changes it, and with it the barcode orientation below.
                        If CBool(dv(0)("bpPrintOnLabel")) = True Then
                            ' Each field is three commands: ^FO sets the origin, ^A picks font,
                            ' orientation, height and width, and ^FD ... ^FS carries the text.
                            ' bpFont is joined directly to the orientation letter, so it must be a
                            ' single font name character such as 0 or A.
                            mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                            mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                            ' bpFieldLength limits only the value taken from the record. bpPrefix
                            ' is added in front and not counted, so prefix "By " with length 5 on
                            ' "Stockroom" prints "By Stock". Left returns "" for a length of 0 and
                            ' throws ArgumentException for a negative one. A DBNull value turns
                            ' into "" through ToString, so only the prefix appears. Values go into
                            ' ^FD unescaped, so a ^ or ~ in the data is read by the printer as the
                            ' start of a command.
                            mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("Company").ToString, dv(0)("bpFieldLength")) & "^FS")
                        End If

                    End If
                    ' Product Name prints prod_name.
                    dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Product Name'", "")
                    ' Product Name follows the same rules as Company: the same lookup, position,
                    ' rotation and visibility handling. Only the record column, prod_name,
                    ' differs.
                    If dv.Count > 0 Then
                        ' The position assignments run before the bpPrintOnLabel test. A template
                        ' row that exists therefore needs a convertible X and Y even when the
                        ' field is hidden, because a DBNull here throws InvalidCastException and
                        ' ends the run.
                        LeftValue = dv(0)("bpXPosition")
                        topvalue = (dv(0)("bpYPosition"))
                        If dv(0)("bpRotation") = "0" Then
                            rotate = "N"
                        ElseIf dv(0)("bpRotation") = "90" Then
                            rotate = "R"
                        ElseIf dv(0)("bpRotation") = "180" Then
                            rotate = "I"
                        ElseIf dv(0)("bpRotation") = "270" Then
                            rotate = "B"
                        End If
                        ' CBool turns a Boolean, a non-zero number or the text True into True. A
                        ' DBNull in bpPrintOnLabel throws InvalidCastException. The exception is
                        ' rethrown to the caller, so that single bad template row stops the whole
                        ' run with nothing printed.
                        If CBool(dv(0)("bpPrintOnLabel")) = True Then
                            mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                            mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                            ' Left counts characters from the start of the value. With
                            ' bpFieldLength 10, the name Cotton Shirt Large prints as Cotton Shi,
                            ' the space counting as one of the ten.
                            mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("prod_name").ToString, dv(0)("bpFieldLength")) & "^FS")
                        End If

                    End If

                    ' The price is printed through ToString with no currency formatting. A Decimal
                    ' 12.50 keeps its trailing zero and uses the current culture's decimal
                    ' separator.
                    dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Product Price'", "")
                    ' The filter matches the field name Product Price. A template row whose
                    ' bpLabelField holds some other spelling, such as Price, is never found, and
                    ' the price is then left off every label.
                    If dv.Count > 0 Then
                        LeftValue = dv(0)("bpXPosition")
                        topvalue = (dv(0)("bpYPosition"))

                        If dv(0)("bpRotation") = "0" Then
                            rotate = "N"
                        ElseIf dv(0)("bpRotation") = "90" Then
                            rotate = "R"
                        ElseIf dv(0)("bpRotation") = "180" Then
                            rotate = "I"
                        ElseIf dv(0)("bpRotation") = "270" Then
                            rotate = "B"
                        End If
                        If CBool(dv(0)("bpPrintOnLabel")) = True Then
                            mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                            mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                            ' Left cuts the formatted text, not the number. With bpFieldLength 4,
                            ' a price shown as 1250.00 prints 1250 and loses its decimals, while
                            ' length 7 prints all of 1250.00.
                            mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("prod_Price").ToString, dv(0)("bpFieldLength")) & "^FS")
                        End If

                    End If

                    ' Size prints prod_size.
                    dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Size'", "")
                    ' Size uses the same lookup, rotation and visibility rules as the fields
                    ' above, reading prod_size from record i.
                    If dv.Count > 0 Then
                        LeftValue = dv(0)("bpXPosition")
                        topvalue = (dv(0)("bpYPosition"))

                        If dv(0)("bpRotation") = "0" Then
                            rotate = "N"
                        ElseIf dv(0)("bpRotation") = "90" Then
                            rotate = "R"
                        ElseIf dv(0)("bpRotation") = "180" Then
                            rotate = "I"
                        ElseIf dv(0)("bpRotation") = "270" Then
                            rotate = "B"
                        End If
                        If CBool(dv(0)("bpPrintOnLabel")) = True Then
                            mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                            mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                            ' A bpFieldLength larger than the value, such as 10 on a size of M,
                            ' prints the whole value with no padding, because Left returns the
                            ' full string when the length exceeds it.
                            mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("prod_size").ToString, dv(0)("bpFieldLength")) & "^FS")
                        End If

                    End If

                    'Colour
                    dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Color'", "")
                    ' Color prints prod_color.
                    If dv.Count > 0 Then
                        ' The filter for this field uses the spelling Color. A template row named
                        ' with another spelling is not matched, and prod_color then never prints.
                        LeftValue = dv(0)("bpXPosition")
                        topvalue = (dv(0)("bpYPosition"))

                        If dv(0)("bpRotation") = "0" Then
                            rotate = "N"
                        ElseIf dv(0)("bpRotation") = "90" Then
                            rotate = "R"
                        ElseIf dv(0)("bpRotation") = "180" Then
                            rotate = "I"
                        ElseIf dv(0)("bpRotation") = "270" Then
                            rotate = "B"
                        End If
                        If CBool(dv(0)("bpPrintOnLabel")) = True Then
                            mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                            mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                            ' Like every text field, the color value goes on its own ^FD line. The
                            ' ^FS that ends it closes this field before the next ^FO starts.
                            mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("prod_color").ToString, dv(0)("bpFieldLength")) & "^FS")
                        End If

                    End If

                    'Category
                    dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Category'", "")
                    ' Category prints prod_atbs2, which the configured Packaging Type field below
                    ' also prints.
                    If dv.Count > 0 Then
                        ' Category sets its own coordinates from its template row. If the
                        ' configured Packaging Type row also exists and is printed, the same
                        ' prod_atbs2 text appears twice on the label, once at each field's
                        ' position and in each field's orientation.
                        LeftValue = dv(0)("bpXPosition")
                        topvalue = (dv(0)("bpYPosition"))

                        If dv(0)("bpRotation") = "0" Then
                            rotate = "N"
                        ElseIf dv(0)("bpRotation") = "90" Then
                            rotate = "R"
                        ElseIf dv(0)("bpRotation") = "180" Then
                            rotate = "I"
                        ElseIf dv(0)("bpRotation") = "270" Then
                            rotate = "B"
                        End If
                        If CBool(dv(0)("bpPrintOnLabel")) = True Then
                            mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                            mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                            mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("prod_atbs2").ToString, dv(0)("bpFieldLength")) & "^FS")
                        End If

                    End If

                    'Sub Category
                    dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Sub Category'", "")
                    ' Sub Category prints prod_atbs3, which the configured Life Type field below
                    ' also prints.
                    If dv.Count > 0 Then
                        ' Each field emits its own ^FO, so the order of the blocks here does not
                        ' fix where fields sit on the label. It fixes only the order of the
                        ' commands and the rotate value left for later fields and the barcode.
                        LeftValue = dv(0)("bpXPosition")
                        topvalue = (dv(0)("bpYPosition"))

                        If dv(0)("bpRotation") = "0" Then
                            rotate = "N"
                        ElseIf dv(0)("bpRotation") = "90" Then
                            rotate = "R"
                        ElseIf dv(0)("bpRotation") = "180" Then
                            rotate = "I"
                        ElseIf dv(0)("bpRotation") = "270" Then
                            rotate = "B"
                        End If
                        If CBool(dv(0)("bpPrintOnLabel")) = True Then
                            mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                            mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                            mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("prod_atbs3").ToString, dv(0)("bpFieldLength")) & "^FS")
                        End If

                    End If
                    'Product Group
                    dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Product Group'", "")
                    ' Product Group prints prod_atbs1, which the configured Age Group field below
                    ' also prints.
                    If dv.Count > 0 Then
                        ' Product Group takes position, rotation and length from its own row. It
                        ' and the configured Age Group field can therefore show the same
                        ' prod_atbs1 text in different places, directions and lengths.
                        LeftValue = dv(0)("bpXPosition")
                        topvalue = (dv(0)("bpYPosition"))

                        If dv(0)("bpRotation") = "0" Then
                            rotate = "N"
                        ElseIf dv(0)("bpRotation") = "90" Then
                            rotate = "R"
                        ElseIf dv(0)("bpRotation") = "180" Then
                            rotate = "I"
                        ElseIf dv(0)("bpRotation") = "270" Then
                            rotate = "B"
                        End If
                        If CBool(dv(0)("bpPrintOnLabel")) = True Then
                            mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                            mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                            mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("prod_atbs1").ToString, dv(0)("bpFieldLength")) & "^FS")
                        End If

                    End If

                    'Age Group
                    dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Age Group") & "'", "")
                    ' The field name to match is whatever system configuration holds under "Age
                    ' Group", so the template row must use that configured name. It prints
                    ' prod_atbs1, the same column as Product Group above.
                    If dv.Count > 0 Then
                        ' If the configured Age Group name matches no bpLabelField in this
                        ' template, the filter returns no rows and the field is left off. rotate
                        ' then stays as Product Group or an earlier field set it.
                        LeftValue = dv(0)("bpXPosition")
                        topvalue = (dv(0)("bpYPosition"))

                        If dv(0)("bpRotation") = "0" Then
                            rotate = "N"
                        ElseIf dv(0)("bpRotation") = "90" Then
                            rotate = "R"
                        ElseIf dv(0)("bpRotation") = "180" Then
                            rotate = "I"
                        ElseIf dv(0)("bpRotation") = "270" Then
                            rotate = "B"
                        End If
                        If CBool(dv(0)("bpPrintOnLabel")) = True Then
                            mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                            mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                            ' The value is cut to this row's bpFieldLength. With length 3 here and
                            ' 8 on Product Group, an age group text of Adults prints as Adu and as
                            ' Adults on the same label.
                            mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("prod_atbs1").ToString, dv(0)("bpFieldLength")) & "^FS")
                        End If

                    End If

                    'Packaging Type
                    dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Packaging Type") & "'", "")
                    ' The name to match comes from the "Packaging Type" setting. It prints
                    ' prod_atbs2, the column Category also uses.
                    If dv.Count > 0 Then
                        ' Packaging Type keeps its own position, font and rotation, even though
                        ' its value repeats the Category column.
                        LeftValue = dv(0)("bpXPosition")
                        topvalue = (dv(0)("bpYPosition"))

                        If dv(0)("bpRotation") = "0" Then
                            rotate = "N"
                        ElseIf dv(0)("bpRotation") = "90" Then
                            rotate = "R"
                        ElseIf dv(0)("bpRotation") = "180" Then
                            rotate = "I"
                        ElseIf dv(0)("bpRotation") = "270" Then
                            rotate = "B"
                        End If
                        If CBool(dv(0)("bpPrintOnLabel")) = True Then
                            mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                            mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                            mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("prod_atbs2").ToString, dv(0)("bpFieldLength")) & "^FS")
                        End If

                    End If

                    'Life Type
                    dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Life Type") & "'", "")
                    ' The name to match comes from the "Life Type" setting. It prints prod_atbs3,
                    ' the column Sub Category also uses.
                    If dv.Count > 0 Then
                        ' If the template has rows for both Packaging Type and the configured Life
                        ' Type, rotate passes through Packaging Type's letter and then this one,
                        ' in that order.
                        LeftValue = dv(0)("bpXPosition")
                        topvalue = (dv(0)("bpYPosition"))

                        If dv(0)("bpRotation") = "0" Then
                            rotate = "N"
                        ElseIf dv(0)("bpRotation") = "90" Then
                            rotate = "R"
                        ElseIf dv(0)("bpRotation") = "180" Then
                            rotate = "I"
                        ElseIf dv(0)("bpRotation") = "270" Then
                            rotate = "B"
                        End If
                        If CBool(dv(0)("bpPrintOnLabel")) = True Then
                            mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                            mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                            ' This row's bpFieldLength can differ from Sub Category's, so the same
                            ' prod_atbs3 text may appear at two different lengths on one label.
                            mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("prod_atbs3").ToString, dv(0)("bpFieldLength")) & "^FS")
                        End If

                    End If

                    'Gender
                    dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Product Gender") & "'", "")
                    ' The name to match comes from the "Product Gender" setting. It prints
                    ' prod_atbs4.
                    If dv.Count > 0 Then
                        ' Gender reads prod_atbs4, which no other field in this method reads. This
                        ' lookup is therefore the only way that column reaches the label.
                        LeftValue = dv(0)("bpXPosition")
                        topvalue = (dv(0)("bpYPosition"))

                        If dv(0)("bpRotation") = "0" Then
                            rotate = "N"
                        ElseIf dv(0)("bpRotation") = "90" Then
                            rotate = "R"
                        ElseIf dv(0)("bpRotation") = "180" Then
                            rotate = "I"
                        ElseIf dv(0)("bpRotation") = "270" Then
                            rotate = "B"
                        End If
                        If CBool(dv(0)("bpPrintOnLabel")) = True Then
                            mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                            mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                            mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("prod_atbs4").ToString, dv(0)("bpFieldLength")) & "^FS")
                        End If

                    End If

                    'Value Addition
                    dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Value Addition") & "'", "")
                    ' The name to match comes from the "Value Addition" setting. It prints
                    ' prod_atbs5.
                    If dv.Count > 0 Then
                        ' Value Addition reads prod_atbs5, which is likewise read by no other
                        ' field here. A missing configured name leaves the column unprinted.
                        LeftValue = dv(0)("bpXPosition")
                        topvalue = (dv(0)("bpYPosition"))

                        If dv(0)("bpRotation") = "0" Then
                            rotate = "N"
                        ElseIf dv(0)("bpRotation") = "90" Then
                            rotate = "R"
                        ElseIf dv(0)("bpRotation") = "180" Then
                            rotate = "I"
                        ElseIf dv(0)("bpRotation") = "270" Then
                            rotate = "B"
                        End If
                        If CBool(dv(0)("bpPrintOnLabel")) = True Then
                            mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                            mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                            mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("prod_atbs5").ToString, dv(0)("bpFieldLength")) & "^FS")
                        End If

                    End If

                    'Batch
                    dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Batch'", "")
                    ' Batch prints batch_no.
                    If dv.Count > 0 Then
                        ' Batch reads batch_no from the same record as every other field in this
                        ' block. All text placed for one label describes one TmpLabels row.
                        LeftValue = dv(0)("bpXPosition")
                        topvalue = (dv(0)("bpYPosition"))

                        If dv(0)("bpRotation") = "0" Then
                            rotate = "N"
                        ElseIf dv(0)("bpRotation") = "90" Then
                            rotate = "R"
                        ElseIf dv(0)("bpRotation") = "180" Then
                            rotate = "I"
                        ElseIf dv(0)("bpRotation") = "270" Then
                            rotate = "B"
                        End If
                        If CBool(dv(0)("bpPrintOnLabel")) = True Then
                            mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                            mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                            mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("batch_no").ToString, dv(0)("bpFieldLength")) & "^FS")
                        End If

                    End If

                    'Supplier
                    dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Supplier ID'", "")
                    ' Supplier ID prints Supplier_id.
                    If dv.Count > 0 Then
                        ' Supplier_id is printed through ToString, so a numeric id such as 42
                        ' prints as 42, with no leading zeros added.
                        LeftValue = dv(0)("bpXPosition")
                        topvalue = (dv(0)("bpYPosition"))

                        If dv(0)("bpRotation") = "0" Then
                            rotate = "N"
                        ElseIf dv(0)("bpRotation") = "90" Then
                            rotate = "R"
                        ElseIf dv(0)("bpRotation") = "180" Then
                            rotate = "I"
                        ElseIf dv(0)("bpRotation") = "270" Then
                            rotate = "B"
                        End If
                        If CBool(dv(0)("bpPrintOnLabel")) = True Then
                            mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                            mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                            mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("Supplier_id").ToString, dv(0)("bpFieldLength")) & "^FS")
                        End If

                    End If

                    'Over All Discount
                    dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Discount'", "")
                    ' Discount is the last field handled, so when it exists its rotation is the
                    ' one the barcode inherits.
                    If dv.Count > 0 Then
                        ' Like the price, Discount goes through ToString and then Left. A Decimal
                        ' discount of 5.00 prints as 5.00, and bpFieldLength 1 would leave just 5.
                        LeftValue = dv(0)("bpXPosition")
                        topvalue = (dv(0)("bpYPosition"))

                        If dv(0)("bpRotation") = "0" Then
                            rotate = "N"
                        ElseIf dv(0)("bpRotation") = "90" Then
                            rotate = "R"
                        ElseIf dv(0)("bpRotation") = "180" Then
                            rotate = "I"
                        ElseIf dv(0)("bpRotation") = "270" Then
                            rotate = "B"
                        End If
                        If CBool(dv(0)("bpPrintOnLabel")) = True Then
                            mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                            mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                            ' The discount text follows bpPrefix directly with no separator. A
                            ' prefix of Off with a value of 5.00 prints Off5.00 unless the stored
                            ' prefix ends in a space.
                            mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("Discount").ToString, dv(0)("bpFieldLength")) & "^FS")
                        End If

                    End If

                    ' Print Barcode
                    If dr("bpBarType") = 0 Then
                        ' The barcode has no rotation setting of its own. Each of the four
                        ' branches appends rotate as left by the last template field matched
                        ' above, whether or not that field was printed, so reordering or removing
                        ' fields changes the barcode orientation. bpBarType 0 to 3 select Code 39
                        ' (^B3), Code 128 (^BC), EAN-13 (^BE) and EAN-8 (^B8). Any other value
                        ' prints the label with no barcode.
                        LeftValue = dr("bpBarX")
                        ' The first label uses bpBarX and bpBarY as stored, with no Val
                        ' conversion. The second and third labels pass bpBarX through Val before
                        ' adding the offset.
                        topvalue = (dr("bpBarY"))
                        ' ^BY sets module width (bpBarWide), wide-to-narrow ratio (bpBarNarrow)
                        ' and default height. bpBarHeight is also passed to the symbology command,
                        ' so the two heights always match. The ratio affects only Code 39 among
                        ' these four types, because the others have fixed ratios.
                        mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue & "^BY" & dr("bpBarWide") & "," & dr("bpBarNarrow") & "," & dr("bpBarHeight"))
                        ' Code 39 is printed without the mod-43 check digit, which is the N after
                        ' the orientation. The interpretation line goes below the bars when
                        ' bpBarReadable is non-zero and is never placed above.
                        mystr_barcode.AppendLine("^B3" & rotate & ",N," & dr("bpBarHeight") & "," & IIf(dr("bpBarReadable") = 0, "N", "Y") & ",N")
                        ' prod_code is sent whole, with no length cap and no prefix.
                        mystr_barcode.AppendLine("^FD" & dt.Rows(i)("prod_code") & "^FS")
                    ElseIf dr("bpBarType") = 1 Then
                        ' Code 128 writes the same ^FO and ^BY line as Code 39. Only the symbology
                        ' command and its parameter list differ.
                        LeftValue = dr("bpBarX")
                        topvalue = (dr("bpBarY"))
                        mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue & "^BY" & dr("bpBarWide") & "," & dr("bpBarNarrow") & "," & dr("bpBarHeight"))
                        ' The Code 128 parameters are height, interpretation line, not above, and
                        ' no UCC check digit (the final N).
                        mystr_barcode.AppendLine("^BC" & rotate & "," & dr("bpBarHeight") & "," & IIf(dr("bpBarReadable") = 0, "N", "Y") & ",N,N")
                        ' For Code 128 the whole prod_code goes into ^FD, as for Code 39. No
                        ' prefix or bpFieldLength is applied to barcode data.
                        mystr_barcode.AppendLine("^FD" & dt.Rows(i)("prod_code") & "^FS")
                    ElseIf dr("bpBarType") = 2 Then
                        ' The EAN-13 branch still places the barcode at bpBarX and bpBarY and sets
                        ' ^BY from the same three columns as the other types.
                        LeftValue = dr("bpBarX")
                        topvalue = (dr("bpBarY"))
                        mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue & "^BY" & dr("bpBarWide") & "," & dr("bpBarNarrow") & "," & dr("bpBarHeight"))
                        ' EAN-13 encodes digits only, so prod_code must be numeric for this type.
                        mystr_barcode.AppendLine("^BE" & rotate & "," & dr("bpBarHeight") & "," & IIf(dr("bpBarReadable") = 0, "N", "Y") & ",N")
                        mystr_barcode.AppendLine("^FD" & dt.Rows(i)("prod_code") & "^FS")
                    ElseIf dr("bpBarType") = 3 Then
                        ' EAN-8 uses the same parameter order as the EAN-13 branch above, with ^B8
                        ' in place of ^BE.
                        LeftValue = dr("bpBarX")
                        topvalue = (dr("bpBarY"))
                        mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue & "^BY" & dr("bpBarWide") & "," & dr("bpBarNarrow") & "," & dr("bpBarHeight"))
                        ' EAN-8 has the same rule: prod_code must be all digits.
                        mystr_barcode.AppendLine("^B8" & rotate & "," & dr("bpBarHeight") & "," & IIf(dr("bpBarReadable") = 0, "N", "Y") & ",N")
                        ' As in every branch, ^FS closes the barcode field. It is the last field
                        ' of the first label before the format is closed or the next label begins.
                        mystr_barcode.AppendLine("^FD" & dt.Rows(i)("prod_code") & "^FS")
                    End If

                    ' bpColumn 1 closes the format after one label. Any other value pulls the next
                    ' record into the same format.
                    If dr("bpColumn") = 1 Then
                        ' With no ^PQ quantity in the format, each format prints one label. A run
                        ' of 5 records at bpColumn 1 therefore sends 5 formats and prints 5
                        ' labels.
                        mystr_barcode.AppendLine("^XZ")
                    Else
                        ' Advancing the For variable here stops the second label from being
                        ' printed again. Next adds one to whatever value i holds, so the following
                        ' pass starts just after the record used here.
                        i = i + 1
                        ' If the records run out part way through a row, the format is closed with
                        ' the remaining positions left blank. Exit For ends the loop because
                        ' nothing is left to print.
                        If i > dt.Rows.Count - 1 Then
                            ' The format is closed with whatever the first label already placed.
                            ' Positions to its right stay blank, because nothing is drawn there.
                            mystr_barcode.AppendLine("^XZ")
                            Exit For
                        Else
                            ' Second label of the row. Every field is looked up again in the same
                            ' order as for the first label, so rotate goes through the same
                            ' sequence of letters.
                            dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Company'", "")
                            ' As on the first label, a field with no template row is skipped here.
                            ' The second label therefore shows exactly the fields the first one
                            ' shows.
                            If dv.Count > 0 Then
                                ' For the second label the template is reused with X shifted right
                                ' by bpXDistance and Y unchanged. Val turns the stored values into
                                ' numbers so they add instead of joining as text: X 20 with
                                ' distance 270 gives 290. Val reads only a leading number, so
                                ' "20mm" counts as 20 and text with no leading digits as 0. The
                                ' Double sum is stored as a String, so positions and distances
                                ' should be whole dots; a fractional sum would be written with the
                                ' current culture's decimal separator.
                                LeftValue = Val(dv(0)("bpXPosition")) + Val(dr("bpXDistance"))
                                ' Y is not offset, so every label in a row shares the same
                                ' vertical layout.
                                topvalue = (dv(0)("bpYPosition"))

                                If dv(0)("bpRotation") = "0" Then
                                    rotate = "N"
                                ElseIf dv(0)("bpRotation") = "90" Then
                                    rotate = "R"
                                ElseIf dv(0)("bpRotation") = "180" Then
                                    rotate = "I"
                                ElseIf dv(0)("bpRotation") = "270" Then
                                    rotate = "B"
                                End If
                                If CBool(dv(0)("bpPrintOnLabel")) = True Then
                                    ' The ^FO X is the text of the Double sum, for example 290.
                                    ' topvalue is still the stored Y.
                                    mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                                    mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                                    ' The column mappings match the first label, but the values
                                    ' come from record i, which now points at the next record.
                                    mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("Company").ToString, dv(0)("bpFieldLength")) & "^FS")
                                End If

                            End If

                            ' Product Name on the second label: a template X of 40 with
                            ' bpXDistance 270 gives 310, while Y keeps its stored value.
                            dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Product Name'", "")
                            If dv.Count > 0 Then
                                ' Val reads both values as numbers. A bpXDistance of 0 or an
                                ' unreadable one places the second label's field exactly on top of
                                ' the first label's.
                                LeftValue = Val(dv(0)("bpXPosition")) + Val(dr("bpXDistance"))
                                topvalue = (dv(0)("bpYPosition"))
                                If dv(0)("bpRotation") = "0" Then
                                    rotate = "N"
                                ElseIf dv(0)("bpRotation") = "90" Then
                                    rotate = "R"
                                ElseIf dv(0)("bpRotation") = "180" Then
                                    rotate = "I"
                                ElseIf dv(0)("bpRotation") = "270" Then
                                    rotate = "B"
                                End If
                                If CBool(dv(0)("bpPrintOnLabel")) = True Then
                                    mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                                    mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                                    mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("prod_name").ToString, dv(0)("bpFieldLength")) & "^FS")
                                End If

                            End If

                            ' Product Price moves by the same bpXDistance, so the price keeps its
                            ' place relative to the other fields of its own label.
                            dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Product Price'", "")
                            If dv.Count > 0 Then
                                LeftValue = Val(dv(0)("bpXPosition")) + Val(dr("bpXDistance"))
                                topvalue = (dv(0)("bpYPosition"))

                                If dv(0)("bpRotation") = "0" Then
                                    rotate = "N"
                                ElseIf dv(0)("bpRotation") = "90" Then
                                    rotate = "R"
                                ElseIf dv(0)("bpRotation") = "180" Then
                                    rotate = "I"
                                ElseIf dv(0)("bpRotation") = "270" Then
                                    rotate = "B"
                                End If
                                If CBool(dv(0)("bpPrintOnLabel")) = True Then
                                    mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                                    mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                                    mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("prod_Price").ToString, dv(0)("bpFieldLength")) & "^FS")
                                End If

                            End If

                            ' Size on the second label: X 150 plus a distance of 270 gives 420.
                            dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Size'", "")
                            If dv.Count > 0 Then
                                LeftValue = Val(dv(0)("bpXPosition")) + Val(dr("bpXDistance"))
                                topvalue = (dv(0)("bpYPosition"))

                                If dv(0)("bpRotation") = "0" Then
                                    rotate = "N"
                                ElseIf dv(0)("bpRotation") = "90" Then
                                    rotate = "R"
                                ElseIf dv(0)("bpRotation") = "180" Then
                                    rotate = "I"
                                ElseIf dv(0)("bpRotation") = "270" Then
                                    rotate = "B"
                                End If
                                If CBool(dv(0)("bpPrintOnLabel")) = True Then
                                    mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                                    mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                                    mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("prod_size").ToString, dv(0)("bpFieldLength")) & "^FS")
                                End If

                            End If

                            'Colour
                            dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Color'", "")
                            ' Color reuses the first label's template row, so a row hidden through
                            ' bpPrintOnLabel stays hidden in every column.
                            If dv.Count > 0 Then
                                LeftValue = Val(dv(0)("bpXPosition")) + Val(dr("bpXDistance"))
                                topvalue = (dv(0)("bpYPosition"))

                                If dv(0)("bpRotation") = "0" Then
                                    rotate = "N"
                                ElseIf dv(0)("bpRotation") = "90" Then
                                    rotate = "R"
                                ElseIf dv(0)("bpRotation") = "180" Then
                                    rotate = "I"
                                ElseIf dv(0)("bpRotation") = "270" Then
                                    rotate = "B"
                                End If
                                If CBool(dv(0)("bpPrintOnLabel")) = True Then
                                    mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                                    mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                                    mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("prod_color").ToString, dv(0)("bpFieldLength")) & "^FS")
                                End If

                            End If

                            'Category
                            dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Category'", "")
                            ' Category on the second label still reads prod_atbs2, now from record
                            ' i, which is the next record.
                            If dv.Count > 0 Then
                                LeftValue = Val(dv(0)("bpXPosition")) + Val(dr("bpXDistance"))
                                topvalue = (dv(0)("bpYPosition"))

                                If dv(0)("bpRotation") = "0" Then
                                    rotate = "N"
                                ElseIf dv(0)("bpRotation") = "90" Then
                                    rotate = "R"
                                ElseIf dv(0)("bpRotation") = "180" Then
                                    rotate = "I"
                                ElseIf dv(0)("bpRotation") = "270" Then
                                    rotate = "B"
                                End If
                                If CBool(dv(0)("bpPrintOnLabel")) = True Then
                                    mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                                    mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                                    mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("prod_atbs2").ToString, dv(0)("bpFieldLength")) & "^FS")
                                End If

                            End If

                            'Sub Category
                            dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Sub Category'", "")
                            ' Sub Category shifts by the same distance as Category. Two fields
                            ' that sit side by side on the first label sit the same way on the
                            ' second.
                            If dv.Count > 0 Then
                                LeftValue = Val(dv(0)("bpXPosition")) + Val(dr("bpXDistance"))
                                topvalue = (dv(0)("bpYPosition"))

                                If dv(0)("bpRotation") = "0" Then
                                    rotate = "N"
                                ElseIf dv(0)("bpRotation") = "90" Then
                                    rotate = "R"
                                ElseIf dv(0)("bpRotation") = "180" Then
                                    rotate = "I"
                                ElseIf dv(0)("bpRotation") = "270" Then
                                    rotate = "B"
                                End If
                                If CBool(dv(0)("bpPrintOnLabel")) = True Then
                                    mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                                    mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                                    mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("prod_atbs3").ToString, dv(0)("bpFieldLength")) & "^FS")
                                End If

                            End If
                            'Product Group
                            dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Product Group'", "")
                            ' Product Group on the second label: a template X of 0 with
                            ' bpXDistance 270 starts at 270.
                            If dv.Count > 0 Then
                                LeftValue = Val(dv(0)("bpXPosition")) + Val(dr("bpXDistance"))
                                topvalue = (dv(0)("bpYPosition"))

                                If dv(0)("bpRotation") = "0" Then
                                    rotate = "N"
                                ElseIf dv(0)("bpRotation") = "90" Then
                                    rotate = "R"
                                ElseIf dv(0)("bpRotation") = "180" Then
                                    rotate = "I"
                                ElseIf dv(0)("bpRotation") = "270" Then
                                    rotate = "B"
                                End If
                                If CBool(dv(0)("bpPrintOnLabel")) = True Then
                                    mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                                    mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                                    mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("prod_atbs1").ToString, dv(0)("bpFieldLength")) & "^FS")
                                End If

                            End If

                            'Age Group
                            dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Age Group") & "'", "")
                            ' The configured Age Group name is read again for the second label,
                            ' with the same filter as the first label.
                            If dv.Count > 0 Then
                                LeftValue = Val(dv(0)("bpXPosition")) + Val(dr("bpXDistance"))
                                topvalue = (dv(0)("bpYPosition"))

                                If dv(0)("bpRotation") = "0" Then
                                    rotate = "N"
                                ElseIf dv(0)("bpRotation") = "90" Then
                                    rotate = "R"
                                ElseIf dv(0)("bpRotation") = "180" Then
                                    rotate = "I"
                                ElseIf dv(0)("bpRotation") = "270" Then
                                    rotate = "B"
                                End If
                                If CBool(dv(0)("bpPrintOnLabel")) = True Then
                                    mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                                    mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                                    mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("prod_atbs1").ToString, dv(0)("bpFieldLength")) & "^FS")
                                End If

                            End If

                            'Packaging Type
                            dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Packaging Type") & "'", "")
                            ' Packaging Type on the second label uses the configured name and the
                            ' shifted X, reading prod_atbs2 from the next record.
                            If dv.Count > 0 Then
                                LeftValue = Val(dv(0)("bpXPosition")) + Val(dr("bpXDistance"))
                                topvalue = (dv(0)("bpYPosition"))

                                If dv(0)("bpRotation") = "0" Then
                                    rotate = "N"
                                ElseIf dv(0)("bpRotation") = "90" Then
                                    rotate = "R"
                                ElseIf dv(0)("bpRotation") = "180" Then
                                    rotate = "I"
                                ElseIf dv(0)("bpRotation") = "270" Then
                                    rotate = "B"
                                End If
                                If CBool(dv(0)("bpPrintOnLabel")) = True Then
                                    mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                                    mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                                    mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("prod_atbs2").ToString, dv(0)("bpFieldLength")) & "^FS")
                                End If

                            End If

                            'Life Type
                            dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Life Type") & "'", "")
                            ' Life Type on the second label uses the same configured lookup, with
                            ' X shifted by one bpXDistance.
                            If dv.Count > 0 Then
                                LeftValue = Val(dv(0)("bpXPosition")) + Val(dr("bpXDistance"))
                                topvalue = (dv(0)("bpYPosition"))

                                If dv(0)("bpRotation") = "0" Then
                                    rotate = "N"
                                ElseIf dv(0)("bpRotation") = "90" Then
                                    rotate = "R"
                                ElseIf dv(0)("bpRotation") = "180" Then
                                    rotate = "I"
                                ElseIf dv(0)("bpRotation") = "270" Then
                                    rotate = "B"
                                End If
                                If CBool(dv(0)("bpPrintOnLabel")) = True Then
                                    mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                                    mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                                    mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("prod_atbs3").ToString, dv(0)("bpFieldLength")) & "^FS")
                                End If

                            End If

                            'Gender
                            dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Product Gender") & "'", "")
                            ' Gender on the second label reads prod_atbs4 from record i, shifted
                            ' like the other fields.
                            If dv.Count > 0 Then
                                LeftValue = Val(dv(0)("bpXPosition")) + Val(dr("bpXDistance"))
                                topvalue = (dv(0)("bpYPosition"))

                                If dv(0)("bpRotation") = "0" Then
                                    rotate = "N"
                                ElseIf dv(0)("bpRotation") = "90" Then
                                    rotate = "R"
                                ElseIf dv(0)("bpRotation") = "180" Then
                                    rotate = "I"
                                ElseIf dv(0)("bpRotation") = "270" Then
                                    rotate = "B"
                                End If
                                If CBool(dv(0)("bpPrintOnLabel")) = True Then
                                    mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                                    mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                                    mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("prod_atbs4").ToString, dv(0)("bpFieldLength")) & "^FS")
                                End If

                            End If

                            'Value Addition
                            dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Value Addition") & "'", "")
                            ' Value Addition on the second label reads prod_atbs5 from record i
                            ' with the same shift.
                            If dv.Count > 0 Then
                                LeftValue = Val(dv(0)("bpXPosition")) + Val(dr("bpXDistance"))
                                topvalue = (dv(0)("bpYPosition"))

                                If dv(0)("bpRotation") = "0" Then
                                    rotate = "N"
                                ElseIf dv(0)("bpRotation") = "90" Then
                                    rotate = "R"
                                ElseIf dv(0)("bpRotation") = "180" Then
                                    rotate = "I"
                                ElseIf dv(0)("bpRotation") = "270" Then
                                    rotate = "B"
                                End If
                                If CBool(dv(0)("bpPrintOnLabel")) = True Then
                                    mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                                    mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                                    mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("prod_atbs5").ToString, dv(0)("bpFieldLength")) & "^FS")
                                End If

                            End If

                            'Batch
                            dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Batch'", "")
                            ' batch_no here comes from the second record, so two labels in one
                            ' format can show different batches.
                            If dv.Count > 0 Then
                                LeftValue = Val(dv(0)("bpXPosition")) + Val(dr("bpXDistance"))
                                topvalue = (dv(0)("bpYPosition"))

                                If dv(0)("bpRotation") = "0" Then
                                    rotate = "N"
                                ElseIf dv(0)("bpRotation") = "90" Then
                                    rotate = "R"
                                ElseIf dv(0)("bpRotation") = "180" Then
                                    rotate = "I"
                                ElseIf dv(0)("bpRotation") = "270" Then
                                    rotate = "B"
                                End If
                                If CBool(dv(0)("bpPrintOnLabel")) = True Then
                                    mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                                    mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                                    mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("batch_no").ToString, dv(0)("bpFieldLength")) & "^FS")
                                End If

                            End If

                            'Supplier
                            dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Supplier ID'", "")
                            ' Supplier ID on the second label: X 200 with distance 270 gives 470.
                            If dv.Count > 0 Then
                                LeftValue = Val(dv(0)("bpXPosition")) + Val(dr("bpXDistance"))
                                topvalue = (dv(0)("bpYPosition"))

                                If dv(0)("bpRotation") = "0" Then
                                    rotate = "N"
                                ElseIf dv(0)("bpRotation") = "90" Then
                                    rotate = "R"
                                ElseIf dv(0)("bpRotation") = "180" Then
                                    rotate = "I"
                                ElseIf dv(0)("bpRotation") = "270" Then
                                    rotate = "B"
                                End If
                                If CBool(dv(0)("bpPrintOnLabel")) = True Then
                                    mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                                    mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                                    mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("Supplier_id").ToString, dv(0)("bpFieldLength")) & "^FS")
                                End If

                            End If

                            'Over All Discount
                            dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Discount'", "")
                            ' Discount is again the last lookup, so its rotation is what the
                            ' second barcode receives, as on the first label.
                            If dv.Count > 0 Then
                                LeftValue = Val(dv(0)("bpXPosition")) + Val(dr("bpXDistance"))
                                topvalue = (dv(0)("bpYPosition"))

                                If dv(0)("bpRotation") = "0" Then
                                    rotate = "N"
                                ElseIf dv(0)("bpRotation") = "90" Then
                                    rotate = "R"
                                ElseIf dv(0)("bpRotation") = "180" Then
                                    rotate = "I"
                                ElseIf dv(0)("bpRotation") = "270" Then
                                    rotate = "B"
                                End If
                                If CBool(dv(0)("bpPrintOnLabel")) = True Then
                                    mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                                    mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                                    mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("Discount").ToString, dv(0)("bpFieldLength")) & "^FS")
                                End If

                            End If

                            ' Print Barcode
                            If dr("bpBarType") = 0 Then
                                ' The barcode shifts by the same bpXDistance as the text, so it
                                ' keeps its place relative to the fields in every column.
                                LeftValue = Val(dr("bpBarX")) + Val(dr("bpXDistance"))
                                ' bpBarY is not shifted, so every barcode in a row sits at the
                                ' same vertical position.
                                topvalue = (dr("bpBarY"))
                                ' ^BY is repeated for each barcode with the same three values, so
                                ' all barcodes in a row have the same module width, ratio and
                                ' height.
                                mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue & "^BY" & dr("bpBarWide") & "," & dr("bpBarNarrow") & "," & dr("bpBarHeight"))
                                ' rotate here was left by the second label's fields. With the same
                                ' template, it equals the first label's value.
                                mystr_barcode.AppendLine("^B3" & rotate & ",N," & dr("bpBarHeight") & "," & IIf(dr("bpBarReadable") = 0, "N", "Y") & ",N")
                                ' The second barcode encodes prod_code of record i, the same
                                ' record as the text fields just above it.
                                mystr_barcode.AppendLine("^FD" & dt.Rows(i)("prod_code") & "^FS")
                            ElseIf dr("bpBarType") = 1 Then
                                ' Code 128 on the second label: a bpBarX of 30 with distance 270
                                ' starts at 300.
                                LeftValue = Val(dr("bpBarX")) + Val(dr("bpXDistance"))
                                topvalue = (dr("bpBarY"))
                                mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue & "^BY" & dr("bpBarWide") & "," & dr("bpBarNarrow") & "," & dr("bpBarHeight"))
                                mystr_barcode.AppendLine("^BC" & rotate & "," & dr("bpBarHeight") & "," & IIf(dr("bpBarReadable") = 0, "N", "Y") & ",N,N")
                                mystr_barcode.AppendLine("^FD" & dt.Rows(i)("prod_code") & "^FS")
                            ElseIf dr("bpBarType") = 2 Then
                                ' EAN-13 on the second label uses the same shifted X and unshifted
                                ' Y.
                                LeftValue = Val(dr("bpBarX")) + Val(dr("bpXDistance"))
                                topvalue = (dr("bpBarY"))
                                mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue & "^BY" & dr("bpBarWide") & "," & dr("bpBarNarrow") & "," & dr("bpBarHeight"))
                                mystr_barcode.AppendLine("^BE" & rotate & "," & dr("bpBarHeight") & "," & IIf(dr("bpBarReadable") = 0, "N", "Y") & ",N")
                                mystr_barcode.AppendLine("^FD" & dt.Rows(i)("prod_code") & "^FS")
                            ElseIf dr("bpBarType") = 3 Then
                                ' EAN-8 on the second label shifts the same way as the other
                                ' barcode types.
                                LeftValue = Val(dr("bpBarX")) + Val(dr("bpXDistance"))
                                topvalue = (dr("bpBarY"))
                                mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue & "^BY" & dr("bpBarWide") & "," & dr("bpBarNarrow") & "," & dr("bpBarHeight"))
                                mystr_barcode.AppendLine("^B8" & rotate & "," & dr("bpBarHeight") & "," & IIf(dr("bpBarReadable") = 0, "N", "Y") & ",N")
                                mystr_barcode.AppendLine("^FD" & dt.Rows(i)("prod_code") & "^FS")

                            End If

                            ' bpColumn 2 ends the format after two labels. Otherwise a third
                            ' record is pulled in.
                            If dr("bpColumn") = 2 Then
                                ' ^XZ here ends a two-across format with both positions filled.
                                mystr_barcode.AppendLine("^XZ")
                            Else
                                ' As with the second label, Next continues after the record taken
                                ' here.
                                i = i + 1
                                ' Example with bpColumn 3 and 5 records: the second pass starts at
                                ' i = 3 and takes record 4 as its second label. i then becomes 5,
                                ' past the last index 4, so the format closes with the third
                                ' position empty.
                                If i > dt.Rows.Count - 1 Then
                                    mystr_barcode.AppendLine("^XZ")
                                    Exit For
                                Else
                                    ' Third label of the row. All fields are looked up again, now
                                    ' shifted by two bpXDistance steps from their template
                                    ' positions.
                                    dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Company'", "")
                                    If dv.Count > 0 Then
                                        ' For the third label the offset is twice bpXDistance: X
                                        ' 20 with distance 270 lands at 560. All three labels use
                                        ' one spacing, measured from each field's own template
                                        ' position.
                                        LeftValue = Val(dv(0)("bpXPosition")) + (Val(dr("bpXDistance")) * 2)
                                        topvalue = (dv(0)("bpYPosition"))

                                        If dv(0)("bpRotation") = "0" Then
                                            rotate = "N"
                                        ElseIf dv(0)("bpRotation") = "90" Then
                                            rotate = "R"
                                        ElseIf dv(0)("bpRotation") = "180" Then
                                            rotate = "I"
                                        ElseIf dv(0)("bpRotation") = "270" Then
                                            rotate = "B"
                                        End If
                                        If CBool(dv(0)("bpPrintOnLabel")) = True Then
                                            mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                                            mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                                            mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("Company").ToString, dv(0)("bpFieldLength")) & "^FS")
                                        End If

                                    End If

                                    dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Product Name'", "")
                                    If dv.Count > 0 Then
                                        ' Product Name on the third label: X 40 with distance 270
                                        ' lands at 580.
                                        LeftValue = Val(dv(0)("bpXPosition")) + (Val(dr("bpXDistance")) * 2)
                                        topvalue = (dv(0)("bpYPosition"))
                                        If dv(0)("bpRotation") = "0" Then
                                            rotate = "N"
                                        ElseIf dv(0)("bpRotation") = "90" Then
                                            rotate = "R"
                                        ElseIf dv(0)("bpRotation") = "180" Then
                                            rotate = "I"
                                        ElseIf dv(0)("bpRotation") = "270" Then
                                            rotate = "B"
                                        End If
                                        If CBool(dv(0)("bpPrintOnLabel")) = True Then
                                            mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                                            mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                                            mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("prod_name").ToString, dv(0)("bpFieldLength")) & "^FS")
                                        End If

                                    End If

                                    dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Product Price'", "")
                                    If dv.Count > 0 Then
                                        ' Product Price moves by twice the distance, like every
                                        ' other field on this label.
                                        LeftValue = Val(dv(0)("bpXPosition")) + (Val(dr("bpXDistance")) * 2)
                                        topvalue = (dv(0)("bpYPosition"))

                                        If dv(0)("bpRotation") = "0" Then
                                            rotate = "N"
                                        ElseIf dv(0)("bpRotation") = "90" Then
                                            rotate = "R"
                                        ElseIf dv(0)("bpRotation") = "180" Then
                                            rotate = "I"
                                        ElseIf dv(0)("bpRotation") = "270" Then
                                            rotate = "B"
                                        End If
                                        If CBool(dv(0)("bpPrintOnLabel")) = True Then
                                            mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                                            mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                                            mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("prod_Price").ToString, dv(0)("bpFieldLength")) & "^FS")
                                        End If

                                    End If

                                    dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Size'", "")
                                    If dv.Count > 0 Then
                                        ' Size on the third label: X 150 plus 540 gives 690.
                                        LeftValue = Val(dv(0)("bpXPosition")) + (Val(dr("bpXDistance")) * 2)
                                        topvalue = (dv(0)("bpYPosition"))

                                        If dv(0)("bpRotation") = "0" Then
                                            rotate = "N"
                                        ElseIf dv(0)("bpRotation") = "90" Then
                                            rotate = "R"
                                        ElseIf dv(0)("bpRotation") = "180" Then
                                            rotate = "I"
                                        ElseIf dv(0)("bpRotation") = "270" Then
                                            rotate = "B"
                                        End If
                                        If CBool(dv(0)("bpPrintOnLabel")) = True Then
                                            mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                                            mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                                            mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("prod_size").ToString, dv(0)("bpFieldLength")) & "^FS")
                                        End If

                                    End If

                                    'Colour
                                    dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Color'", "")
                                    If dv.Count > 0 Then
                                        ' Color on the third label: the same template row, with X
                                        ' shifted by two distance steps.
                                        LeftValue = Val(dv(0)("bpXPosition")) + (Val(dr("bpXDistance")) * 2)
                                        topvalue = (dv(0)("bpYPosition"))

                                        If dv(0)("bpRotation") = "0" Then
                                            rotate = "N"
                                        ElseIf dv(0)("bpRotation") = "90" Then
                                            rotate = "R"
                                        ElseIf dv(0)("bpRotation") = "180" Then
                                            rotate = "I"
                                        ElseIf dv(0)("bpRotation") = "270" Then
                                            rotate = "B"
                                        End If
                                        If CBool(dv(0)("bpPrintOnLabel")) = True Then
                                            mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                                            mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                                            mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("prod_color").ToString, dv(0)("bpFieldLength")) & "^FS")
                                        End If

                                    End If

                                    'Category
                                    dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Category'", "")
                                    If dv.Count > 0 Then
                                        ' Category on the third label reads prod_atbs2 from the
                                        ' third record of the row.
                                        LeftValue = Val(dv(0)("bpXPosition")) + (Val(dr("bpXDistance")) * 2)
                                        topvalue = (dv(0)("bpYPosition"))

                                        If dv(0)("bpRotation") = "0" Then
                                            rotate = "N"
                                        ElseIf dv(0)("bpRotation") = "90" Then
                                            rotate = "R"
                                        ElseIf dv(0)("bpRotation") = "180" Then
                                            rotate = "I"
                                        ElseIf dv(0)("bpRotation") = "270" Then
                                            rotate = "B"
                                        End If
                                        If CBool(dv(0)("bpPrintOnLabel")) = True Then
                                            mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                                            mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                                            mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("prod_atbs2").ToString, dv(0)("bpFieldLength")) & "^FS")
                                        End If

                                    End If

                                    'Sub Category
                                    dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Sub Category'", "")
                                    If dv.Count > 0 Then
                                        ' Sub Category on the third label uses the same doubled
                                        ' shift.
                                        LeftValue = Val(dv(0)("bpXPosition")) + (Val(dr("bpXDistance")) * 2)
                                        topvalue = (dv(0)("bpYPosition"))

                                        If dv(0)("bpRotation") = "0" Then
                                            rotate = "N"
                                        ElseIf dv(0)("bpRotation") = "90" Then
                                            rotate = "R"
                                        ElseIf dv(0)("bpRotation") = "180" Then
                                            rotate = "I"
                                        ElseIf dv(0)("bpRotation") = "270" Then
                                            rotate = "B"
                                        End If
                                        If CBool(dv(0)("bpPrintOnLabel")) = True Then
                                            mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                                            mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                                            mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("prod_atbs3").ToString, dv(0)("bpFieldLength")) & "^FS")
                                        End If

                                    End If
                                    'Product Group
                                    dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Product Group'", "")
                                    If dv.Count > 0 Then
                                        ' Product Group: a template X of 0 with distance 270
                                        ' starts at 540 on the third label.
                                        LeftValue = Val(dv(0)("bpXPosition")) + (Val(dr("bpXDistance")) * 2)
                                        topvalue = (dv(0)("bpYPosition"))

                                        If dv(0)("bpRotation") = "0" Then
                                            rotate = "N"
                                        ElseIf dv(0)("bpRotation") = "90" Then
                                            rotate = "R"
                                        ElseIf dv(0)("bpRotation") = "180" Then
                                            rotate = "I"
                                        ElseIf dv(0)("bpRotation") = "270" Then
                                            rotate = "B"
                                        End If
                                        If CBool(dv(0)("bpPrintOnLabel")) = True Then
                                            mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                                            mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                                            mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("prod_atbs1").ToString, dv(0)("bpFieldLength")) & "^FS")
                                        End If

                                    End If

                                    'Age Group
                                    dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Age Group") & "'", "")
                                    If dv.Count > 0 Then
                                        ' The configured Age Group name is read a third time for
                                        ' this label, with the same filter.
                                        LeftValue = Val(dv(0)("bpXPosition")) + (Val(dr("bpXDistance")) * 2)
                                        topvalue = (dv(0)("bpYPosition"))

                                        If dv(0)("bpRotation") = "0" Then
                                            rotate = "N"
                                        ElseIf dv(0)("bpRotation") = "90" Then
                                            rotate = "R"
                                        ElseIf dv(0)("bpRotation") = "180" Then
                                            rotate = "I"
                                        ElseIf dv(0)("bpRotation") = "270" Then
                                            rotate = "B"
                                        End If
                                        If CBool(dv(0)("bpPrintOnLabel")) = True Then
                                            mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                                            mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                                            mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("prod_atbs1").ToString, dv(0)("bpFieldLength")) & "^FS")
                                        End If

                                    End If

                                    'Packaging Type
                                    dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Packaging Type") & "'", "")
                                    If dv.Count > 0 Then
                                        ' Packaging Type on the third label reads prod_atbs2,
                                        ' shifted by two steps.
                                        LeftValue = Val(dv(0)("bpXPosition")) + (Val(dr("bpXDistance")) * 2)
                                        topvalue = (dv(0)("bpYPosition"))

                                        If dv(0)("bpRotation") = "0" Then
                                            rotate = "N"
                                        ElseIf dv(0)("bpRotation") = "90" Then
                                            rotate = "R"
                                        ElseIf dv(0)("bpRotation") = "180" Then
                                            rotate = "I"
                                        ElseIf dv(0)("bpRotation") = "270" Then
                                            rotate = "B"
                                        End If
                                        If CBool(dv(0)("bpPrintOnLabel")) = True Then
                                            mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                                            mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                                            mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("prod_atbs2").ToString, dv(0)("bpFieldLength")) & "^FS")
                                        End If

                                    End If

                                    'Life Type
                                    dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Life Type") & "'", "")
                                    If dv.Count > 0 Then
                                        ' Life Type on the third label reads prod_atbs3, shifted
                                        ' by two steps.
                                        LeftValue = Val(dv(0)("bpXPosition")) + (Val(dr("bpXDistance")) * 2)
                                        topvalue = (dv(0)("bpYPosition"))

                                        If dv(0)("bpRotation") = "0" Then
                                            rotate = "N"
                                        ElseIf dv(0)("bpRotation") = "90" Then
                                            rotate = "R"
                                        ElseIf dv(0)("bpRotation") = "180" Then
                                            rotate = "I"
                                        ElseIf dv(0)("bpRotation") = "270" Then
                                            rotate = "B"
                                        End If
                                        If CBool(dv(0)("bpPrintOnLabel")) = True Then
                                            mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                                            mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                                            mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("prod_atbs3").ToString, dv(0)("bpFieldLength")) & "^FS")
                                        End If

                                    End If

                                    'Gender
                                    dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Product Gender") & "'", "")
                                    If dv.Count > 0 Then
                                        ' Gender on the third label reads prod_atbs4 from record
                                        ' i.
                                        LeftValue = Val(dv(0)("bpXPosition")) + (Val(dr("bpXDistance")) * 2)
                                        topvalue = (dv(0)("bpYPosition"))

                                        If dv(0)("bpRotation") = "0" Then
                                            rotate = "N"
                                        ElseIf dv(0)("bpRotation") = "90" Then
                                            rotate = "R"
                                        ElseIf dv(0)("bpRotation") = "180" Then
                                            rotate = "I"
                                        ElseIf dv(0)("bpRotation") = "270" Then
                                            rotate = "B"
                                        End If
                                        If CBool(dv(0)("bpPrintOnLabel")) = True Then
                                            mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                                            mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                                            mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("prod_atbs4").ToString, dv(0)("bpFieldLength")) & "^FS")
                                        End If

                                    End If

                                    'Value Addition
                                    dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='" & Utility.Utility.GetSystemConfigurationValue("Value Addition") & "'", "")
                                    If dv.Count > 0 Then
                                        ' Value Addition on the third label reads prod_atbs5 from
                                        ' record i.
                                        LeftValue = Val(dv(0)("bpXPosition")) + (Val(dr("bpXDistance")) * 2)
                                        topvalue = (dv(0)("bpYPosition"))

                                        If dv(0)("bpRotation") = "0" Then
                                            rotate = "N"
                                        ElseIf dv(0)("bpRotation") = "90" Then
                                            rotate = "R"
                                        ElseIf dv(0)("bpRotation") = "180" Then
                                            rotate = "I"
                                        ElseIf dv(0)("bpRotation") = "270" Then
                                            rotate = "B"
                                        End If
                                        If CBool(dv(0)("bpPrintOnLabel")) = True Then
                                            mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                                            mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                                            mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("prod_atbs5").ToString, dv(0)("bpFieldLength")) & "^FS")
                                        End If

                                    End If

                                    'Batch
                                    dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Batch'", "")
                                    If dv.Count > 0 Then
                                        ' batch_no comes from the third record of the row.
                                        LeftValue = Val(dv(0)("bpXPosition")) + (Val(dr("bpXDistance")) * 2)
                                        topvalue = (dv(0)("bpYPosition"))

                                        If dv(0)("bpRotation") = "0" Then
                                            rotate = "N"
                                        ElseIf dv(0)("bpRotation") = "90" Then
                                            rotate = "R"
                                        ElseIf dv(0)("bpRotation") = "180" Then
                                            rotate = "I"
                                        ElseIf dv(0)("bpRotation") = "270" Then
                                            rotate = "B"
                                        End If
                                        If CBool(dv(0)("bpPrintOnLabel")) = True Then
                                            mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                                            mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                                            mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("batch_no").ToString, dv(0)("bpFieldLength")) & "^FS")
                                        End If

                                    End If

                                    'Supplier
                                    dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Supplier ID'", "")
                                    If dv.Count > 0 Then
                                        ' Supplier ID: X 200 with distance 270 lands at 740 on the
                                        ' third label.
                                        LeftValue = Val(dv(0)("bpXPosition")) + (Val(dr("bpXDistance")) * 2)
                                        topvalue = (dv(0)("bpYPosition"))

                                        If dv(0)("bpRotation") = "0" Then
                                            rotate = "N"
                                        ElseIf dv(0)("bpRotation") = "90" Then
                                            rotate = "R"
                                        ElseIf dv(0)("bpRotation") = "180" Then
                                            rotate = "I"
                                        ElseIf dv(0)("bpRotation") = "270" Then
                                            rotate = "B"
                                        End If
                                        If CBool(dv(0)("bpPrintOnLabel")) = True Then
                                            mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                                            mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                                            mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("Supplier_id").ToString, dv(0)("bpFieldLength")) & "^FS")
                                        End If

                                    End If

                                    'Over All Discount
                                    dv = Utility.Utility.GetFilterDataFromDataTable(dtDetail, "[bpLabelField]='Discount'", "")
                                    If dv.Count > 0 Then
                                        ' Discount is the last field again, so its rotation is the
                                        ' one the third barcode receives.
                                        LeftValue = Val(dv(0)("bpXPosition")) + (Val(dr("bpXDistance")) * 2)
                                        topvalue = (dv(0)("bpYPosition"))

                                        If dv(0)("bpRotation") = "0" Then
                                            rotate = "N"
                                        ElseIf dv(0)("bpRotation") = "90" Then
                                            rotate = "R"
                                        ElseIf dv(0)("bpRotation") = "180" Then
                                            rotate = "I"
                                        ElseIf dv(0)("bpRotation") = "270" Then
                                            rotate = "B"
                                        End If
                                        If CBool(dv(0)("bpPrintOnLabel")) = True Then
                                            mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue)
                                            mystr_barcode.AppendLine("^A" & dv(0)("bpFont") & rotate & "," & dv(0)("bpFontHeight") & "," & dv(0)("bpFontWidth"))
                                            mystr_barcode.AppendLine("^FD" & dv(0)("bpPrefix") & Left(dt.Rows(i)("Discount").ToString, dv(0)("bpFieldLength")) & "^FS")
                                        End If

                                    End If

                                    ' Print Barcode
                                    If dr("bpBarType") = 0 Then
                                        ' Third barcode: a bpBarX of 30 plus twice 270 gives 570.
                                        ' bpBarY stays as stored.
                                        LeftValue = Val(dr("bpBarX")) + (Val(dr("bpXDistance")) * 2)
                                        topvalue = (dr("bpBarY"))
                                        mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue & "^BY" & dr("bpBarWide") & "," & dr("bpBarNarrow") & "," & dr("bpBarHeight"))
                                        mystr_barcode.AppendLine("^B3" & rotate & ",N," & dr("bpBarHeight") & "," & IIf(dr("bpBarReadable") = 0, "N", "Y") & ",N")
                                        mystr_barcode.AppendLine("^FD" & dt.Rows(i)("prod_code") & "^FS")
                                    ElseIf dr("bpBarType") = 1 Then
                                        ' Code 128 on the third label uses the same doubled shift
                                        ' as the text fields.
                                        LeftValue = Val(dr("bpBarX")) + (Val(dr("bpXDistance")) * 2)
                                        topvalue = (dr("bpBarY"))
                                        mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue & "^BY" & dr("bpBarWide") & "," & dr("bpBarNarrow") & "," & dr("bpBarHeight"))
                                        mystr_barcode.AppendLine("^BC" & rotate & "," & dr("bpBarHeight") & "," & IIf(dr("bpBarReadable") = 0, "N", "Y") & ",N,N")
                                        mystr_barcode.AppendLine("^FD" & dt.Rows(i)("prod_code") & "^FS")
                                    ElseIf dr("bpBarType") = 2 Then
                                        ' EAN-13 on the third label uses the same doubled shift.
                                        LeftValue = Val(dr("bpBarX")) + (Val(dr("bpXDistance")) * 2)
                                        topvalue = (dr("bpBarY"))
                                        mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue & "^BY" & dr("bpBarWide") & "," & dr("bpBarNarrow") & "," & dr("bpBarHeight"))
                                        mystr_barcode.AppendLine("^BE" & rotate & "," & dr("bpBarHeight") & "," & IIf(dr("bpBarReadable") = 0, "N", "Y") & ",N")
                                        mystr_barcode.AppendLine("^FD" & dt.Rows(i)("prod_code") & "^FS")
                                    ElseIf dr("bpBarType") = 3 Then
                                        ' EAN-8 on the third label uses the same doubled shift.
                                        LeftValue = Val(dr("bpBarX")) + (Val(dr("bpXDistance")) * 2)
                                        topvalue = (dr("bpBarY"))
                                        mystr_barcode.AppendLine("^FO" & LeftValue & "," & topvalue & "^BY" & dr("bpBarWide") & "," & dr("bpBarNarrow") & "," & dr("bpBarHeight"))
                                        mystr_barcode.AppendLine("^B8" & rotate & "," & dr("bpBarHeight") & "," & IIf(dr("bpBarReadable") = 0, "N", "Y") & ",N")
                                        ' The third barcode encodes prod_code of the third record,
                                        ' the same one used for this label's text.
                                        mystr_barcode.AppendLine("^FD" & dt.Rows(i)("prod_code") & "^FS")
                                    End If

                                    ' Only bpColumn 3 closes the format at this point.
                                    If dr("bpColumn") = 3 Then
                                        ' After this ^XZ the loop's Next moves i just past the
                                        ' third record. With 6 records and bpColumn 3, the second
                                        ' pass therefore starts at i = 3.
                                        mystr_barcode.AppendLine("^XZ")

                                    End If

                                End If

                            End If
                        End If

                    End If
                Next

            End If
            ' Nothing is written or sent when no records were found.
            If mystr_barcode IsNot Nothing AndAlso mystr_barcode.ToString <> "" Then


                ''''''''''' Printing Report File
                Dim FilePath As String = "C:\Bar.txt"
                ' Every run shares this one path, and both batch variants below copy from it by
                ' the same literal. Changing the path means changing those copy lines too.
                Dim fs As StreamWriter

                ' New StreamWriter(path) creates the file or truncates an existing one, so both
                ' branches start empty. StreamWriter writes UTF-8 without a byte order mark, so
                ' characters beyond ASCII reach the printer as multi-byte sequences.
                If Not File.Exists(FilePath) Then
                    ' Create a file to write to.

                    fs = New StreamWriter(FilePath)
                Else
                    fs = New StreamWriter(FilePath)
                    fs.Write("")
                End If
                ' The whole ZPL text for every format in the run is written in one call. The
                ' printer therefore receives a single file covering all queued records.
                fs.Write(mystr_barcode.ToString)
                fs.AutoFlush = True

                ' Closing here flushes and releases C:\Bar.txt before the batch copies it, so the
                ' printer gets the whole file.
                fs.Close()
                ''''''''''''' End Printing Report File

                If Microsoft.VisualBasic.Left(dr("bpPrinterPort"), 2) = "\\" Then
                    ' A port starting with \\ is a network share. The batch maps it to LPT4,
                    ' copies the file and removes the mapping, which leaves LPT4 free for the next
                    ' print. runbar.bat sits in the application folder, so that folder must be
                    ' writable, and the file is rewritten on every print.
                    If Not File.Exists(Application.StartupPath & "\runbar.bat") Then
                        ' Creates or truncates runbar.bat in the application folder. The batch is
                        ' regenerated on every print, so any hand edit to it is overwritten here.
                        fs = New StreamWriter(Application.StartupPath & "\runbar.bat")
                    Else
                        fs = New StreamWriter(Application.StartupPath & "\runbar.bat")
                        fs.Write("")
                    End If
                    ' A fresh builder holds only the batch lines. The label text is already in
                    ' C:\Bar.txt, so it is no longer needed in memory.
                    mystr_barcode = New StringBuilder
                    ' Double quotes are removed so the share name cannot close the quoted
                    ' argument. % is removed because cmd expands %...% inside a batch file as a
                    ' variable. For example, \\host\label%1 becomes \\host\label1.
                    mystr_barcode.AppendLine("net use LPT4: """ & dr("bpPrinterPort").ToString().Replace("""", "").Replace("%", "") & """")
                    ' The source path must match the file written above.
                    mystr_barcode.AppendLine("Copy C:\Bar.txt LPT4:")
                    mystr_barcode.AppendLine("net use LPT4: /Delete")
                    ' The three batch lines run in order: map the share to LPT4, copy the file,
                    ' remove the mapping.
                    fs.Write(mystr_barcode.ToString)
                    fs.AutoFlush = True
                    ' runbar.bat is closed before Shell starts it, so cmd reads the complete batch
                    ' rather than a partly flushed file.
                    fs.Close()
                    ' Shell waits for the batch to end, so this method finishes only after the
                    ' copy does and a second print cannot rewrite C:\Bar.txt or runbar.bat
                    ' while the first batch is still using them.
                    Shell(Application.StartupPath & "\runbar.bat", AppWinStyle.MinimizedFocus, True)

                Else
                    ' This branch ignores the value of bpPrinterPort and always copies to LPT1.
                    If Not File.Exists(Application.StartupPath & "\runbar.bat") Then
                        ' The local-port branch rewrites the same runbar.bat, so the two branches
                        ' never leave different batch files side by side.
                        fs = New StreamWriter(Application.StartupPath & "\runbar.bat")
                    Else
                        fs = New StreamWriter(Application.StartupPath & "\runbar.bat")
                        fs.Write("")
                    End If

                    ' The builder is replaced again, this time holding only the single copy line.
                    mystr_barcode = New StringBuilder
                    ' cmd copy still treats LPT1 without a colon as the device.
                    mystr_barcode.AppendLine("Copy C:\Bar.txt LPT1")
                    fs.Write(mystr_barcode.ToString)
                    fs.AutoFlush = True
                    ' Closing here releases runbar.bat before Shell runs it.
                    fs.Close()
                    ' This also waits for the batch to end, the same as the shared-printer branch.
                    Shell(Application.StartupPath & "\runbar.bat", AppWinStyle.MinimizedFocus, True)

                End If




            End If

        Catch ex As Exception
            ' The caller receives the same exception object, so its type and message are
            ' unchanged.
            Throw ex

        End Try
    End Sub
End Class
