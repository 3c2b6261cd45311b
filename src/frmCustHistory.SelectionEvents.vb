' Handles the customer-history form's gift card creation, list selection, refund totals,
' merchandise receipt printing and credit card erasure. The selection and refund handlers read
' fixed-width text from List1's selected rows: a 15-character transaction ID at column 34, a
' 20-character amount at AmountOffset, and for merchandise rows pipe-separated values starting at
' TotalSaleOffset. A selection change enables the gift card reprint button, the merchandise
' receipt button or the refund reprint button depending on the row text, and while doingRefund is
' set it writes the sum of the selected amounts and RefText to RefLbl. Editing RefText recomputes
' that label with GCAmount included. Database writes go through theDBClass.CustomerDBConn with
' positional OleDb parameters.
Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic

Partial Public Class frmCustHistory
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Column in a merchandise row where the pipe-separated sale values begin; Button2_Click1 adds
    ''' the first three of them.
    ''' </summary>
    Private Const TotalSaleOffset As Integer = 104

    ''' <summary>
    ''' Finds the highest numeric suffix among GiftCardsTbl rows whose CustomerID has the form
    ''' glbCustomerID_N, then inserts a card row whose suffix is one higher, using GCNumber as the
    ''' card number and thisProject as the project.
    ''' </summary>
    Private Function makeNewGiftCard() As String
        Dim x As Integer ' general purpose
        Dim NewID As Integer
        Dim checkIDStr As String = ""
        Dim myDataset As New DataSet

        'get the next available customer ID       

        Dim selectCommand As New OleDbCommand
        selectCommand.Connection = theDBClass.CustomerDBConn
        selectCommand.CommandText = "SELECT [CustomerID] FROM [GiftCardsTbl] WHERE [CustomerID] LIKE ?"
        ' Through OleDb the underscore in this pattern is a single-character wildcard, not a
        ' literal, so the filter matches any CustomerID that starts with glbCustomerID and has at
        ' least one more character.
        selectCommand.Parameters.AddWithValue("@CustomerID", glbCustomerID & "_%")
        Try
            Using adapter As New OleDbDataAdapter(selectCommand)
                adapter.Fill(myDataset)
            End Using
        Catch ex As Exception
            MsgBox("There was an error retrieving the THE_CUSTOMERs: " & ex.Message, vbInformation, "Sorry")
            Return checkIDStr
        End Try

        NewID = 0

        If Not myDataset Is Nothing Then
            If myDataset.Tables(0).Rows.Count <> 0 Then 'have to make sure at least one record is returned

                For x = 0 To myDataset.Tables(0).Rows.Count - 1
                    ' The suffix is everything after the first underscore, and Val reads its
                    ' leading digits, so "C12_3" yields 3. An ID with no underscore gives IndexOf
                    ' -1, so Val reads the whole string, and a non-numeric tail counts as 0.
                    If Val(myDataset.Tables(0).Rows(x)("CustomerID").ToString.Substring(myDataset.Tables(0).Rows(x)("CustomerID").ToString.IndexOf("_") + 1)) > NewID Then
                        NewID = Val(myDataset.Tables(0).Rows(x)("CustomerID").ToString.Substring(myDataset.Tables(0).Rows(x)("CustomerID").ToString.IndexOf("_") + 1))
                    End If
                Next x
            End If
        End If

        Dim purchTime As String = "SOLD_GC"

        'write the new gift card     

        Dim balAmount As Integer = "50"

        ' NewID starts at 0, so the first card gets suffix 1. With existing suffixes 1 and 4 the
        ' new card gets 5.
        NewID += 1

        Dim Command As OleDbCommand ' database command object
        Command = New OleDbCommand
        Command.Connection = theDBClass.CustomerDBConn
        ' The three ? markers are bound by position, not by name, so the AddWithValue calls below
        ' must stay in CustomerID, GiftCardID, SoldInProject order. The amount and transaction
        ' type are fixed literals, and the memo is the current date and time components joined
        ' with no padding or separators.
        Command.CommandText = "INSERT INTO [GiftCardsTbl] ([CustomerID], [GiftCardID], [GiftCardAmount], [LastTransactionDate], [LastTransactionType], [SoldInProject], [MemoField]) VALUES (?, ?, '" & "0', #" & JetDate(Now) & "#, '" & 0 & "', ?, '" & Year(Now) & Month(Now) & Microsoft.VisualBasic.Day(Now) & Hour(Now) & Minute(Now) & Second(Now) & "')"
        Command.Parameters.AddWithValue("@CustomerID", glbCustomerID & "_" & NewID)
        Command.Parameters.AddWithValue("@GiftCardID", GCNumber.Text.Trim)
        Command.Parameters.AddWithValue("@SoldInProject", thisProject)
        Try
            Command.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("There was an error adding the Gift Card: " & ex.Message, vbInformation, "Sorry")
            Return checkIDStr
        End Try
        MsgBox("Gift Card: " & GCNumber.Text.Trim & " was added.", vbInformation, "Card Added")

        Return checkIDStr
    End Function

#Region "events"

    ''' <summary>
    ''' Scans the selected rows in order and stops at the first decisive one. "Orig Sale" enables
    ''' the gift card reprint. "Merch" enables Button2 and checks rbRCPT1. A row that contains
    ''' neither "Rsrv Ret" nor "Refund" sets doneFlag. The event wiring is on the _1 variant below.
    ''' </summary>
    Private Sub List1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim doneFlag As Integer = 0
        Dim x As Integer
        Dim amt As Decimal   'refund amount accumulator
        Dim tranid As String

        ' Both reprint buttons are reset first so that they reflect only the current selection.
        ReprintGiftCard.Enabled = False ' this is the GC reprint button
        ReprintButn.Enabled = False ' this is the refund reprint button

        For x = 0 To List1.SelectedItems.Count - 1
            ' Each selected row must be at least 49 characters long, or Substring throws
            ' ArgumentOutOfRangeException.
            tranid = (List1.SelectedItems(x).ToString.Substring(34, 15)).Trim

            If List1.SelectedItems(x).ToString.IndexOf("Orig Sale") <> -1 Then 'did they select a gift card purchase
                ReprintGiftCard.Enabled = True
                Exit Sub
            ElseIf List1.SelectedItems(x).ToString.IndexOf("Merch") <> -1 Then
                Button2.Enabled = True
                rbRCPT1.Checked = True
                Exit Sub
            ElseIf (List1.SelectedItems(x).ToString.IndexOf("Rsrv Ret") = -1) And (List1.SelectedItems(x).ToString.IndexOf("Refund") = -1) Then
                doneFlag = -1
                Exit For
            End If
        Next x

        ' doneFlag holds -1 or 0, which VB converts to True or False.
        If doneFlag Then ReprintButn.Enabled = True

        If Not doingRefund Then Exit Sub

        amt = 0.0
        For x = 0 To List1.SelectedItems.Count - 1
            ' Val skips leading spaces and stops at the first non-numeric character, so a field of
            ' "  12.50 ..." adds 12.5.
            amt += CDec(Val(List1.SelectedItems(x).ToString.Substring(AmountOffset, 20)))
        Next x

        ' CDec raises an exception when RefText is empty or non-numeric, and nothing in this
        ' method catches it.
        amt += CDec(RefText.Text)
        RefLbl.Text = "Total Refund: " & Format(amt, "currency")

    End Sub

    ''' <summary>
    ''' Prints one receipt per selected merchandise row. Its amount is the sum of the first three
    ''' pipe fields after TotalSaleOffset.
    ''' </summary>
    Private Sub Button2_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If List1.SelectedItems.Count = 0 Then Exit Sub
        Dim i As Integer
        Dim str As String
        Dim tmp() As String
        Dim amt2Print As Decimal
        ' handle po merch
        For i = 0 To List1.SelectedItems.Count - 1
            ' This check needs "Merch" at exactly columns 9 to 13, which is stricter than the
            ' IndexOf test in the selection handlers.
            If List1.SelectedItems(i).ToString.Substring(9, 5) = "Merch" Then
                str = List1.SelectedItems(i).ToString.Substring(TotalSaleOffset)
                tmp = str.Split("|")
                ' "10.00|0.80|1.20|..." prints 12.0. A row with fewer than three fields throws
                ' IndexOutOfRangeException.
                amt2Print = Val(tmp(0)) + Val(tmp(1)) + Val(tmp(2))
                PrintReceiptTicket(amt2Print, "This Is Your Receipt", "")
            End If
        Next

    End Sub

    ''' <summary>
    ''' Recomputes the refund label from the selected row amounts plus GCAmount plus RefText. Unlike
    ''' the selection handler, it does this whether or not doingRefund is set.
    ''' </summary>
    Private Sub RefText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefText.TextChanged
        Dim i As Integer
        Dim amt As Decimal
        amt = 0.0

        For i = 0 To List1.SelectedItems.Count - 1
            amt += CDec(Val(List1.SelectedItems(i).ToString.Substring(AmountOffset, 20)))
        Next i

        ' From here on, a failed CDec skips only that addition, so an empty GCAmount or RefText
        ' adds nothing and the label is still updated.
        On Error Resume Next
        amt += CDec(GCAmount.Text)
        amt += CDec(RefText.Text)
        ' "00.00" pads to two integer digits after the currency symbol, so 5.5 shows as "05.50".
        ' GCAmount_TextChanged parses the text after that symbol.
        RefLbl.Text = "Total Refund: " & theDBClass.GetCurrencySymbol & Format(amt, "00.00")

    End Sub

    Private Sub GCAmount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GCAmount.TextChanged
        Dim amt As Decimal
        ' Reads the number after the currency symbol, so "Total Refund: $05.50" gives 5.5. If the
        ' symbol is absent, IndexOf gives -1 and Val of the whole label gives 0.
        amt = Val(Me.RefLbl.Text.Substring(Me.RefLbl.Text.IndexOf(theDBClass.GetCurrencySymbol) + 1))
        If Val(GCAmount.Text) > 0 Then amt -= CDec(GCAmount.Text)
    End Sub

    ''' <summary>
    ''' Checking any one of rbRCPT0 to rbRCPT2 unchecks the other two. Each handler acts only when
    ''' its button becomes checked, so the resulting unchecks do not cascade.
    ''' </summary>
    Private Sub rbRCPT0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbRCPT0.CheckedChanged
        If rbRCPT0.Checked Then
            rbRCPT1.Checked = False
            rbRCPT2.Checked = False
        End If
    End Sub

    Private Sub rbRCPT1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbRCPT1.CheckedChanged
        If rbRCPT1.Checked Then
            rbRCPT0.Checked = False
            rbRCPT2.Checked = False
        End If

    End Sub

    Private Sub rbRCPT2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbRCPT2.CheckedChanged
        If rbRCPT2.Checked Then
            rbRCPT0.Checked = False
            rbRCPT1.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Has the same logic as List1_SelectedIndexChanged and reads List1's selection. It carries no
    ''' Handles clause.
    ''' </summary>
    Private Sub CheckedListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim doneFlag As Integer = 0
        Dim x As Integer
        Dim amt As Decimal   'refund amount accumulator
        Dim tranid As String

        ReprintGiftCard.Enabled = False ' this is the GC reprint button
        ReprintButn.Enabled = False ' this is the refund reprint button

        For x = 0 To List1.SelectedItems.Count - 1
            tranid = (List1.SelectedItems(x).ToString.Substring(34, 15)).Trim
            If List1.SelectedItems(x).ToString.IndexOf("Orig Sale") <> -1 Then 'did they select a gift card purchase
                ReprintGiftCard.Enabled = True
                Exit Sub
            ElseIf List1.SelectedItems(x).ToString.IndexOf("Merch") <> -1 Then
                Button2.Enabled = True
                rbRCPT1.Checked = True
                Exit Sub
            ElseIf (List1.SelectedItems(x).ToString.IndexOf("Rsrv Ret") = -1) And (List1.SelectedItems(x).ToString.IndexOf("Refund") = -1) Then
                doneFlag = -1
                Exit For
            End If
        Next x

        If doneFlag Then ReprintButn.Enabled = True

        If Not doingRefund Then Exit Sub

        amt = 0.0
        For x = 0 To List1.SelectedItems.Count - 1
            amt += CDec(Val(List1.SelectedItems(x).ToString.Substring(AmountOffset, 20)))
        Next x

        amt += CDec(RefText.Text)
        RefLbl.Text = "Total Refund: " & Format(amt, "currency")

    End Sub

    ''' <summary>
    ''' The variant wired to List1.SelectedIndexChanged. It wraps the RefText conversion so that
    ''' empty or invalid input leaves the total as the sum of the selected rows.
    ''' </summary>
    Private Sub List1_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles List1.SelectedIndexChanged
        Dim doneFlag As Integer = 0
        Dim x As Integer
        Dim amt As Decimal   'refund amount accumulator
        Dim tranid As String

        ReprintGiftCard.Enabled = False ' this is the GC reprint button
        ReprintButn.Enabled = False ' this is the refund reprint button

        For x = 0 To List1.SelectedItems.Count - 1
            tranid = (List1.SelectedItems(x).ToString.Substring(34, 15)).Trim
            If List1.SelectedItems(x).ToString.IndexOf("Orig Sale") <> -1 Then 'did they select a gift card purchase
                ReprintGiftCard.Enabled = True
                Exit Sub
            ElseIf List1.SelectedItems(x).ToString.IndexOf("Merch") <> -1 Then
                Button2.Enabled = True
                rbRCPT1.Checked = True
                Exit Sub
            ElseIf (List1.SelectedItems(x).ToString.IndexOf("Rsrv Ret") = -1) And (List1.SelectedItems(x).ToString.IndexOf("Refund") = -1) Then
                doneFlag = -1
                Exit For
            End If
        Next x

        If doneFlag Then ReprintButn.Enabled = True

        If Not doingRefund Then Exit Sub

        amt = 0.0
        For x = 0 To List1.SelectedItems.Count - 1
            amt += CDec(Val(List1.SelectedItems(x).ToString.Substring(AmountOffset, 20)))
        Next x
        Try

            amt += CDec(RefText.Text)
        Catch ex As Exception

        End Try
        RefLbl.Text = "Total Refund: " & Format(amt, "currency")

    End Sub

    ''' <summary>
    ''' When RBSelect is checked, List1 uses MultiSimple, where each click toggles a row. Otherwise
    ''' RBSelect1 is forced on and List1 uses MultiExtended, with Shift and Ctrl ranges. Setting
    ''' RBSelect1 raises this handler once more, but that pass assigns the same values, so it stops
    ''' there.
    ''' </summary>
    Private Sub RBSelect1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBSelect1.CheckedChanged
        If RBSelect.Checked Then
            RBSelect1.Checked = False
            List1.SelectionMode = SelectionMode.MultiSimple
        Else
            RBSelect1.Checked = True
            List1.SelectionMode = SelectionMode.MultiExtended
        End If


    End Sub

    ''' <summary>
    ''' Asks for confirmation, then blanks the stored card number and expiry for glbCustomerID.
    ''' </summary>
    Private Sub EraseButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EraseButn.Click
        Dim resp As DialogResult

        resp = MsgBox("This will permanently remove the current Credit Card number stored for this customer...Click 'OK' to continue.", vbOKCancel + MsgBoxStyle.Exclamation, "Are You Sure?")
        If resp = vbCancel Then Exit Sub

        Dim eraseCommand As New OleDbCommand
        eraseCommand.Connection = theDBClass.CustomerDBConn
        eraseCommand.CommandText = "UPDATE [theCustomers] SET [CreditCardNumber]='', [CardExpires]='' WHERE [CustomerID]=?"
        eraseCommand.Parameters.AddWithValue("@CustomerID", glbCustomerID)
        Try
            eraseCommand.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("There was an error removing the Credit Card number: " & ex.Message, vbInformation, "Sorry")
            Exit Sub
        End Try
        ' The on-screen fields are cleared only after the update succeeds, so the form never shows
        ' a blank that the database does not hold.
        CardNumText.Text = ""
        ExpText.Text = ""

        MsgBox("The Credit Card number has been removed...", vbInformation, "OK")
    End Sub

    ''' <summary>
    ''' Each toggle, whether on or off, rebuilds the history list by calling loadList(1).
    ''' </summary>
    Private Sub completeHistChk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles completeHistChk.CheckedChanged
        loadList(1)
    End Sub

#End Region

End Class
