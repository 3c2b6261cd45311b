' Looks up a gift card by number, shows its balance, and either reduces that balance by an entered
' amount or deletes the card. The lookup handler fills the form-level fields that the GO handler
' relies on. The GO handler re-runs the lookup when no balance is shown or the typed number
' differs from the last card looked up. A reduction relabels the card's SOLD_GC rows in
' GCFinancials, inserts a REFUND row, logs to Transactions, then writes the new balance and stage
' to GiftCardsTbl. All database work goes through theDBClass connections.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Public Class frmRefundGiftCard
    ''' <summary>
    ''' Numeric part of the stored CustomerID, taken from before its last underscore; GOButn writes
    ''' it into the REFUND row.
    ''' </summary>
    Private lCustomerID As Long
    ''' <summary>
    ''' lGiftCardID is set only by a successful lookup; GOButn compares it with the typed number to
    ''' tell whether the shown balance belongs to that card.
    ''' </summary>
    Private lGiftCardID, lProjectName, lMemoField As String
    Dim theCardSwipeStage As Integer

    Private Sub EXITButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EXITButn.Click
        Me.Dispose()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim GiftDataSet As DataSet = New DataSet

        ' The number is trimmed and its single quotes are doubled so it fits inside the quoted
        ' literal. Failures are reported through theDBClass.DBErrorString, which is checked right
        ' after.
        GiftDataSet = theDBClass.getDatasetSubset(0, "SELECT * FROM [GiftCardsTbl] WHERE [GiftCardID]='" & Me.GCardNumTxt.Text.Trim.Replace("'", "''") & "'", "")
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the THE_CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Exit Sub
        End If

        ' Only the first matching row is read.
        If GiftDataSet IsNot Nothing AndAlso GiftDataSet.Tables(0).Rows.Count <> 0 Then
            ' For example, a stored CustomerID of "1234_7" gives "1234" and then 1234. A value
            ' with no underscore makes LastIndexOf return -1, and Substring(0, -1) throws.
            lCustomerID = CLng(GiftDataSet.Tables(0).Rows(0).Item("CustomerID").ToString.Substring(0, GiftDataSet.Tables(0).Rows(0).Item("CustomerID").ToString.LastIndexOf("_")))
            ' GOButn reads this text back with Val and CDec, so it serves as the balance for the
            ' reduction.
            Me.CardAmtText.Text = GiftDataSet.Tables(0).Rows(0).Item("GiftCardAmount")
            lGiftCardID = GiftDataSet.Tables(0).Rows(0).Item("GiftCardID")
            lProjectName = driveMap & "\Projects\" & GiftDataSet.Tables(0).Rows(0).Item("SoldInProject")
            lMemoField = GiftDataSet.Tables(0).Rows(0).Item("memoField")
            Dim thisReduceCardAmt As Decimal = 0
            Decimal.TryParse(Me.Reductiontext.Text, thisReduceCardAmt)
        Else
            MsgBox("I could not find this card number, please try again...", MsgBoxStyle.Information, "Sorry")
            ' After a miss, the typed number is selected for retyping. lGiftCardID keeps any
            ' earlier card's value, so GOButn's check stops.
            GCardNumTxt.Focus()
            GCardNumTxt.SelectionStart = 0
            GCardNumTxt.SelectionLength = GCardNumTxt.Text.Length
            Exit Sub
        End If
        GiftDataSet.Clear()
        GiftDataSet.Dispose()
        GiftDataSet = Nothing

    End Sub

    Private Sub GCardNumTxt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GCardNumTxt.KeyPress
        'If the user presses the return key, simulate clicking the lookup button
        If e.KeyChar = Chr(13) Then

            ' Enter runs the lookup and then moves to the amount box. Setting Handled keeps the
            ' Enter character out of the text box.
            Button1_Click(sender, e)
            e.Handled = True
            Reductiontext.Focus()
        ElseIf ((Asc(e.KeyChar) < Asc("0") Or Asc(e.KeyChar) > Asc("9")) And e.KeyChar <> Chr(8)) Then
            e.Handled = True
        End If
    End Sub

    Private Sub Reductiontext_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Reductiontext.TextChanged
        Dim GiftAmt As Decimal = 0
        Decimal.TryParse(Me.Reductiontext.Text, GiftAmt)
        On Error Resume Next
    End Sub

    Private Sub Reductiontext_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Reductiontext.KeyPress
        ' Also allows "." (Chr(46)) for decimal amounts. A second dot is not blocked here, but an
        ' entry such as "1.2.3" fails the TryParse in GOButn.
        If ((Asc(e.KeyChar) < Asc("0") Or Asc(e.KeyChar) > Asc("9")) And e.KeyChar <> Chr(8) And e.KeyChar <> Chr(46)) Then
            e.Handled = True
        End If
    End Sub

    Private Sub RefText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim PayAmt As Decimal = 0
        If Me.Reductiontext.Text <> "" Then _
                PayAmt = CDec(Me.Reductiontext.Text)
        On Error Resume Next
    End Sub

    Private Sub GOButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GOButn.Click
        Dim newCardStage As Integer
        Dim payBackToCustomer As Decimal
        Dim lMessage As String
        Dim lButtonAnswer As System.Windows.Forms.DialogResult
        Dim lCCTransID As String = ""
        Dim lMemoLine As String
        Dim cmdSend As OleDbCommand
        Dim cypherclass As New cypher

        ' If no balance has been loaded yet, or it belongs to another card number, the lookup runs
        ' first. A card that still shows a zero balance stops here.
        If Val(CardAmtText.Text) = 0 OrElse lGiftCardID <> Me.GCardNumTxt.Text.Trim Then
            Button1_Click(sender, e)
        End If
        If Val(CardAmtText.Text) = 0 OrElse lGiftCardID <> Me.GCardNumTxt.Text.Trim Then _
            Exit Sub
        ' A reduction that does not parse ends the operation without a message.
        If Not Decimal.TryParse(Me.Reductiontext.Text, payBackToCustomer) Then _
            Exit Sub

        ' A balance of 25 with a reduction of 30 is rejected. A reduction of exactly 25 passes and
        ' later sets stage 3.
        If Val(Reductiontext.Text) > Val(CardAmtText.Text) Then
            MsgBox("The card Reduction Amount is greater than the card's current balance...", MsgBoxStyle.Exclamation, "Sorry")
            Reductiontext.Focus()
            Reductiontext.SelectionStart = 0
            Reductiontext.SelectionLength = Reductiontext.Text.Length
            Exit Sub
        End If
        ' The password prompt appears at every login level other than 1. frmPassword sets gAdminPword to
        ' "USER" for a non-admin entry and leaves it empty on failure.
        If LoginLevel <> 1 Then
            gAdminPword = ""
            Dim PWDialog As New frmPassword
            PWDialog.ShowDialog()
            If gAdminPword = "USER" Then    ' Check if User was found to be the "ADMIN" level user... 
                MsgBox("This entry was not found to be an 'ADMIN' Level user...", MsgBoxStyle.Critical, "Sorry")
                gAdminPword = ""
                Exit Sub
            ElseIf gAdminPword = "" Then    ' I may have dismissed the form without a correct entry... (error message)
                MsgBox("The password is incorrect.", MsgBoxStyle.Critical, "Sorry")
                Exit Sub
            End If
            gAdminPword = "" ' The user may have entered a blank password followed by "OK"...
        End If

        payBackToCustomer = 0
        glbCustomerID = 0
        payBackToCustomer = CDec(Me.Reductiontext.Text)

        lMessage = "You are about to APPLY BACK TO THIS GIFT CARD: " & Format(payBackToCustomer, "Currency")
        lButtonAnswer = MsgBox(lMessage, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Are You Sure?")
        ' 6 is the value of DialogResult.Yes, so any other answer cancels.
        If lButtonAnswer <> 6 Then
            Exit Sub
        End If

        Dim lFinancialRec As String
        ' Stored in TotalForSale: the amount followed by "|0|0", for example "10|0|0" for a
        ' reduction of 10.
        lFinancialRec = payBackToCustomer & "|0|0"

        ' The date and time parts are joined without zero padding, so the string's length varies.
        ' It goes into the Memo column.
        Dim fullSaleTime As String = Year(Now) & Month(Now) & Microsoft.VisualBasic.Day(Now) & Hour(Now) & Minute(Now) & Second(Now)
        cmdSend = New OleDbCommand
        cmdSend.Connection = theDBClass.CustomerDBConn
        ' Each reduction relabels every SOLD_GC row for this card number. After the first one, no
        ' such rows remain to change.
        cmdSend.CommandText = "UPDATE [GCFinancials] SET [TransactionType]='SOLD/REFUND' WHERE [TransactionType]='SOLD_GC' " & _
                             "and [GiftCardID]=?"
        ' OleDb binds "?" placeholders by position, so the name is ignored and the order of
        ' AddWithValue calls matters.
        cmdSend.Parameters.AddWithValue("@GiftCardID", Me.GCardNumTxt.Text)
        ' Errors here and in the card updates below stop the operation; only the Transactions log
        ' insert ignores its errors.
        Try
            cmdSend.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("There was an error updating this Gift Card sale: " & ex.Message, MsgBoxStyle.Exclamation, "Sorry")
            Exit Sub
        End Try

        ' Parameters are not cleared before this insert, so the card number added above fills its
        ' single "?". The amount and customer ID are concatenated into the text with category 56.
        cmdSend.CommandText = "INSERT INTO [GCFinancials] ([TotalAmtThisSale],[PurchCategory], [TransactionType], [timestamp],[CustomerID], [creditCardNumber] , " & _
            "[PNRef], [AuthCode], [TotalForSale], [AmountThisSeat] ,[Memo],[GiftCardID]) VALUES ('" & payBackToCustomer & "',56 , 'REFUND', '" & _
            Format(Now(), "MM/dd/yy hh:mm:ss tt") & "','" & lCustomerID & "','','','','" & _
            lFinancialRec & "'," & payBackToCustomer & ",'" & fullSaleTime & "', ?)"
        Try
            cmdSend.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("There was an error inserting this Gift Card transaction: " & ex.Message, MsgBoxStyle.Exclamation, "Sorry")
            Exit Sub
        End Try


        ' The same command object moves to the Transactions database. Its parameters are cleared
        ' next because the new "?" takes the login name.
        cmdSend.Connection = theDBClass.TransDBConn
        ' LoginLevel 1 maps to ADMIN and 0 to USER; every other level is logged as RPT_ONLY.
        If LoginLevel = 1 Then
            lMemoLine = "ADMIN"
        ElseIf LoginLevel = 0 Then
            lMemoLine = "USER"
        Else
            lMemoLine = "RPT_ONLY"
        End If

        cmdSend.Parameters.Clear()
        cmdSend.CommandText = "INSERT INTO [Transactions] ([Seats], [Timestamp],[TransType], [LoginLevel], [LoginName], [Amount], [OrigSaleAmount] ) " & _
                              "VALUES ('" & lCCTransID & "','" & Format(Now(), "MM/dd/yy hh:mm:ss tt") & "', " & _
                              "'REFUND', '" & lMemoLine & "' ,?, '" & payBackToCustomer & "', '0');"
        cmdSend.Parameters.AddWithValue("@LoginName", glbLoginName)
        Try
            cmdSend.ExecuteNonQuery()
        Catch ex As Exception
        End Try

        ' The new balance comes from the displayed balance, not a fresh read. For example, 25 - 10
        ' = 15 keeps stage 4, while 25 - 25 = 0 gives stage 3.
        payBackToCustomer = CDec(Me.CardAmtText.Text)
        payBackToCustomer = payBackToCustomer - CDec(Me.Reductiontext.Text)
        newCardStage = 4
        If payBackToCustomer = 0 Then newCardStage = 3

        cmdSend.Connection = theDBClass.CustomerDBConn

        cmdSend.Parameters.Clear()
        cmdSend.CommandText = "UPDATE [GiftCardsTbl] " & _
        "SET [GiftCardAmount]='" & payBackToCustomer & "', [LastTransactionType]=" & newCardStage & " WHERE [GiftCardID]=?"
        cmdSend.Parameters.AddWithValue("@GiftCardID", GCardNumTxt.Text)
        ' If this update throws, the GCFinancials and Transactions writes above have already run
        ' and are not undone here.
        Try
            cmdSend.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("There was an error updating this Gift Card balance: " & ex.Message, MsgBoxStyle.Exclamation, "Sorry")
            Exit Sub
        End Try
        ' Showing the new balance lets a second reduction start from it without another lookup,
        ' since lGiftCardID still matches.
        Me.CardAmtText.Text = payBackToCustomer
        Me.Reductiontext.Text = "0"

        MsgBox("The GIFT CARD operation is complete.", MsgBoxStyle.Information, "Thanks")

    End Sub

    Private Sub CancelButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButn.Click
        Dim ButtonAnswer, sTransactionNo As String
        Dim lButtonAnswer As DialogResult
        Dim cmdSend As OleDbCommand = New OleDbCommand

        ' An empty card number does nothing. The delete below matches on the trimmed text and
        ' needs no prior lookup.
        If GCardNumTxt.Text = "" Then _
                Exit Sub

        ButtonAnswer = "Cancel Gift Card: " & GCardNumTxt.Text & " ?"

        lButtonAnswer = MsgBox(ButtonAnswer, MsgBoxStyle.Question + MsgBoxStyle.OkCancel, "Are You Sure?")
        If lButtonAnswer = System.Windows.Forms.DialogResult.Cancel Then _
                Exit Sub

        cmdSend.Connection = theDBClass.CustomerDBConn

        cmdSend.CommandText = "DELETE FROM [GiftCardsTbl] WHERE [GiftCardID]=?"
        cmdSend.Parameters.AddWithValue("@GiftCardID", Trim(GCardNumTxt.Text))

        Try
            cmdSend.ExecuteNonQuery()

            ' Built the same unpadded way as the GO handler's timestamp, and stored in the Memo
            ' column of the CANCEL row.
            sTransactionNo = Year(Now()) & Month(Now()) & Microsoft.VisualBasic.Day(Now()) & Hour(Now()) & Minute(Now()) & Second(Now())

            cmdSend.Parameters.Clear()
            ' The CANCEL row records a zero amount, category 59 and CustomerID 0.
            cmdSend.CommandText = "INSERT INTO [GCFinancials] ([TotalAmtThisSale],[PurchCategory], [TransactionType], [timestamp],[CustomerID], [creditCardNumber] , " & _
                "[PNRef], [AuthCode], [TotalForSale], [AmountThisSeat] ,[Memo],[GiftCardID]) VALUES ('0',59 , 'CANCEL', '" & _
                Format(Now(), "MM/dd/yy hh:mm:ss tt") & "','0','','','','',0,'" & sTransactionNo & "', ?)"
            cmdSend.Parameters.AddWithValue("@GiftCardID", Trim(GCardNumTxt.Text))

            ' The CANCEL log row is written only if the delete did not throw. It stores the card
            ' number as typed, through a parameter.
            Try
                cmdSend.ExecuteNonQuery()

            Catch ex As Exception
                MsgBox("There was an error inserting `this Gift Card transaction: " & ex.Message, MsgBoxStyle.Exclamation, "Sorry")
            End Try

        Catch ex As Exception
            ' When the delete throws, the CANCEL row is never written.
            MsgBox("There was an error removing this Gift Card: " & ex.Message, MsgBoxStyle.Exclamation, "Sorry")

        End Try

        ' The fields are cleared whether or not the delete succeeded. lGiftCardID is left as is.
        GCardNumTxt.Text = ""
        CardAmtText.Text = "0"

    End Sub

    Private Sub frmRefundGiftCard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The UI culture is set before the captions are read, so the resource lookups return the
        ' strings for useLanguage.
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(useLanguage)
        EXITButn.Text = My.Resources.myControls.EXIT1
        GOButn.Text = My.Resources.myControls.GO
        CancelButn.Text = My.Resources.myControls.cancel
        Button1.Text = My.Resources.myControls.Find_Current_Amount_on_Card
    End Sub
End Class
