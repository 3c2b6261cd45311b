' Lets the user tag the comp seats of a pending sale with a category before the sale completes.
' List1 holds the seats still without a category, each a pipe-delimited string whose second field
' is a row index into frmSell.form.TheBigList. Assigning a category rebuilds that row from its
' first eight fields and appends the CSList category as a ninth field. Assigning either the
' selected seats or all seats drains List1, and the complete button is enabled once List1 is
' empty. Completing sets CompleteTheSale to True, while cancelling strips every row back to eight
' fields and sets it to False.
Imports System.Globalization
Imports System.Threading

Public Class frmCompSA

    Private Sub CompleteSaleButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompleteSaleButn.Click
        ' Seats left in List1 have no category yet, but the user may still choose to proceed.
        If (List1.Items.Count<>0) Then
            Dim response As DialogResult = MsgBox("You did not assign all comp seats to a category...Press 'OK' to continue anyway, 'CANCEL' to return.", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, "Sorry")
            If (response = DialogResult.Cancel) Then
                Exit Sub
            End If
        End If
        ' The flag records the outcome of the dialog, and Dispose closes the form.
        CompleteTheSale = True
        Me.Dispose()
    End Sub

    Private Sub CancelButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButn.Click

        ' Rebuilding each row from fields 0 to 7 only drops any category appended as a ninth
        ' field, so cancelling undoes every assignment. Each row must have at least eight fields.
        For hh = 0 To frmSell.form.TheBigList.Items.Count - 1
            Dim X As String = frmSell.form.TheBigList.Items.Item(hh).ToString
            Dim SplitString() As String = X.Split("|")
            Dim PD() As String = SplitString

            frmSell.form.TheBigList.Items.Item(hh) = ""

            For i = 0 To 7
                frmSell.form.TheBigList.Items.Item(hh) = frmSell.form.TheBigList.Items.Item(hh) & PD(i) & IIf(i <> 7, "|", "")
            Next
        Next


        CompleteTheSale = False
        Me.Dispose()

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        If (CSList.SelectedIndex = -1) Then
            Exit Sub
        End If

        For i = 0 To List1.Items.Count - 1

            Dim X As String = List1.Items.Item(i).ToString
            Dim SplitString() As String = X.Split("|")
            Dim PD() As String = SplitString

            ' PD(1) is this seat's row index in TheBigList, converted implicitly from text.
            Dim idx As Integer = PD(1)
            Dim tX As String = frmSell.form.TheBigList.Items.Item(idx).ToString
            Dim tSplitString() As String = tX.Split("|")
            Dim tPD() As String = tSplitString

            frmSell.form.TheBigList.Items.Item(idx) = ""

            ' Rewriting from the first eight fields before appending replaces a previous category
            ' instead of stacking a second one. For example, with VIP chosen in CSList,
            ' a|b|c|d|e|f|g|h|Old becomes a|b|c|d|e|f|g|h|VIP.
            For tII = 0 To 7
                frmSell.form.TheBigList.Items.Item(idx) = frmSell.form.TheBigList.Items.Item(idx) & tPD(tII) & IIf(tII <> 7, "|", "")
            Next
            frmSell.form.TheBigList.Items.Item(idx) = frmSell.form.TheBigList.Items.Item(idx) & "|" & CSList.Text

        Next

        ' Every seat now has a category, so the list is emptied and the sale may complete.
        List1.Items.Clear()

        CompleteSaleButn.Enabled = True

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        If (CSList.SelectedIndex = -1) Then
            Exit Sub
        End If

        If (List1.SelectedIndex = -1) Then
            Exit Sub
        End If

        ' Applies the same rebuild as the assign-all handler, but only to the highlighted seats.
        For Each i As Integer In List1.SelectedIndices

            Dim X As String = List1.Items.Item(i).ToString
            Dim SplitString() As String = X.Split("|")
            Dim PD() As String = SplitString

            Dim idx As Integer = PD(1)
            Dim tX As String = frmSell.form.TheBigList.Items.Item(idx).ToString
            Dim tSplitString() As String = tX.Split("|")
            Dim tPD() As String = tSplitString

            frmSell.form.TheBigList.Items.Item(idx) = ""

            For tII = 0 To 7
                frmSell.form.TheBigList.Items.Item(idx) = frmSell.form.TheBigList.Items.Item(idx) & tPD(tII) & IIf(tII <> 7, "|", "")
            Next
            frmSell.form.TheBigList.Items.Item(idx) = frmSell.form.TheBigList.Items.Item(idx) & "|" & CSList.Text

        Next

        ' Removing items from the end keeps the lower indexes valid while deleting.
        For i = List1.Items.Count - 1 To 0 Step -1
            If (List1.GetSelected(i)) Then
                List1.Items.RemoveAt(i)
            End If
        Next

        If (List1.Items.Count = 0) Then
            CompleteSaleButn.Enabled = True
        End If
    End Sub

    Private Sub frmCompSA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The UI culture must be set before the resource lookups below so that they return text in
        ' the chosen language.
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(useLanguage)
        CompleteSaleButn.Text = My.Resources.myControls.ok
        CancelButn.Text = My.Resources.myControls.cancel
        Me.Text = My.Resources.myLabels.frm_Assign_a_Complimentary
        Label1.Text = My.Resources.myLabels.Assign_a_Complimentary
        Label4.Text = My.Resources.myLabels.Check_Desired_Seats
        Dim i As Integer

        Dim SQL As String
        SQL = "SELECT CSCategories FROM [CSCategories] order by CSCategories"
        Dim ds As DataSet = theDBClass.getDatasetSubset(1, SQL, "")

        ' A non-empty DBErrorString means the query failed. The form still opens, but CSList stays
        ' empty, so both assign buttons exit at once.
        If (theDBClass.DBErrorString <> "") Then
            MsgBox("There was an error retrieving the CSCATEGORIES: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Exit Sub
        End If

        If ds Is Nothing Then
            Exit Sub
        End If

        If (ds.Tables(0).Rows.Count = 0) Then
            Exit Sub
        End If


        For i = 0 To ds.Tables(0).Rows.Count - 1
            CSList.Items.Add(ds.Tables(0).Rows(i).Item("CSCategories"))
        Next i

        ds.Clear()
        ds.Dispose()
        ds = Nothing

    End Sub
End Class
