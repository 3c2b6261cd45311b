' Builds two gift card reports in the form's AxViewPro1 preview: a sales listing with cash, check
' and credit totals, and a list of cards with their remaining balances. Each report replaces
' Reports\Report.mdb with a copy of the template, reads source rows through theDBClass and looks
' up customer names. It inserts one preformatted, pipe-delimited row per record into the Fields
' table. It then closes that connection, reads the rows back sorted through getRPTDataset, and
' draws them as table rows, repeating the header on each new page. PScroll.Maximum counts the
' pages and feeds PageNumbering and the page label, so each report resets it to 1 first.
Imports System.Data.OleDb
Imports System.IO
Imports VB = Microsoft.VisualBasic
Partial Public Class frmReport
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "
#End Region
    ''' <summary>
    ''' For each SOLD_GC or ADD_GC row in the date range, splits its stored "cash|check|credit"
    ''' amounts into one display row. It adds those amounts to the three grand totals and buckets
    ''' nonzero credit amounts by the first digit of the decrypted card number. Rows are staged in
    ''' the Fields table, then printed in timestamp order, followed by a totals row and a per-card
    ''' breakdown.
    ''' </summary>
    Public Sub doGiftCardSales()
        Dim thisTimeStamp As String
        Dim parts() As String
        Dim theTotal As Decimal
        Dim grandTotalCash As Decimal
        Dim grandTotalCheck As Decimal
        Dim grandTotalCredit As Decimal

        Dim custName As String
        Dim Line As String
        Dim temp As String
        Dim tempTot As Decimal
        Dim idx As Integer
        Dim cryptor As cypher
        Dim plainStr As String
        Dim tempCCard As String
        Dim Pos As Integer
        Dim srchStr As String
        Dim tempAmount As Decimal
        Dim theCustomerID As Long

        Dim customers As DataSet
        Dim fields As DataSet
        ' The arrays hold five slots (0 to 4). Slots 0 to 3 match the leading digit listed in
        ' theCards, and slot 4 collects any credit amount whose leading digit matches none of
        ' them.
        Dim theCards(4) As Integer
        Dim CardTotals(4) As Decimal

        theCards(0) = 4
        theCards(1) = 6
        theCards(2) = 5
        theCards(3) = 3

        ' Setting Minimum and Maximum to 1 restarts the page count. Each NewPage below adds one to
        ' Maximum.
        PScroll.Minimum = 1
        PScroll.Maximum = 1
        AxViewPro1.StartDoc()
        AxViewPro1.Orientation = 1

        TopOfPage("Gift Card Sales Summary")
        AxViewPro1.FontSize = 14
        AxViewPro1.FontBold = True
        AxViewPro1.FontItalic = False
        AxViewPro1.CalcTextWidth = "Purchases and Additions (Across all Projects)"
        ' Centers the title: half the page width, minus half the measured object width, minus the
        ' left margin. CalcTextWidth is set to the same string first so that ObjectWidth refers to
        ' it.
        AxViewPro1.CurrentX = CInt(AxViewPro1.PageWidth / 2 - AxViewPro1.ObjectWidth / 2 - AxViewPro1.MarginLeft)
        AxViewPro1.Text = "Purchases and Additions (Across all Projects)"
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450

        AxViewPro1.FontSize = 10
        AxViewPro1.FontBold = True
        AxViewPro1.FontItalic = False
        AxViewPro1.CurrentX = 800
        AxViewPro1.ObjectAlign = 0
        ' Six column widths that match the six pipe-separated cells of the header and of every
        ' data row built below.
        AxViewPro1.TableFormat = "3000|2800|1750|1750|1750|1800"
        AxViewPro1.Table = "Last, First name (Card#)|Sale Date|Cash|Check|Credit|Total"
        AxViewPro1.FontBold = False

        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350

        ' Report.mdb is replaced by a fresh copy of the template each run so the Fields table
        ' starts empty. A failed delete is ignored, and a failed copy stops the report.
        Try
            File.Delete(Application.StartupPath & "\Reports\Report.mdb")

        Catch es As Exception
        End Try

        Try
            File.Copy(driveMap & "\MT_DBases\MT_Report.mdb", Application.StartupPath & "\Reports\Report.mdb", True)
        Catch es As Exception
            VB.MsgBox("There was an error preparing the report database: " & es.Message, MsgBoxStyle.Information, "Sorry")
            Exit Sub
        End Try

        Dim sqlCmd As New OleDb.OleDbCommand            ' this  is the command object that will post the fields to the RPT database
        theDBClass.ArchDBConnect(Application.StartupPath & "\Reports\Report.mdb")

        customers = New DataSet

        ' Both date bounds are inclusive and are inserted as Jet #date# literals taken from the
        ' Date values written month-first by JetDate.
        customers = theDBClass.getDatasetSubset(0, "SELECT * FROM [GCfinancials] WHERE ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#) and ([TransactionType]='SOLD_GC' or [TransactionType]='ADD_GC')", "")

        ' A nonempty DBErrorString means the query failed. The report stops after closing the
        ' connection, and no page is finished.
        If theDBClass.DBErrorString <> "" Then
            VB.MsgBox("There was an error retrieving the GIFT_CARD_Financials: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            theDBClass.CloseGlbDB()
            Exit Sub
        End If

        If (customers Is Nothing) Then
            VB.MsgBox("There were no GIFT CARDS sold ", MsgBoxStyle.Information, "Sorry")
            theDBClass.CloseGlbDB()
            Exit Sub
        End If

        Pos = 2

        cryptor = New cypher

        sqlCmd.Connection = theDBClass.glbDBConn                            ' this is the connection to the RPT database

        srchStr = "INSERT INTO [Fields] ("

        fields = New DataSet
        If Not (customers Is Nothing) Then
            If customers.Tables(0).Rows.Count <> 0 Then
                ' The rows are copied into fields because the customers variable is reused inside
                ' the loop for each customer lookup, which would otherwise replace the rows being
                ' walked.
                fields = customers.Copy
                For idx = 0 To fields.Tables(0).Rows.Count - 1
                    thisTimeStamp = fields.Tables(0).Rows(idx).Item("TimeStamp")

                    ' TotalForSale is expected as three pipe-separated amounts, cash|check|credit.
                    ' For example, "10|0|25.5" yields the cells "10.00|0.00|25.50|35.50", adds
                    ' 35.50 to theTotal, and sets tempAmount to 25.5.
                    temp = fields.Tables(0).Rows(idx).Item("TotalForSale").ToString
                    parts = temp.Split("|")
                    Line = Format(CDec(parts(0)), "#,##0.00") & "|"
                    tempTot = CDec(Val(parts(0)))
                    grandTotalCash = grandTotalCash + CDec(Val(parts(0)))
                    ' When glbCheckNumber is nonempty, it is appended in braces after the check
                    ' amount, inside the same cell.
                    Line = Line & Format(CDec(parts(1)), "#,##0.00") & IIf(glbCheckNumber <> "", "{" & glbCheckNumber & "}|", "|")
                    tempTot = tempTot + CDec(Val(parts(1)))
                    grandTotalCheck = grandTotalCheck + CDec(Val(parts(1)))
                    Line = Line & Format(CDec(parts(2)), "#,##0.00") & "|"
                    tempTot = tempTot + CDec(Val(parts(2)))
                    grandTotalCredit = grandTotalCredit + CDec(Val(parts(2)))
                    tempAmount = CDec(Val(parts(2)))
                    Line = Line & Format(tempTot, "#,##0.00")
                    theTotal = theTotal + tempTot

                    theCustomerID = fields.Tables(0).Rows(idx).Item("CustomerID")

                    ' A CustomerID of -1 or 0 marks a sale with no customer. Those rows are
                    ' labelled "Fast Sale" and skip both the name lookup and the per-card
                    ' bucketing, so their credit counts only in grandTotalCredit.
                    If theCustomerID <> -1 And theCustomerID <> 0 Then
                        customers = New DataSet
                        customers = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & theCustomerID, "")

                        If theDBClass.DBErrorString <> "" Then
                            VB.MsgBox("There was an error retrieving the Customer Info: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                            theDBClass.CloseGlbDB()
                            Exit Sub
                        End If
                        If Not (customers Is Nothing) AndAlso customers.Tables(0).Rows.Count <> 0 Then
                            custName = customers.Tables(0).Rows(0).Item("LastName") & ", " & customers.Tables(0).Rows(0).Item("FirstName")
                            Try
                                ' Substring throws when the name is shorter than 24 characters.
                                ' The empty Catch then keeps the full name, so only longer names
                                ' are cut to 24. "Smith, John" stays as it is.
                                custName = custName.Substring(0, 24)
                            Catch ex1 As Exception
                            End Try
                            custName = custName & " (" & fields.Tables(0).Rows(idx).Item("GiftCardID") & ")"
                            ' The name and timestamp cells are put in front of the amount cells,
                            ' completing the six columns: name (card), date, cash, check, credit,
                            ' total.
                            Line = custName & "|" & thisTimeStamp & "|" & Line
                            customers.Clear()
                            customers.Dispose()
                            customers = Nothing
                        Else
                            Line = "{Name Not Found}|" & thisTimeStamp & "|" & Line
                        End If

                        ' Only rows with a nonzero credit amount and a nonempty, non-null stored
                        ' card number are decrypted and bucketed.
                        If tempAmount <> 0 Then
                            If Not IsDBNull(fields.Tables(0).Rows(idx).Item("CreditCardNumber")) Then
                                If fields.Tables(0).Rows(idx).Item("CreditCardNumber") <> "" Then
                                    tempCCard = cryptor.DecryptString(fields.Tables(0).Rows(idx).Item("CreditCardNumber"), "CYPHER_KEY_PLACEHOLDER", "CYPHER_SALT_PLACEHOLDER")
                                    plainStr = tempCCard
                                    ' Compares the numeric value of the first character with each
                                    ' entry of theCards. A match adds tempAmount to that slot and
                                    ' leaves the loop early.
                                    For Pos = 0 To 3
                                        If theCards(Pos) = Val(plainStr.Substring(0, 1)) Then
                                            CardTotals(Pos) = CardTotals(Pos) + tempAmount
                                            Exit For
                                        End If
                                    Next
                                    ' When no entry matches, the For loop runs to completion and
                                    ' leaves Pos at 4, so the amount goes to the OTHER slot. After
                                    ' an early exit Pos is at most 3, and this branch is skipped.
                                    If Pos = 4 Then
                                        CardTotals(Pos) = CardTotals(Pos) + tempAmount
                                    End If
                                End If
                            End If
                        End If
                    Else
                        Line = "Fast Sale|" & thisTimeStamp & "|" & Line
                    End If
                    srchStr = "INSERT INTO [Fields] ("
                    ' Field10 holds the sort key and Field1 holds the whole pipe-delimited display
                    ' row, which is read back as a single table line.
                    srchStr = srchStr & "[Field10], [Field1]) VALUES (?, ?"

                    srchStr = srchStr & ")"

                    sqlCmd.CommandText = srchStr
                    sqlCmd.Parameters.Clear()
                    ' The zero-padded, year-first timestamp keeps the rows in time order when the
                    ' report query sorts by Field10.
                    sqlCmd.Parameters.AddWithValue("@Field10", Format(CDate(thisTimeStamp), "yyyy/MM/dd HH:mm:ss"))
                    sqlCmd.Parameters.AddWithValue("@Field1", Line)
                    ' A failed insert is swallowed, so that record simply does not appear in the
                    ' printed listing. The totals have already counted it.
                    Try
                        sqlCmd.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try

                Next idx

                fields.Clear()
                fields.Dispose()
                fields = Nothing

            End If

        End If

        customers = New DataSet
        ' Closes the connection used for the inserts before the same Report.mdb is read back
        ' through getRPTDataset.
        theDBClass.CloseGlbDB()
        customers = theDBClass.getRPTDataset("\Reports\Report.mdb", "SELECT * FROM [Fields] ORDER BY [Field10], [Field1]")

        If theDBClass.DBErrorString <> "" Then
            VB.MsgBox("There was an error retrieving the REPORTs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Try
                theDBClass.CloseRPTDB()
            Catch ex As Exception
            End Try
            Exit Sub
        End If

        If Not (customers Is Nothing) Then
            If customers.Tables(0).Rows.Count <> 0 Then

                For idx = 0 To customers.Tables(0).Rows.Count - 1
                    AxViewPro1.FontSize = 10
                    AxViewPro1.FontBold = False
                    AxViewPro1.FontItalic = False
                    AxViewPro1.CurrentX = 800

                    ' Field1 already holds all six cells separated by pipes, so assigning it to
                    ' Table draws a complete row.
                    custName = customers.Tables(0).Rows(idx).Item("Field1")
                    AxViewPro1.Table = custName

                    AxViewPro1.CurrentY = AxViewPro1.CurrentY + 250
                    ' Each row advances 250 units. Once the vertical position passes 13 * 720 =
                    ' 9360, a new page is started with the page header, title and column header.
                    ' The page count is raised and the scroller and label are shown.
                    If AxViewPro1.CurrentY > 13 * 720 Then
                        AxViewPro1.NewPage()
                        TopOfPage("Gift Card Summary")
                        AxViewPro1.FontSize = 14
                        AxViewPro1.FontBold = True
                        AxViewPro1.FontItalic = False
                        AxViewPro1.CalcTextWidth = "Purchases (Across all Projects)"
                        AxViewPro1.CurrentX = CInt(AxViewPro1.PageWidth / 2 - AxViewPro1.ObjectWidth / 2 - AxViewPro1.MarginLeft)
                        AxViewPro1.Text = "Purchases (Across all Projects)"
                        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450

                        AxViewPro1.FontSize = 10
                        AxViewPro1.FontBold = True
                        AxViewPro1.FontItalic = False
                        AxViewPro1.CurrentX = 800
                        AxViewPro1.ObjectAlign = 0
                        AxViewPro1.TableFormat = "3000|2800|1750|1750|1750|1800"
                        AxViewPro1.Table = "Last, First name|Sale Date|Cash|Check|Credit|Total"
                        AxViewPro1.FontBold = False

                        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
                        PScroll.Maximum = PScroll.Maximum + 1
                        PScroll.Visible = True
                        PageLbl.Visible = True
                    End If
                Next idx

                customers.Copy()
                customers.Dispose()
                customers = Nothing

            End If

        End If

        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 250

        AxViewPro1.FontSize = 12
        ' The two leading empty cells leave the name and date columns blank, so the four grand
        ' totals line up under Cash, Check, Credit and Total.
        AxViewPro1.Table = "||" & Format(grandTotalCash, "currency") & "|" & Format(grandTotalCheck, "currency") & "|" & Format(grandTotalCredit, "currency") & "|" & Format(theTotal, "currency")
        AxViewPro1.ObjectAlign = 2
        AxViewPro1.CurrentX = 500

        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450

        AxViewPro1.FontSize = 10
        AxViewPro1.FontBold = True
        ' If the position is already past 8 * 720 = 5760, the card breakdown is moved to a new
        ' page, which is counted in PScroll.Maximum.
        If AxViewPro1.CurrentY > 8 * 720 Then
            AxViewPro1.NewPage()
            PScroll.Maximum = PScroll.Maximum + 1
            PScroll.Visible = True
            PageLbl.Visible = True
            TopOfPage("Purchases (Across all Projects)")
            AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
            AxViewPro1.FontSize = 10
            AxViewPro1.FontBold = False
            AxViewPro1.FontItalic = False
        End If

        AxViewPro1.TableFormat = "1500|1000"

        ' Slots 0 and 2 are added together for the first line, slots 1 and 3 each get their own
        ' line, and slot 4 is the catch-all.
        AxViewPro1.Table = "VISA/MASTERCARD: |" & Format(CardTotals(0) + CardTotals(2), "currency")
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 175
        AxViewPro1.Table = "DISCOVER: |" & Format(CardTotals(1), "currency")
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 175
        AxViewPro1.Table = "AMEX: |" & Format(CardTotals(3), "currency")
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 175
        AxViewPro1.Table = "OTHER: |" & Format(CardTotals(4), "currency")

        AxViewPro1.EndDoc()

        theDBClass.CloseGlbDB()

        Try
            theDBClass.CloseRPTDB()
        Catch ex As Exception
        End Try

        ' Page numbers are drawn only after EndDoc, when PScroll.Maximum holds the final page
        ' count. The preview then opens on page 1.
        PageNumbering()
        AxViewPro1.ShowPage(1)
        AxViewPro1.Action = 0

        PageLbl.Text = "Page 1 of " & PScroll.Maximum

    End Sub

    ''' <summary>
    ''' Lists gift cards with the purchaser name, card ID, remaining amount and last transaction
    ''' date. The GCOption buttons filter the cards, and whichWay chooses both the column order and
    ''' the sort. With 0 the name comes first and rows are sorted by name. With 1 the card ID comes
    ''' first and rows are sorted by Field2.
    ''' </summary>
    Public Sub doGiftCardSummary(ByVal whichWay As Integer)
        Dim custName As String
        Dim ID As String
        Dim thisCNT As Integer
        Dim customers As DataSet
        Dim fields As DataSet


        PScroll.Minimum = 1
        PScroll.Maximum = 1
        AxViewPro1.StartDoc()
        AxViewPro1.Orientation = 1

        Dim sqlCmd As New OleDb.OleDbCommand            ' this  is the command object that will post the fields to the RPT database
        customers = New DataSet
        AxViewPro1.CurrentY = 0

        TopOfPage("Gift Card Summary")

        AxViewPro1.FontSize = 14
        AxViewPro1.FontBold = True
        AxViewPro1.FontItalic = False
        AxViewPro1.CalcTextWidth = "Purchasers and Remaining Balances"
        AxViewPro1.CurrentX = CInt(AxViewPro1.PageWidth / 2 - AxViewPro1.ObjectWidth / 2 - AxViewPro1.MarginLeft)
        AxViewPro1.Text = "Purchasers and Remaining Balances"
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450

        AxViewPro1.FontSize = 10
        AxViewPro1.FontBold = True
        AxViewPro1.FontItalic = False
        AxViewPro1.CurrentX = 1000
        AxViewPro1.ObjectAlign = 0
        AxViewPro1.TableFormat = "3300|3300|2800|3000"
        If whichWay = 0 Then
            AxViewPro1.Table = "Last, First Name|Card ID|Remaining Amount|Last Transaction Date"
        Else
            AxViewPro1.Table = "Card ID|Last, First Name|Remaining Amount|Last Transaction Date"

        End If

        ' Both connections are closed first, so neither one holds Report.mdb open while it is
        ' deleted and copied over.
        theDBClass.CloseGlbDB()

        Try
            theDBClass.CloseRPTDB()
        Catch ex As Exception
        End Try

        Try
            File.Delete(Application.StartupPath & "\Reports\Report.mdb")
        Catch es As Exception
        End Try

        Try
            File.Copy(driveMap & "\MT_DBases\MT_Report.mdb", Application.StartupPath & "\Reports\Report.mdb", True)
        Catch es As Exception
            VB.MsgBox("There was an error preparing the report database: " & es.Message, MsgBoxStyle.Information, "Sorry")
            Exit Sub
        End Try

        theDBClass.ArchDBConnect(Application.StartupPath & "\Reports\Report.mdb")

        sqlCmd.Connection = theDBClass.glbDBConn
        Dim SQLStr As String
        SQLStr = "INSERT INTO [Fields] ("
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 250

        Dim addClause As String
        ' GCOption0 selects every card, GCOption1 only cards with a positive balance, and any
        ' other choice only cards whose balance is exactly zero.
        If GCOption0.Checked Then
            addClause = ""
        ElseIf GCOption1.Checked Then
            addClause = " WHERE [GiftCardAmount] > 0"
        Else
            addClause = " WHERE [GiftCardAmount] = 0"
        End If

        customers = New DataSet
        fields = New DataSet
        customers = theDBClass.getDatasetSubset(0, "SELECT [CustomerID], [GiftCardID], [GiftCardAmount], [LastTransactionDate] FROM [GiftCardsTbl]" & addClause, "")

        If theDBClass.DBErrorString <> "" Then
            VB.MsgBox("There was an error retrieving the Customer Info: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            theDBClass.CloseGlbDB()
            Exit Sub
        End If


        If Not (customers Is Nothing) Then
            If customers.Tables(0).Rows.Count <> 0 Then
                fields = customers.Copy
                For thisCNT = 0 To fields.Tables(0).Rows.Count - 1
                    ID = fields.Tables(0).Rows(thisCNT).Item("CustomerID")
                    ' CustomerID is expected to contain an underscore, and only the part before
                    ' the first one is used as the customer key. For example, "1052_3" looks up
                    ' customer 1052.
                    ID = ID.Substring(0, ID.IndexOf("_"))
                    customers = New DataSet
                    customers = theDBClass.getDatasetSubset(0, "SELECT [LastName], [FirstName] FROM [theCustomers] WHERE [CustomerID]=" & ID, "")
                    If theDBClass.DBErrorString <> "" Then
                        VB.MsgBox("There was an error retrieving the Customer Info: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                        theDBClass.CloseGlbDB()
                        Exit Sub
                    End If
                    If Not (customers Is Nothing) Then

                        If customers.Tables(0).Rows.Count <> 0 Then
                            custName = customers.Tables(0).Rows(0).Item("LastName").ToString & ", " & customers.Tables(0).Rows(0).Item("FirstName").ToString
                            customers.Clear()
                            customers.Dispose()
                            customers = Nothing
                        Else
                            custName = "{Name Not Found}"
                        End If
                    Else
                        custName = "{Name Not Found}"
                    End If
                    SQLStr = "INSERT INTO [Fields] ("
                    Try
                        ' Names shorter than 25 characters make Substring throw. The empty Catch
                        ' keeps them whole, so only longer names are cut to 25.
                        custName = custName.Substring(0, 25)
                    Catch ex As Exception
                    End Try
                    SQLStr = SQLStr & "[Field1], [Field2], [Field3]) VALUES (?, ?, ?)"

                    sqlCmd.CommandText = SQLStr
                    sqlCmd.Parameters.Clear()
                    sqlCmd.Parameters.AddWithValue("@Field1", custName)
                    sqlCmd.Parameters.AddWithValue("@Field2", fields.Tables(0).Rows(thisCNT).Item("GiftCardID").ToString)
                    ' Field3 packs the formatted balance and the last transaction date with a pipe
                    ' between them, so this one stored field fills the last two table columns.
                    sqlCmd.Parameters.AddWithValue("@Field3", Format(fields.Tables(0).Rows(thisCNT).Item("GiftCardAmount"), "currency") & "|" & fields.Tables(0).Rows(thisCNT).Item("LastTransactionDate"))
                    Try
                        sqlCmd.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                Next thisCNT
                fields.Clear()
                fields.Dispose()
                fields = Nothing

            End If

        End If


        ' custName is reused here to hold the ORDER BY column: Field1 (the name) for whichWay 0,
        ' and Field2 (the card ID) otherwise.
        custName = "[Field1]"
        If whichWay = 1 Then
            custName = "[Field2]"
        End If

        customers = New DataSet

        theDBClass.CloseGlbDB()
        customers = theDBClass.getRPTDataset("\Reports\Report.mdb", "SELECT * FROM [Fields] ORDER BY " & custName)

        If theDBClass.DBErrorString <> "" Then
            VB.MsgBox("There was an error retrieving the REPORTs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            theDBClass.CloseGlbDB()
            Try
                theDBClass.CloseRPTDB()
            Catch ex As Exception
            End Try
            Exit Sub
        End If


        If Not (customers Is Nothing) Then
            If customers.Tables(0).Rows.Count <> 0 Then

                For thisCNT = 0 To customers.Tables(0).Rows.Count - 1
                    AxViewPro1.FontSize = 10
                    AxViewPro1.FontBold = False
                    AxViewPro1.FontItalic = False
                    AxViewPro1.CurrentX = 1000

                    If whichWay = 0 Then
                        ' The stored fields are joined with pipes in the column order chosen by
                        ' whichWay, matching the header drawn for that order.
                        AxViewPro1.Table = customers.Tables(0).Rows(thisCNT).Item("Field1") & "|" & customers.Tables(0).Rows(thisCNT).Item("Field2") & "|" & customers.Tables(0).Rows(thisCNT).Item("Field3")

                    Else
                        AxViewPro1.Table = customers.Tables(0).Rows(thisCNT).Item("Field2") & "|" & customers.Tables(0).Rows(thisCNT).Item("Field1") & "|" & customers.Tables(0).Rows(thisCNT).Item("Field3")


                    End If
                    AxViewPro1.CurrentY = AxViewPro1.CurrentY + 250
                    ' Uses the same 9360-unit limit as the sales report. Each new page redraws the
                    ' title and the header that matches whichWay, and adds one to the page count.
                    If AxViewPro1.CurrentY > 13 * 720 Then
                        AxViewPro1.NewPage()
                        TopOfPage("Gift Card Summary")
                        AxViewPro1.FontSize = 14
                        AxViewPro1.FontBold = True
                        AxViewPro1.FontItalic = False
                        AxViewPro1.CalcTextWidth = "Purchasers and Remaining Balances"
                        AxViewPro1.CurrentX = CInt(AxViewPro1.PageWidth / 2 - AxViewPro1.ObjectWidth / 2 - AxViewPro1.MarginLeft)
                        AxViewPro1.Text = "Purchasers and Remaining Balances"
                        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450

                        AxViewPro1.FontSize = 10
                        AxViewPro1.FontBold = True
                        AxViewPro1.FontItalic = False
                        AxViewPro1.CurrentX = 1000
                        AxViewPro1.ObjectAlign = 0
                        AxViewPro1.TableFormat = "3300|3300|2800|3000"
                        If whichWay = 0 Then
                            AxViewPro1.Table = "Last, First Name|Card ID|Remaining Amount|Last Transaction Date"
                        Else
                            AxViewPro1.Table = "Card ID|Last, First Name|Remaining Amount|Last Transaction Date"

                        End If
                        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 250
                        AxViewPro1.CurrentX = 2500
                        AxViewPro1.FontBold = False

                        PScroll.Maximum = PScroll.Maximum + 1
                        PScroll.Visible = True
                        PageLbl.Visible = True
                    End If
                Next thisCNT

                customers.Clear()
                customers.Dispose()
                customers = Nothing

            End If

        End If

        AxViewPro1.EndDoc()

        theDBClass.CloseGlbDB()

        Try
            theDBClass.CloseRPTDB()
        Catch ex As Exception
        End Try

        ' As in the sales report, numbering waits until EndDoc so that PScroll.Maximum is final
        ' before the "Page 1 of N" label is set.
        PageNumbering()
        AxViewPro1.ShowPage(1)
        AxViewPro1.Action = 0

        PageLbl.Text = "Page 1 of " & PScroll.Maximum

    End Sub

End Class
