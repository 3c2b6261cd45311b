' Builds the landscape Merchandise Report in the AxViewPro1 preview control for MERCH sales
' between gStartDate and gEndDate. Each sale row from financials becomes one pipe-delimited line,
' with the buyer name looked up in theCustomers, and is staged in the Fields table of a freshly
' copied Report.mdb. That table is then read back ordered by sale time and buyer, and each line is
' printed with a page break whenever CurrentY passes 9360. Grand totals and credit totals by card
' brand follow at the end. PScroll.Maximum serves as the page count: it starts at 1 and grows by
' one with each NewPage.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.Math


Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    Sub doMerchandise()
        ' Page count starts at one page; each page break below raises Maximum, and the final "Page
        ' 1 of" label reads it.
        PScroll.Minimum = 1
        PScroll.Maximum = 1

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        AxViewPro1.StartDoc()
        AxViewPro1.Orientation = VIEWPR32Lib.enumOrientation.ORIENTATION_LANDSCAPE
        TopOfPage("Merchandise Report")

        AxViewPro1.CurrentY += 350
        AxViewPro1.FontSize = 10
        AxViewPro1.FontBold = True
        AxViewPro1.FontItalic = False
        AxViewPro1.CurrentX = 800
        ' These widths apply to every later Table row until reset, so each page break restores the
        ' same format before reprinting the header.
        AxViewPro1.TableFormat = ("2800|2800|1500|1500|1500|1500|1800")
        AxViewPro1.Table = ("Last, First name|Sale Date|Cash|Check|Credit|Total")
        AxViewPro1.FontBold = False
        AxViewPro1.CurrentY += 350

        Try
            ' The report database is rebuilt from the template on every run so the Fields table
            ' starts empty. A failed delete is ignored because the copy below overwrites the file
            ' anyway, and a failed copy stops the report.
            System.IO.File.Delete(Application.StartupPath & "\Reports\Report.mdb")
        Catch ex As Exception

        End Try

        Try
            ' The template is copied over any leftover file (overwrite is True), so the staging
            ' table never carries rows from an earlier run.
            System.IO.File.Copy(driveMap & "\MT_DBases" & "\MT_Report.mdb", Application.StartupPath & "\Reports\Report.mdb", True)
        Catch ex As Exception
            MsgBox("There was an error preparing the REPORT database: " & ex.Message, MsgBoxStyle.Information, "Sorry")
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Exit Sub
        End Try

        Dim tCommand As New OleDbCommand

        ' tCommand borrows glbDBConn right after it is pointed at the copied report file, so every
        ' INSERT below lands in that file.
        theDBClass.ArchDBConnect(Application.StartupPath & "\Reports\Report.mdb")
        tCommand.Connection = theDBClass.glbDBConn

        Dim this_SQL As String = "INSERT INTO [Fields] ("
        ' Indexes 0 to 3 line up with Sale_Item; index 4 collects cards whose first digit matches
        ' none of them.
        Dim RealRsp(0 To 4) As Integer        ' Holds the credit totals by card type

        ' Only entries 0 to 3 are ever compared, because the matching loop stops at 3.
        Dim Sale_Item() As String = {4, 6, 5, 3, Nothing}      'first digit of Visa, Discover, MasterCard, Amex
        Dim i, j As Integer
        Dim K As Decimal

        Dim theDS = New System.Data.DataSet
        ' Dates go inside # delimiters as Jet date literals, and sales whose cash, check and
        ' credit are all zero are excluded.
        theDS = theDBClass.getDatasetSubset(1, "SELECT [Memo], [TotalForSale], [AmountThisSeat], [Timestamp], [PurchCategory], [CustomerID], [CheckNumber], [CreditCardNumber] " & _
                                         " FROM [financials] WHERE ([Timestamp]>= #" & JetDate(gStartDate) & _
                                         "# and [Timestamp]<= #" & JetDate(gEndDate) & "#) " & _
                                         " and [TransactionType]='MERCH' and [TotalForSale]<>'0|0|0'", "")
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the MERCHANDISE SALES: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Me.Cursor = System.Windows.Forms.Cursors.Default
            theDBClass.CloseGlbDB()
            Exit Sub
        End If

        Dim tempDS As DataSet
        Dim tempTime As DateTime
        Dim OutStr, PurchCategory As String
        Dim TempArr() As String
        Dim CardNum As String
        Dim TotValTM, CashRev, CheckRev, CredRev, TotValue_Sale As Decimal

        If IsNothing(theDS) = False AndAlso theDS.Tables(0).Rows.Count <> 0 Then

            ' The loop reassigns theDS for each customer lookup, so the sale rows are walked from
            ' this separate copy.
            tempDS = theDS.Copy
            For j = 0 To tempDS.Tables(0).Rows.Count - 1

                tempTime = tempDS.Tables(0).Rows(j)("TimeStamp")
                PurchCategory = tempDS.Tables(0).Rows(j)("PurchCategory")

                If tempDS.Tables(0).Rows(j)("CheckNumber") IsNot DBNull.Value Then
                    ' glbCheckNumber is set for every row, so a row without a check number never
                    ' inherits the previous row's value.
                    glbCheckNumber = tempDS.Tables(0).Rows(j)("CheckNumber")
                Else
                    glbCheckNumber = ""
                End If
                TotValTM = 0
                ' TotalForSale holds "cash|check|credit". For example, "10|0|25.5" prints $10.00,
                ' $0.00 and $25.50, gives a row total of $35.50, and sets K to 25.5 for the card
                ' tally.
                TempArr = tempDS.Tables(0).Rows(j)("TotalForSale").ToString.Split("|")
                OutStr = Format(TempArr(0), "currency") & "|"
                TotValTM += CDec(Val(TempArr(0)))
                CashRev += CDec(Val(TempArr(0)))
                ' A check number is shown in braces inside the Check column cell.
                OutStr &= Format(TempArr(1), "currency") & IIf(glbCheckNumber <> "", "{" & glbCheckNumber & "}|", "|")
                TotValTM += CDec(Val(TempArr(1)))
                CheckRev += CDec(Val(TempArr(1)))
                OutStr &= Format(TempArr(2), "currency") & "|"
                TotValTM += CDec(Val(TempArr(2)))
                CredRev += CDec(Val(TempArr(2)))
                K = Val(TempArr(2))
                ' TotValTM is reset for each row, while TotValue_Sale keeps the running grand
                ' total printed at the end.
                TotValue_Sale += TotValTM
                OutStr &= Format(TotValTM, "currency") & "|"

                Dim CustID As Integer = tempDS.Tables(0).Rows(j)("CustomerID")
                ' CustomerID -1 or 0 marks a sale with no customer record. It is labelled Fast
                ' Merch Sale without a lookup.
                If CustID <> -1 And CustID <> 0 Then    'FastMerch Sale should have a CustID of 0 from CashRegister

                    theDS = New System.Data.DataSet
                    theDS = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & CustID, "")
                    If theDBClass.DBErrorString <> "" Then
                        MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                        Me.Cursor = System.Windows.Forms.Cursors.Default
                        theDBClass.CloseGlbDB()
                        Exit Sub
                    End If
                    If IsNothing(theDS) = False AndAlso theDS.Tables(0).Rows.Count <> 0 Then
                        ' Name and sale time are put in front of the amounts, so Field1 holds a
                        ' complete table row for the later printing pass.
                        OutStr = theDS.Tables(0).Rows(0)("LastName") & ", " & theDS.Tables(0).Rows(0)("FirstName") & "|" & tempTime & "|" & OutStr
                        theDS.Clear()
                        theDS.Dispose()
                        theDS = Nothing
                    Else
                        OutStr = "{Name Not Found}|" & tempTime & "|" & OutStr
                    End If

                Else
                    OutStr = "Fast Merch Sale|" & tempTime & "|" & OutStr

                End If

                ' Keeps the Memo text after the word "purchased", skipping its 9 letters, and
                ' stores it in Field3 as the detail text printed under the row.
                Dim OtherInfo = "Merchandise..." & tempDS.Tables(0).Rows(j)("Memo").ToString.Substring(tempDS.Tables(0).Rows(j)("Memo").ToString.IndexOf("purchased") + 9) & "   :"
                If K <> 0 Then
                    'Accumulate which credit card was used
                    Dim mycypher As New cypher
                    CardNum = ""
                    If Not IsDBNull(tempDS.Tables(0).Rows(j)("CreditCardNumber")) Then
                        CardNum = mycypher.DecryptString((tempDS.Tables(0).Rows(j)("CreditCardNumber")), "CARD_KEY_PLACEHOLDER", "CARD_IV_PLACEHOLDER")
                    End If
                    If CardNum <> "" Then
                        ' The card's first digit selects the bucket. For example, a number
                        ' starting with 6 matches Sale_Item(1), so K is added to RealRsp(1), the
                        ' Discover total.
                        For i = 0 To 3
                            If Sale_Item(i) = Val(CardNum.Substring(0, 1)) Then   'get the first number on the credit card
                                RealRsp(i) += K
                                Exit For
                            End If
                        Next i

                        ' When no digit matches, the For loop finishes with i at 4, so the amount
                        ' goes to the OTHER bucket.
                        If i = 4 Then
                            RealRsp(i) += K
                        End If
                    End If
                End If

                this_SQL = "INSERT INTO [Fields] ("
                this_SQL = this_SQL & "[Field1], [Field3], [Field10]) VALUES (?, ?, ?)"
                tCommand.CommandText = this_SQL
                tCommand.Parameters.Clear()
                tCommand.Parameters.AddWithValue("@Field1", OutStr)
                tCommand.Parameters.AddWithValue("@Field3", OtherInfo)
                ' Field10 is text in year-first form. Ordering by it sorts by date and time,
                ' and Field1 breaks ties by buyer name.
                tCommand.Parameters.AddWithValue("@Field10", Format(tempTime, "yyyy/MM/dd HH:mm:ss"))
                ' If an insert fails, that sale is left out of the printed list, but its amounts
                ' are already counted in the grand totals.
                Try
                    tCommand.ExecuteNonQuery()
                Catch ex As Exception

                End Try
            Next

            ' theDS may already be Nothing after a successful customer lookup. The Try absorbs the
            ' exception that Clear then raises.
            Try
                theDS.Clear()
                theDS.Dispose()
                theDS = Nothing
            Catch ex As Exception

            End Try
        End If

        'Now read the data

        theDS = theDBClass.getRPTDataset("\Reports\Report.mdb", "SELECT * FROM [Fields] ORDER BY [Field10], [Field1] ")
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the REPORTs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Me.Cursor = System.Windows.Forms.Cursors.Default
            theDBClass.CloseGlbDB()
            Try
                theDBClass.CloseRPTDB()
            Catch ex As Exception

            End Try
            Exit Sub
        End If

        If theDS IsNot Nothing AndAlso theDS.Tables(0).Rows.Count <> 0 Then
            For j = 0 To theDS.Tables(0).Rows.Count - 1
                'Print the name as a table heading
                AxViewPro1.FontSize = 10
                AxViewPro1.FontBold = False
                AxViewPro1.FontItalic = False

                AxViewPro1.CurrentX = 800
                ' Field1 already contains the pipe-separated cells, so it prints straight into the
                ' seven-column format set at the top of the page.
                AxViewPro1.Table = theDS.Tables(0).Rows(j).Item("Field1")
                AxViewPro1.CurrentY += 250

                AxViewPro1.CurrentX = 800
                AxViewPro1.FontSize = 8
                AxViewPro1.FontBold = False
                AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.OBJECT_ALIGN_DEFAULT
                Dim BrokenString() As String
                OutStr = theDS.Tables(0).Rows(j).Item("Field3")
                ' Each "@"-separated piece of the detail text prints as its own 8-point italic
                ' line, 150 units apart.
                BrokenString = OutStr.Split(Chr(64))     'break on the "@" token
                AxViewPro1.FontItalic = True
                For i = 0 To UBound(BrokenString)
                    AxViewPro1.Table = BrokenString(i)
                    AxViewPro1.CurrentY += 150

                    ' =========================================
                    If AxViewPro1.CurrentY > 9360 Then
                        AxViewPro1.NewPage()
                        TopOfPage("Merchandise Report")

                        AxViewPro1.CurrentY += 350
                        AxViewPro1.FontSize = 10
                        AxViewPro1.FontBold = True
                        AxViewPro1.FontItalic = False
                        AxViewPro1.CurrentX = 800
                        AxViewPro1.TableFormat = ("2800|2800|1500|1500|1500|1500|1800")
                        AxViewPro1.Table = ("Last, First name|Sale Date|Cash|Check|Credit|Total")
                        AxViewPro1.FontBold = False
                        AxViewPro1.CurrentY += 350

                        ' Each page break adds one to the page count and shows the scrollbar and
                        ' page label, which are only useful with more than one page.
                        PScroll.Maximum += 1
                        PScroll.Visible = True
                        PageLbl.Visible = True
                        AxViewPro1.FontItalic = True
                        AxViewPro1.FontBold = False
                    End If
                    ' =========================================
                Next i

                AxViewPro1.CurrentY += 250
            Next j
        End If

        '===============================
        AxViewPro1.CurrentY += 750
        AxViewPro1.FontSize = 12
        AxViewPro1.FontBold = True
        AxViewPro1.FontItalic = False
        AxViewPro1.CurrentX = 800


        AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.OBJECT_ALIGN_DEFAULT
        AxViewPro1.FontSize = 12
        ' The empty second cell leaves the Sale Date column blank, so the four sums line up under
        ' Cash, Check, Credit and Total.
        AxViewPro1.Table = "Grand Totals|" & "|" & Format(CashRev, "currency") & "|" & Format(CheckRev, "currency") & "|" & Format(CredRev, "currency") & "|" & Format(TotValue_Sale, "currency")

        AxViewPro1.CurrentY += 450
        AxViewPro1.FontSize = 10
        AxViewPro1.FontBold = True

        ' Moves the card-brand summary to a new page, titled Settlement Report, if the grand
        ' totals pushed the position past the page limit.
        If AxViewPro1.CurrentY > 9360 Then
            AxViewPro1.NewPage()

            PScroll.Maximum += 1
            PScroll.Visible = True
            PageLbl.Visible = True

            TopOfPage("Settlement Report")

            AxViewPro1.CurrentY += 350
            AxViewPro1.FontSize = 10
            AxViewPro1.FontBold = False
            AxViewPro1.FontItalic = False
        End If

        AxViewPro1.FontBold = True
        ' Narrow two-column layout: a card label and its amount.
        AxViewPro1.TableFormat = ("2500|1000")
        ' Visa and MasterCard are tallied separately (indexes 0 and 2) but printed as one combined
        ' figure.
        AxViewPro1.Table = "VISA/MASTERCARD: " & "|" & Format(RealRsp(0) + RealRsp(2), "currency")
        AxViewPro1.CurrentY += 175

        AxViewPro1.Table = "DISCOVER: " & "|" & Format(RealRsp(1), "currency")
        AxViewPro1.CurrentY += 175

        AxViewPro1.Table = "AMEX: " & "|" & Format(RealRsp(3), "currency")
        AxViewPro1.CurrentY += 175

        AxViewPro1.Table = "OTHER: " & "|" & Format(RealRsp(4), "currency")
        ' ===================================================
        AxViewPro1.EndDoc()
        ' Page numbering runs after EndDoc, when the final page count is known, before the first
        ' page is shown.
        PageNumbering()
        AxViewPro1.ShowPage(1)
        AxViewPro1.Action = 0

        PageLbl.Text = "Page 1 of " & PScroll.Maximum

        ' Both the financial connection and the report connection are closed. Closing the report
        ' connection is wrapped in Try so that a failure there does not end the method with an
        ' error.
        theDBClass.CloseGlbDB()
        Try
            theDBClass.CloseRPTDB()
        Catch ex As Exception

        End Try


    End Sub

End Class
