Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System

Partial Public Class frmCustHistory
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills List1 with one fixed-width text line per listed transaction for the customer in
    ''' CustIDText, and fills HList with hidden companion text; byWhat picks the ORDER BY. With
    ''' doingRefund set, only refundable ticket sales are listed, each carrying its theID. Otherwise
    ''' ticket sales with their later changes, gift card activity and merchandise sales are listed.
    ''' Both lists are emptied first, so any early exit leaves them empty.
    ''' </summary>
    Public Sub loadList(ByVal byWhat As Integer)
        Dim alreadyThere As Integer
        Dim sqlQuery As String
        Dim tmpStr As String
        Dim tmpSilStr As String
        Dim tmpPerfDStr As String
        Dim tmpShowStr As String
        Dim OrderStr As String = ""
        Dim tmpDS As DataSet
        Dim custCC As DataSet
        Dim perfSectionDS As DataSet

        ' The cursor is put back to Default before each early Exit Sub below and again at the end.
        Cursor = Cursors.WaitCursor
        List1.Items.Clear()
        HList.Items.Clear()

        'DETERMINE BY WHAT YOU WANT THE SALES ORDERED BY
        Select Case byWhat
            ' Values 1 to 5 are the ones the sort option handler sends for SortByOpt0 to
            ' SortByOpt4. A value outside 1 to 6 leaves OrderStr empty, so no ORDER BY is added
            ' and rows come back in the database's own order.
            Case 1
                OrderStr = " ORDER BY [Timestamp], [Seat]"
            Case 2
                OrderStr = " ORDER BY [TransactionType], [Seat]"
            Case 3
                OrderStr = " ORDER BY [Seat]"
            Case 4
                OrderStr = " ORDER BY [Show], [Seat]"
            Case 5
                ' Sorts on the Performance column rendered as text by Access's Format$ with
                ' "mm/dd/yy", then by seat.
                OrderStr = " ORDER BY Format$([Performance], ""mm/dd/yy""), [Seat]"
            Case 6
                OrderStr = " ORDER BY [AmountThisSeat], [Seat]"
        End Select

        ' In refund mode, CompChk on the customer form picks between two sets of sold rows.
        If doingRefund <> 0 Then
            'OBTAIN ALL TRANSACTIONS ASSOCIATED WITH THIS CUSTOMER FROM TABLE 'FINANCIALS'
            If frmCustomerInfo.form.CompChk.Checked = False Then
                ' Without CompChk, every SOLD or SOLD_EXCHG row of this customer qualifies.
                sqlQuery = "SELECT [PriceCode], [theID], [TransactionType], [show], [Performance], [Timestamp], [PurchCategory], [Memo], [TotalForSale], [Seat], [AmountThisSeat], [DiscountAmt], [TimestampUpdate], [FullShowName], [ServiceCharge], [Internet] FROM [financials] WHERE ([TransactionType]='SOLD' or [TransactionType]='SOLD_EXCHG') and [CustomerID]=" & CustIDText & OrderStr
            Else
                ' With CompChk, only SOLD rows whose PurchCategory is -96, -97, -98 or -99
                ' qualify.
                sqlQuery = "SELECT [PriceCode], [theID],[TransactionType], [show], [Performance], [Timestamp], [PurchCategory], [Memo], [TotalForSale], [Seat], [AmountThisSeat], [DiscountAmt], [TimestampUpdate], [FullShowName], [ServiceCharge], [Internet] FROM [financials] WHERE [TransactionType]='SOLD' and ([PurchCategory]=" & -96 & " or [PurchCategory]=" & -99 & " or [PurchCategory]=" & -98 & " or [PurchCategory]=" & -97 & ") and [CustomerID]=" & CustIDText & OrderStr
            End If
        Else
            'UNLESS DOING A REFUND, OBTAIN ALL TRANSACTIONS ASSOCIATED WITH THIS CUSTOMER FROM TABLE 'FINANCIALS'
            sqlQuery = "SELECT [PriceCode], [theID],[TransactionType], [show], [Performance], [Timestamp], [PurchCategory], [Memo], [TotalForSale], [Seat], [AmountThisSeat], [DiscountAmt], [TimestampUpdate], [FullShowName], [ServiceCharge], [Internet] FROM [financials] WHERE ([TransactionType]='SOLD' or [TransactionType]='SOLD_EXCHG') and [TransactionType]<>'SALEWIDE' and [CustomerID]=" & CustIDText & OrderStr
        End If
        Dim dsFin As DataSet = New DataSet()
        tmpDS = New DataSet
        custCC = New DataSet

        ' Database 1 is the project database, because any value other than theCUSTOMERDB goes to
        ' ProjectDBConn. That connection must already be open; extra is empty, so only a trailing
        ' space is added to the query.
        dsFin = theDBClass.getDatasetSubset(1, sqlQuery, "")
        ' DBErrorString is shared by every DBClass object and is cleared at the start of every
        ' query. This test therefore sees only the call just made.
        If theDBClass.DBErrorString <> "" Then
            Cursor = Cursors.Default
            MsgBox("There was an error retrieving the FINANCIALS: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Exit Sub
        End If

        ' tmpDS stays Nothing unless the query returned at least one row; the loop then works on a
        ' copy of dsFin rather than on dsFin itself.
        tmpDS = Nothing
        If Not dsFin Is Nothing Then
            If dsFin.Tables(0).Rows.Count <> 0 Then
                tmpDS = dsFin.Copy
            End If
        End If
        If Not tmpDS Is Nothing Then
            If tmpDS.Tables(0).Rows.Count <> 0 Then
                For finLoop As Integer = 0 To tmpDS.Tables(0).Rows.Count - 1
                    'MERCHANDISE DATA IS ADDED AFTER THE LOOP
                    If tmpDS.Tables(0).Rows(finLoop).Item("TransactionType") = "MERCH" Then
                        Continue For
                    End If
                    ' The show value is also used as a table name in the project database, queried
                    ' by performance date for its PerfID. Rows with a Null or empty show get blank
                    ' show and section columns.
                    If Not tmpDS.Tables(0).Rows(finLoop).Item("show") Is System.DBNull.Value Then
                        If tmpDS.Tables(0).Rows(finLoop).Item("show") <> "" Then
                            tmpShowStr = tmpDS.Tables(0).Rows(finLoop).Item("show")
                            ' The PerfID query just below drops the first three characters of
                            ' Performance, parses the rest with CDate and writes it back as an
                            ' Access #date# literal. When the rest is not a date, CDate throws and
                            ' the exception leaves loadList.
                            tmpSilStr = ""
                            'SELECT ROWS IN PERFORMANCE FROM THIS SHOW WITH SAME DATE
                            custCC = theDBClass.getDatasetSubset(1, "SELECT [PerfID] FROM [" & tmpShowStr & "] WHERE [Performances]=#" & CStr(CDate(tmpDS.Tables(0).Rows(finLoop).Item("Performance").ToString.Substring(3))) & "#", "")
                            tmpPerfDStr = tmpDS.Tables(0).Rows(finLoop).Item("Seat").ToString

                            ' Only the first matching PerfID is used. It names the seating table
                            ' SC_<show>_<PerfID>, which maps a seat's KnownAs text to a SectionID.
                            If Not custCC Is Nothing AndAlso custCC.Tables(0).Rows.Count <> 0 Then
                                'IF SILVER SEAT, SELECT SILVER SEATING FROM THIS SHOW
                                If tmpPerfDStr.IndexOf("$PKG$") <> -1 OrElse tmpPerfDStr.IndexOf("$OTF$") <> -1 Then
                                    ' Package and $OTF$ seats match on the text after the last "$"
                                    ' as a suffix. For example, Seat "$PKG$A12" gives KnownAs LIKE
                                    ' '%A12'. Single quotes are doubled so the seat text stays
                                    ' inside the SQL literal.
                                    perfSectionDS = theDBClass.getDatasetSubset(1, "SELECT [SectionID] FROM [SC_" & tmpShowStr & "_" & custCC.Tables(0).Rows(0).Item("PerfID") & "] WHERE ([KnownAs] LIKE '%" & tmpPerfDStr.Substring(tmpPerfDStr.LastIndexOf("$") + 1).Replace("'", "''") & "')", "")
                                Else
                                    ' Other seats match KnownAs exactly, either bare or prefixed
                                    ' with "$PKG$", so "A12" finds either "A12" or "$PKG$A12".
                                    perfSectionDS = theDBClass.getDatasetSubset(1, "SELECT [SectionID] FROM [SC_" & tmpShowStr & "_" & custCC.Tables(0).Rows(0).Item("PerfID") & "] WHERE ([KnownAs]='" & tmpPerfDStr.Replace("'", "''") & "' or [KnownAs]='$PKG$" & tmpPerfDStr.Replace("'", "''") & "')", "")
                                End If
                                ' custCC is emptied and replaced so it can be reused for the
                                ' section description lookup.
                                custCC.Clear()
                                custCC.Dispose()
                                custCC = Nothing
                                custCC = New DataSet
                                ' Inside this Try, a Nothing dataset or a missing row at either
                                ' step ends with tmpSilStr empty, so the section column is left
                                ' blank.
                                Try
                                    ' Only the first SectionID found is looked up in
                                    ' TheaterSections.
                                    custCC = theDBClass.getDatasetSubset(1, "SELECT [SectionDesc] FROM [TheaterSections] WHERE [SectionID]=" & perfSectionDS.Tables(0).Rows(0).Item("SectionID"), "")
                                    tmpSilStr = custCC.Tables(0).Rows(0).Item("SectionDesc")
                                    custCC.Clear()
                                    custCC.Dispose()
                                    custCC = Nothing
                                Catch ex As Exception
                                    tmpSilStr = ""
                                End Try

                                perfSectionDS.Clear()
                                perfSectionDS.Dispose()
                                perfSectionDS = Nothing
                            End If
                        Else
                            tmpShowStr = ""
                            tmpSilStr = ""
                        End If
                    Else
                        tmpShowStr = ""
                        tmpSilStr = ""
                    End If

                    ' Rows of these types, and rows with PurchCategory -97, are skipped unless the
                    ' complete history box is ticked.
                    If CompleteHistChk.Checked = False Then
                        If tmpDS.Tables(0).Rows(finLoop).Item("TransactionType") = "CREDIT" Or tmpDS.Tables(0).Rows(finLoop).Item("TransactionType") = "RSRV/AVAIL" Or tmpDS.Tables(0).Rows(finLoop).Item("PurchCategory") = -97 Or tmpDS.Tables(0).Rows(finLoop).Item("TransactionType") = "SOLD/CANCEL" Or tmpDS.Tables(0).Rows(finLoop).Item("TransactionType") = "SOLD/EXCHANGE" Or tmpDS.Tables(0).Rows(finLoop).Item("TransactionType") = "SOLD/EXCHG2" Or tmpDS.Tables(0).Rows(finLoop).Item("TransactionType") = "SOLD/REFUND" Or tmpDS.Tables(0).Rows(finLoop).Item("TransactionType") = "REF_2_GC" Then
                            'THESE ROWS ARE LISTED ONLY IN THE COMPLETE HISTORY
                            Continue For
                        End If
                    End If

                    ' The line is built column by column. Each field is appended, cut one
                    ' character short of its end column when too long, then padded with spaces up
                    ' to that column. So every field starts at a fixed position and an overflowing
                    ' field keeps one separating space.
                    tmpStr = Format$(CDate(tmpDS.Tables(0).Rows(finLoop).Item("Timestamp")), "MM/dd/yy")
                    tmpStr = tmpStr & Space(1)
                    If tmpDS.Tables(0).Rows(finLoop).Item("TransactionType") = "CREDIT" Then
                        tmpStr = tmpStr & "Credit"
                    ElseIf tmpDS.Tables(0).Rows(finLoop).Item("TransactionType") = "RSRV/AVAIL" Then
                        tmpStr = tmpStr & "Orig Rsrv"
                    ElseIf tmpDS.Tables(0).Rows(finLoop).Item("TransactionType") = "REFUND" Then
                        tmpStr = tmpStr & "Refund"
                    ElseIf tmpDS.Tables(0).Rows(finLoop).Item("PurchCategory") = -97 Then
                        tmpStr = tmpStr & "RSRVD"
                    Else
                        ' A true internet flag adds "(I)", so a web sale reads "Sold(I)".
                        tmpStr = tmpStr & "Sold" & IIf(CBool(tmpDS.Tables(0).Rows(finLoop).Item("internet")), "(I)", "")
                    End If
                    ' This second label is appended directly after the first one; for example, a
                    ' SOLD/CANCEL row reads "SoldCanceled".
                    If tmpDS.Tables(0).Rows(finLoop).Item("TransactionType") = "SOLD/CANCEL" Then
                        tmpStr = tmpStr & "Canceled"
                    ElseIf tmpDS.Tables(0).Rows(finLoop).Item("TransactionType") = "SOLD/EXCHANGE" Then
                        tmpStr = tmpStr & "Exchange"
                    ElseIf tmpDS.Tables(0).Rows(finLoop).Item("TransactionType") = "SOLD/REFUND" Then
                        tmpStr = tmpStr & "Refunded"
                    ElseIf tmpDS.Tables(0).Rows(finLoop).Item("TransactionType") = "REF_2_GC" Then
                        tmpStr = tmpStr & "Ref to GC"
                    End If

                    ' The "(Rsrvd)" marker also keeps the line out of the refund list below.
                    If InStr(tmpDS.Tables(0).Rows(finLoop).Item("Memo"), "Reserved") <> 0 Then
                        tmpStr = tmpStr & "(Rsrvd)"
                    End If

                    ' Worked example: "01/02/09 " is 9 characters, and "Sold(I)" plus "(Rsrvd)"
                    ' bring it to 23. That is cut to the 19 characters "01/02/09 Sold(I)(Rs" and
                    ' padded with one space to 20.
                    If tmpStr.Length > 20 Then
                        tmpStr = tmpStr.Substring(0, 19)
                    End If
                    tmpStr = tmpStr & Space(20 - tmpStr.Length)

                    ' The section description fills columns 20 to 33.
                    tmpStr = tmpStr & tmpSilStr
                    If tmpStr.Length > 34 Then
                        tmpStr = tmpStr.Substring(0, 33)
                    End If
                    tmpStr = tmpStr & Space(34 - tmpStr.Length)

                    ' The seat followed by " (" and the amount in currency format fills columns 34
                    ' to 55. Button1_Click reads the seat back from columns 34 to 48 and cuts it
                    ' just before "($", so this order and spacing must be kept. The symbol comes
                    ' from the current culture, like GetCurrencySymbol.
                    tmpStr = tmpStr & tmpDS.Tables(0).Rows(finLoop).Item("Seat") & " (" & Format$(Val(tmpDS.Tables(0).Rows(finLoop).Item("AmountThisSeat")), "currency") & ")"
                    If tmpStr.Length > 56 Then
                        tmpStr = tmpStr.Substring(0, 55)
                    End If
                    tmpStr = tmpStr & Space(56 - tmpStr.Length)

                    ' The show name fills columns 56 to 75.
                    tmpStr = tmpStr & tmpShowStr
                    If tmpStr.Length > 76 Then
                        tmpStr = tmpStr.Substring(0, 75)
                    End If
                    tmpStr = tmpStr & Space(76 - tmpStr.Length)

                    ' Performance starts at column 76. Button1_Click reads 26 characters from
                    ' there as the performance date and time.
                    tmpStr = tmpStr & tmpDS.Tables(0).Rows(finLoop).Item("Performance")
                    ' When the line runs past TotalSaleOffset it is cut to 103 characters, then it
                    ' is padded out to TotalSaleOffset, where the sale total goes.
                    If tmpStr.Length > TotalSaleOffset Then
                        tmpStr = tmpStr.Substring(0, 103)
                    End If
                    tmpStr = tmpStr & Space(TotalSaleOffset - tmpStr.Length)

                    tmpStr = tmpStr & tmpDS.Tables(0).Rows(finLoop).Item("TotalForSale")
                    If tmpStr.Length > AmountOffset Then
                        tmpStr = tmpStr.Substring(0, 156)
                    End If
                    tmpStr = tmpStr & Space(AmountOffset - tmpStr.Length)
                    ' The net amount is AmountThisSeat minus DiscountAmt, floored at zero. For
                    ' example, 25 and 5 give "20", while 10 and 15 give "0".
                    If (Val(tmpDS.Tables(0).Rows(finLoop).Item("AmountThisSeat")) - Val(tmpDS.Tables(0).Rows(finLoop).Item("DiscountAmt"))) < 0 Then
                        tmpStr = tmpStr & "0"
                    Else
                        tmpStr = tmpStr & Val(tmpDS.Tables(0).Rows(finLoop).Item("AmountThisSeat")) - Val(tmpDS.Tables(0).Rows(finLoop).Item("DiscountAmt"))
                    End If
                    ' The same cut-and-pad step places the service charge at ServiceChargeOffset,
                    ' the last visible field.
                    If tmpStr.Length > ServiceChargeOffset Then
                        tmpStr = tmpStr.Substring(0, 199)
                    End If
                    tmpStr = tmpStr & Space(ServiceChargeOffset - tmpStr.Length)

                    tmpStr = tmpStr & tmpDS.Tables(0).Rows(finLoop).Item("ServiceCharge")
                    ' add the fullshowname, purchase date and (hidden) priceCode to the end of the line

                    tmpShowStr = tmpDS.Tables(0).Rows(finLoop).Item("FullShowName") & "|" & Format$(CDate(tmpDS.Tables(0).Rows(finLoop).Item("Timestamp")), "MM/dd/yy HH:mm:00") & "|" & tmpDS.Tables(0).Rows(finLoop).Item("PriceCode")
                    ' tmpShowStr is reused and now holds FullShowName|timestamp|PriceCode, with
                    ' the seconds always written as 00. Button1_Click splits this entry on "|" and
                    ' takes the show name from field 0 without its first three characters, up to
                    ' the last "_".
                    HList.Items.Add(tmpShowStr)
                    If doingRefund <> 0 Then
                        ' In refund mode, only lines containing "Sold" and not marked "(Rsrvd)"
                        ' are offered.
                        If tmpStr.IndexOf("Sold") <> -1 AndAlso tmpStr.IndexOf("(Rsrvd)") = -1 Then
                            ' When no existing item equals tmpStr, the For loop finishes with
                            ' alreadyThere equal to List1.Items.Count, and only then is the line
                            ' added.
                            For alreadyThere = 0 To List1.Items.Count - 1
                                If Me.List1.Items.Item(alreadyThere) = tmpStr Then
                                    Exit For
                                End If
                            Next alreadyThere
                            If alreadyThere = List1.Items.Count OrElse List1.Items.Count = 0 Then
                                ' The row's theID is appended after 100 spaces and a "|", so it
                                ' sits far to the right of the visible columns and can be split
                                ' off by the last "|".
                                List1.Items.Add(tmpStr & Space(100) & "|" & tmpDS.Tables(0).Rows(finLoop).Item("theID"))
                            End If
                        End If
                    Else
                        ' Outside refund mode, every line that passed the filters is listed.
                        List1.Items.Add(tmpStr)
                    End If

                    ' When the row has a TimestampUpdate, a second line dated by that update shows
                    ' what became of the sale. It uses the same columns without the amount, and
                    ' the sale line's HList text is added with it.
                    If Not doingRefund Then
                        If Not tmpDS.Tables(0).Rows(finLoop).Item("TimestampUpdate") Is System.DBNull.Value Then
                            tmpStr = Format$(CDate(tmpDS.Tables(0).Rows(finLoop).Item("TimestampUpdate")), "MM/dd/yy")
                            tmpStr = tmpStr & Space(1)
                            ' Only these six types get a label; any other type leaves just the
                            ' update date in the first column.
                            If tmpDS.Tables(0).Rows(finLoop).Item("TransactionType") = "SOLD/CANCEL" Then
                                tmpStr = tmpStr & "Canceled"
                            ElseIf tmpDS.Tables(0).Rows(finLoop).Item("TransactionType") = "SOLD/EXCHANGE" Then
                                tmpStr = tmpStr & "Exchange"
                            ElseIf tmpDS.Tables(0).Rows(finLoop).Item("TransactionType") = "SOLD/EXCHG2" Then
                                tmpStr = tmpStr & "Exch2"
                            ElseIf tmpDS.Tables(0).Rows(finLoop).Item("TransactionType") = "SOLD/REFUND" Then
                                tmpStr = tmpStr & "Refunded"
                            ElseIf tmpDS.Tables(0).Rows(finLoop).Item("TransactionType") = "RSRV/AVAIL" Then
                                tmpStr = tmpStr & "Rsrv Ret"
                            ElseIf tmpDS.Tables(0).Rows(finLoop).Item("TransactionType") = "REF_2_GC" Then
                                tmpStr = tmpStr & "Ref to GC"
                            End If
                            If tmpStr.Length > 20 Then
                                tmpStr = tmpStr.Substring(0, 19)
                            End If
                            tmpStr = tmpStr & Space(20 - tmpStr.Length)

                            tmpStr = tmpStr & tmpSilStr
                            If tmpStr.Length > 34 Then
                                tmpStr = tmpStr.Substring(0, 33)
                            End If
                            tmpStr = tmpStr & Space(34 - tmpStr.Length)

                            ' Only the seat goes here, with no amount in brackets.
                            tmpStr = tmpStr & tmpDS.Tables(0).Rows(finLoop).Item("Seat")
                            If tmpStr.Length > 56 Then
                                tmpStr = tmpStr.Substring(0, 55)
                            End If
                            tmpStr = tmpStr & Space(56 - tmpStr.Length)

                            ' The raw show value goes in the show column; a Null gives an empty
                            ' field.
                            tmpStr = tmpStr & tmpDS.Tables(0).Rows(finLoop).Item("show")
                            If tmpStr.Length > 76 Then
                                tmpStr = tmpStr.Substring(0, 75)
                            End If
                            tmpStr = tmpStr & Space(76 - tmpStr.Length)

                            tmpStr = tmpStr & tmpDS.Tables(0).Rows(finLoop).Item("Performance")
                            ' The update line is added right after its sale line, and its HList
                            ' entry is the same text as the sale's.
                            List1.Items.Add(tmpStr)
                            HList.Items.Add(tmpShowStr)
                        End If
                    End If
                Next finLoop
                tmpDS.Clear()
                tmpDS.Dispose()
                tmpDS = Nothing
            End If
        End If

        'CHECK IF WE SHOULD BE DISPLAYING MERCHANDISE TRANSACTIONS ALSO
        If Not doingRefund Then
            ' Gift card sales, refunds and top-ups come from the customer database (0), which must
            ' already be open.
            tmpDS = theDBClass.getDatasetSubset(0, "SELECT * FROM [GCfinancials] WHERE ([TransactionType]='SOLD_GC' or [TransactionType]='SOLD/REFUND' or [TransactionType]='ADD_GC') and [CustomerID]=" & CustIDText, "")
            If theDBClass.DBErrorString <> "" Then
                Cursor = Cursors.Default
                MsgBox("There was an error retrieving the GCFINANCIALS: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Exit Sub
            End If

            If Not tmpDS Is Nothing Then
                If tmpDS.Tables(0).Rows.Count <> 0 Then
                    For finLoop As Integer = 0 To tmpDS.Tables(0).Rows.Count - 1
                        tmpStr = Format$(CDate(tmpDS.Tables(0).Rows(finLoop).Item("Timestamp")), "MM/dd/yy")
                        tmpStr = tmpStr & Space(1)
                        ' Gift card lines use the same column grid as ticket lines. The card's ID
                        ' takes the section column, and the performance column holds a single
                        ' space.
                        tmpStr = tmpStr & "Orig Sale"
                        If tmpStr.Length > 20 Then
                            tmpStr = tmpStr.Substring(0, 19)
                        End If
                        tmpStr = tmpStr & Space(20 - tmpStr.Length)

                        ' GiftCardID fills columns 20 to 33.
                        tmpStr = tmpStr & tmpDS.Tables(0).Rows(finLoop).Item("GiftCardID")
                        If tmpStr.Length > 34 Then
                            tmpStr = tmpStr.Substring(0, 33)
                        End If
                        tmpStr = tmpStr & Space(34 - tmpStr.Length)

                        tmpStr = tmpStr & "Gift Card - "
                        ' ADD_GC rows read "Gift Card - Card Add"; SOLD_GC and SOLD/REFUND rows
                        ' both read "Gift Card - Card Sold".
                        If tmpDS.Tables(0).Rows(finLoop).Item("TransactionType") = "ADD_GC" Then
                            tmpStr = tmpStr & "Card Add"
                        Else
                            tmpStr = tmpStr & "Card Sold"
                        End If
                        If tmpStr.Length > 76 Then
                            tmpStr = tmpStr.Substring(0, 75)
                        End If
                        tmpStr = tmpStr & Space(76 - tmpStr.Length)

                        ' The lone space stands in for the performance before the line is padded
                        ' out to TotalSaleOffset.
                        tmpStr = tmpStr & " "
                        If tmpStr.Length > TotalSaleOffset Then
                            tmpStr = tmpStr.Substring(0, 103)
                        End If
                        tmpStr = tmpStr & Space(TotalSaleOffset - tmpStr.Length)

                        tmpStr = tmpStr & tmpDS.Tables(0).Rows(finLoop).Item("TotalForSale")
                        If tmpStr.Length > AmountOffset Then
                            tmpStr = tmpStr.Substring(0, 156)
                        End If
                        tmpStr = tmpStr & Space(AmountOffset - tmpStr.Length)

                        ' AmountThisSeat is placed at AmountOffset with no further padding.
                        tmpStr = tmpStr & tmpDS.Tables(0).Rows(finLoop).Item("AmountThisSeat")
                        List1.Items.Add(tmpStr)
                        ' An empty HList entry keeps the HList index in step with this List1 line.
                        HList.Items.Add("")
                    Next finLoop
                    tmpDS.Clear()
                    tmpDS.Dispose()
                    tmpDS = Nothing
                End If
            End If

            ' Merchandise sales come from the project database and are filtered by glbCustomerID,
            ' not CustIDText.
            tmpDS = theDBClass.getDatasetSubset(1, "SELECT * FROM [financials] WHERE [TransactionType]='MERCH' and [CustomerID]=" & glbCustomerID, "")
            If theDBClass.DBErrorString <> "" Then
                Cursor = Cursors.Default
                MsgBox("There was an error retrieving the MERH SALES: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Exit Sub
            End If

            If Not tmpDS Is Nothing Then
                If tmpDS.Tables(0).Rows.Count <> 0 Then
                    For finLoop As Integer = 0 To tmpDS.Tables(0).Rows.Count - 1
                        ' The timestamp is passed to Format$ directly, without CDate.
                        tmpStr = Format$(tmpDS.Tables(0).Rows(finLoop).Item("Timestamp"), "MM/dd/yy")
                        tmpStr = tmpStr & Space(1)
                        tmpStr = tmpStr & "Merch Sale"
                        ' Merchandise lines have a 21-wide label field, so they do not follow the
                        ' ticket columns.
                        If tmpStr.Length > 21 Then
                            tmpStr = tmpStr.Substring(0, 20)
                        End If
                        tmpStr = tmpStr & Space(21 - tmpStr.Length)
                        ' The memo fills columns 21 to 70.
                        tmpStr = tmpStr & tmpDS.Tables(0).Rows(finLoop).Item("memo")
                        If tmpStr.Length > 71 Then
                            tmpStr = tmpStr.Substring(0, 70)
                        End If
                        tmpStr = tmpStr & Space(71 - tmpStr.Length)

                        ' The line is padded straight to AmountOffset, where the merchandise
                        ' amount goes before the sale total.
                        If tmpStr.Length > AmountOffset Then
                            tmpStr = tmpStr.Substring(0, 156)
                        End If
                        tmpStr = tmpStr & Space(AmountOffset - tmpStr.Length)

                        ' The "00.00" format always gives two decimals and at least two whole
                        ' digits; for example, 5.5 becomes "05.50".
                        tmpStr = tmpStr & Format$(tmpDS.Tables(0).Rows(finLoop).Item("TotalAmtThisSale"), "00.00")
                        If tmpStr.Length > TotalSaleOffset Then
                            tmpStr = tmpStr.Substring(0, 103)
                        End If
                        tmpStr = tmpStr & Space(TotalSaleOffset - tmpStr.Length)

                        tmpStr = tmpStr & tmpDS.Tables(0).Rows(finLoop).Item("TotalForSale")
                        ' The line contains "Merch", which Button1_Click checks so that it leaves
                        ' the report filters blank for it.
                        List1.Items.Add(tmpStr)
                        HList.Items.Add("")
                    Next finLoop
                    tmpDS.Clear()
                    tmpDS.Dispose()
                    tmpDS = Nothing
                End If
            End If

            ' Gift card redemptions come from the customer database and are listed as "Redeemed"
            ' lines.
            tmpDS = theDBClass.getDatasetSubset(0, "SELECT * FROM [GCfinancials] WHERE [TransactionType]='REDEEM_GC' and [CustomerID]=" & CustIDText, "")
            If theDBClass.DBErrorString <> "" Then
                Cursor = Cursors.Default
                MsgBox("There was an error retrieving the GCFINANCIALS: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Exit Sub
            End If

            If Not tmpDS Is Nothing Then
                If tmpDS.Tables(0).Rows.Count <> 0 Then
                    For finLoop As Integer = 0 To tmpDS.Tables(0).Rows.Count - 1
                        ' The label, card ID and "Gift Card" text use the same columns as the gift
                        ' card sale lines above.
                        tmpStr = Format$(CDate(tmpDS.Tables(0).Rows(finLoop).Item("Timestamp")), "MM/dd/yy")
                        tmpStr = tmpStr & Space(1)
                        tmpStr = tmpStr & "Redeemed"
                        If tmpStr.Length > 20 Then
                            tmpStr = tmpStr.Substring(0, 19)
                        End If
                        tmpStr = tmpStr & Space(20 - tmpStr.Length)

                        tmpStr = tmpStr & tmpDS.Tables(0).Rows(finLoop).Item("GiftCardID")
                        If tmpStr.Length > 34 Then
                            tmpStr = tmpStr.Substring(0, 33)
                        End If
                        tmpStr = tmpStr & Space(34 - tmpStr.Length)

                        tmpStr = tmpStr & "Gift Card"
                        If tmpStr.Length > 76 Then
                            tmpStr = tmpStr.Substring(0, 75)
                        End If
                        tmpStr = tmpStr & Space(76 - tmpStr.Length)

                        tmpStr = tmpStr & " "
                        If tmpStr.Length > TotalSaleOffset Then
                            tmpStr = tmpStr.Substring(0, 103)
                        End If
                        ' Len and .Length give the same count here, so the total lands at
                        ' TotalSaleOffset as in the other lines.
                        tmpStr = tmpStr & Space(TotalSaleOffset - Len(tmpStr))

                        tmpStr = tmpStr & tmpDS.Tables(0).Rows(finLoop).Item("TotalForSale")
                        List1.Items.Add(tmpStr)
                        HList.Items.Add("")
                    Next finLoop
                    tmpDS.Clear()
                    tmpDS.Dispose()
                    tmpDS = Nothing
                End If
            End If

            ' Gift card refunds are listed last, with the same layout and the label "Refund".
            tmpDS = theDBClass.getDatasetSubset(0, "SELECT * FROM [GCfinancials] WHERE [TransactionType]='REFUND' and [CustomerID]=" & CustIDText, "")
            If theDBClass.DBErrorString <> "" Then
                Cursor = Cursors.Default
                MsgBox("There was an error retrieving the GCFINANCIALS: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Exit Sub
            End If

            If Not tmpDS Is Nothing Then
                If tmpDS.Tables(0).Rows.Count <> 0 Then
                    For finLoop As Integer = 0 To tmpDS.Tables(0).Rows.Count - 1
                        tmpStr = Format$(CDate(tmpDS.Tables(0).Rows(finLoop).Item("Timestamp")), "MM/dd/yy")
                        tmpStr = tmpStr & Space(1)
                        tmpStr = tmpStr & "Refund"
                        If tmpStr.Length > 20 Then
                            tmpStr = tmpStr.Substring(0, 19)
                        End If
                        tmpStr = tmpStr & Space(20 - tmpStr.Length)

                        tmpStr = tmpStr & tmpDS.Tables(0).Rows(finLoop).Item("GiftCardID")
                        If tmpStr.Length > 34 Then
                            tmpStr = tmpStr.Substring(0, 33)
                        End If
                        tmpStr = tmpStr & Space(34 - tmpStr.Length)

                        tmpStr = tmpStr & "Gift Card"
                        If tmpStr.Length > 76 Then
                            tmpStr = tmpStr.Substring(0, 75)
                        End If
                        tmpStr = tmpStr & Space(76 - tmpStr.Length)

                        tmpStr = tmpStr & " "
                        If tmpStr.Length > TotalSaleOffset Then
                            tmpStr = tmpStr.Substring(0, 103)
                        End If
                        tmpStr = tmpStr & Space(TotalSaleOffset - Len(tmpStr))

                        ' These lines end with the sale total and carry no per-item amount.
                        tmpStr = tmpStr & tmpDS.Tables(0).Rows(finLoop).Item("TotalForSale")
                        List1.Items.Add(tmpStr)
                        HList.Items.Add("")
                    Next finLoop
                End If
            End If
        End If
        ' The cursor is reset only when loadList reaches its end; each early exit above resets it
        ' separately.
        Cursor = Cursors.Default
    End Sub
End Class
