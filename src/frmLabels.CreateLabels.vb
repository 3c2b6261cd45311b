Option Strict Off
Option Explicit On
Imports System.IO
Imports VB = Microsoft.VisualBasic
Partial Public Class frmLabels
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a printable sheet of mailing labels from customer records and previews it. Each run
    ''' first replaces the label database with a fresh copy of an empty template, then builds one
    ''' WHERE clause from the subscriber, group and zip-code choices on the form. If shows are
    ''' selected, customers are gathered per show from each project's Financials table. Otherwise
    ''' every matching customer is taken in one query. Rows are written into [theLabel], skipping
    ''' repeats of the same street-address prefix, then read back sorted by zip or last name and
    ''' laid out three across and ten down per page. Any reported database error shows a message,
    ''' disposes the form and stops.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
      Dim i, counter As Integer
      Dim CustDataSet As DataSet
      Dim selLB As ListBox.SelectedIndexCollection
      Dim selItem As Double
      Dim theLabName, theMon, myRsValue As String
      Dim B, nextZip2 As Double
      Dim labelArray(0) As String
      Dim zipStr As String
      wasReport = False

      Try
        ' The report database is closed before its file is replaced; a failure is ignored because
        ' it may not be open yet.
        theDBClass.CloseRPTDB()
      Catch ex As Exception
      End Try

      Try
        ' The old file is deleted first because File.Copy will not overwrite an existing target,
        ' so every run starts from the empty template with no labels left from an earlier run.
        File.Delete(Application.StartupPath & "\Reports\Labels.mdb")
        File.Copy(Application.StartupPath & "\Reports\EmptyLabels.Mdb", Application.StartupPath & "\Reports\Labels.mdb")
      Catch ex As Exception
        MsgBox("There was an error preparing the label file: " & ex.Message, MsgBoxStyle.Information, "Sorry")
        Exit Sub
      End Try

      Me.Cursor = Cursors.WaitCursor

      selItem = 0

      selLB = showList.SelectedIndices
      ' The clause opens a parenthesis that is left unclosed here; each query that uses zipStr
      ' appends its own closing ")" after adding its extra conditions.
      zipStr = " WHERE ([DoNotMail]=False and [Deleted]=False and "
      ' Each option pair filters one flag to True or False; when neither button of a pair is
      ' checked, that flag is not filtered at all.
      If GOption10.Checked = True Then
        zipStr = zipStr & "[Subscriber]=True and "
      ElseIf GOption11.Checked = True Then
        zipStr = zipStr & "[Subscriber]=False and "
      End If

      If GOption20.Checked = True Then
        zipStr = zipStr & "[Group1Chk]=True and "
      ElseIf GOption21.Checked = True Then
        zipStr = zipStr & "[Group1Chk]=False and "
      End If

      If GOption30.Checked = True Then
        zipStr = zipStr & "[Group2Chk]=True and "
      ElseIf GOption31.Checked = True Then
        zipStr = zipStr & "[Group2Chk]=False and "
      End If

      If GOption40.Checked = True Then
        zipStr = zipStr & "[Group3Chk]=True and "
      ElseIf GOption41.Checked = True Then
        zipStr = zipStr & "[Group3Chk]=False and "
      End If

      If GOption50.Checked = True Then
        zipStr = zipStr & "[Group4Chk]=True and "
      ElseIf GOption51.Checked = True Then
        zipStr = zipStr & "[Group4Chk]=False and "
      End If

      If GOption60.Checked = True Then
        zipStr = zipStr & "[Group5Chk]=True and "
      ElseIf GOption61.Checked = True Then
        zipStr = zipStr & "[Group5Chk]=False and "
      End If

      If GOption70.Checked = True Then
        zipStr = zipStr & "[Group6Chk]=True and "
      ElseIf GOption71.Checked = True Then
        zipStr = zipStr & "[Group6Chk]=False and "
      End If

      If ZipList.SelectedItems.Count > 0 Then
        ' RadioButton1 picks the mailing-address zip over the street-address zip, and the same
        ' choice decides which address lines go on the labels below.
        zipStr = zipStr & VB.IIf(RadioButton1.Checked, "[MZip]", "[zip]") & " IN ("
        For counter = 0 To ZipList.SelectedItems.Count - 1
          ' Single quotes are doubled so a zip value cannot end the SQL string literal.
          zipStr = zipStr & "'" & ZipList.SelectedItems.Item(counter).ToString.Trim.Replace("'", "''") & "', "
        Next
        ' Removes the trailing ", " after the last zip and closes the IN list, e.g. "'12345',
        ' '67890', " becomes "'12345', '67890')".
        zipStr = zipStr.Substring(0, zipStr.Length - 2) & ")"
      Else
        ' With no zips selected, the last condition still ends in " and ", so its five characters
        ' are cut off; the clause always has at least the DoNotMail and Deleted tests, so there is
        ' always a trailing " and " to remove.
        zipStr = zipStr.Substring(0, zipStr.Length - 5)
      End If
      myRsValue = zipStr
      If showList.SelectedIndex <> -1 Then
        For i = 0 To showList.SelectedIndices.Count - 1

          selItem = showList.SelectedIndices.Item(i)

          CustDataSet = New DataSet
          ' The show name is the text after "} - " in the list entry, e.g. "{x} - Spring Fair"
          ' gives "Spring Fair"; if the marker is absent, IndexOf returns -1 and the name starts
          ' at the fourth character.
          theLabName = showList.Items(selItem).ToString.Substring(showList.Items(selItem).ToString.IndexOf("} - ") + 4)

          ' ProjList is read at the same index as showList, so the two lists must stay in the same
          ' order. Every distinct customer with a non-SALEWIDE transaction for this show is found.
          CustDataSet = theDBClass.getGlbDataset("Projects\" & ProjList.Items(selItem).ToString, "SELECT DISTINCT [CustomerID] FROM [Financials] WHERE [TransactionType]<>'SALEWIDE' and [Show]='" & theLabName.Replace("'", "''") & "'")
          If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving DISTINCT CustomerIDs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Me.Dispose()
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Exit Sub
          End If

          If CustDataSet IsNot Nothing AndAlso CustDataSet.Tables(0).Rows.Count <> 0 Then
            Dim theDataSet As DataSet = New DataSet
            ' The customer-ID list is copied because CustDataSet is reused for each customer
            ' lookup inside the loop below.
            theDataSet = CustDataSet.Copy
            For counter = 0 To theDataSet.Tables(0).Rows.Count - 1

              ' IDs that are null, -1 or 0 are skipped. The outer AndAlso keeps a DBNull from
              ' reaching the numeric comparisons.
              If theDataSet.Tables(0).Rows(counter).Item("CustomerID") IsNot System.DBNull.Value AndAlso (theDataSet.Tables(0).Rows(counter).Item("CustomerID") <> -1 And theDataSet.Tables(0).Rows(counter).Item("CustomerID") <> 0) Then
                Dim dsCustomer As DataSet = New DataSet
                CustDataSet = New DataSet
                If IM_PELRADOR Then
                  ' The per-customer query adds the ID test and closes the parenthesis opened in
                  ' zipStr, so a customer who fails the form's filters returns no row and gets no
                  ' label.
                  CustDataSet = theDBClass.getDatasetSubset(0, "SELECT [Salutation], [FirstName], [LastName], [MAddline1], [MAddline2], " & "[MCity], [MState], [MZip], [Addline1], [Addline2], [City], [State], [Zip], [CustomerID], [Email], [Telephone] FROM [theCustomers] " & zipStr & " and [CustomerID]=" & theDataSet.Tables(0).Rows(counter).Item("CustomerID") & " and [MAddLine1] NOT LIKE '%PELRADOR%')", "")
                Else
                  CustDataSet = theDBClass.getDatasetSubset(0, "SELECT [Salutation], [FirstName], [LastName], [MAddline1], [MAddline2], " & "[MCity], [MState], [MZip], [Addline1], [Addline2], [City], [State], [Zip], [CustomerID], [Email], [Telephone] FROM [theCustomers] " & zipStr & " and [CustomerID]=" & theDataSet.Tables(0).Rows(counter).Item("CustomerID") & ")", "")
                End If

                If CustDataSet IsNot Nothing AndAlso CustDataSet.Tables(0).Rows.Count <> 0 Then
                  dsCustomer = CustDataSet.Copy
                  If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving a CUSTOMER: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Me.Dispose()
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    Exit Sub
                  End If
                  If dsCustomer IsNot Nothing AndAlso dsCustomer.Tables(0).Rows.Count <> 0 Then
                    Dim A As Integer
                    With dsCustomer.Tables(0).Rows(0)
                      theLabName = .Item(VB.IIf(RadioButton1.Checked, "MAddLine1", "Addline1")).ToString
                      ' theMon holds the full name; it is used only to look for an existing label
                      ' with the same name.
                      theMon = dsCustomer.Tables(0).Rows(0).Item("Salutation") & " " & dsCustomer.Tables(0).Rows(0).Item("FirstName") & " " & dsCustomer.Tables(0).Rows(0).Item("lastName")
                      theMon = theMon.Replace("'", "_")
                    End With

                    ' The duplicate key is the address up to seven characters past its first
                    ' space, e.g. "1234 Maple Avenue" gives "1234 Maple A"; with no space, IndexOf
                    ' is -1 and the key is the first seven characters.
                    A = theLabName.IndexOf(" ")
                    If theLabName.Length > A + 8 Then theLabName = theLabName.Substring(0, A + 8)
                    ' labelArray(0) starts as Nothing, which VB compares as equal to "", so a
                    ' customer with a blank address line is always treated as a duplicate and gets
                    ' no label.
                    For A = 0 To VB.UBound(labelArray)
                      If theLabName = labelArray(A) Then
                        theLabName = ""
                        Exit For
                      End If
                    Next
                    If theLabName <> "" Then
                      ' Each new key is appended, so later customers at the same address prefix,
                      ' from this or any later show, are skipped.
                      ReDim Preserve labelArray(UBound(labelArray) + 1)
                      labelArray(UBound(labelArray)) = theLabName
                    End If
                    If theLabName <> "" Then
                      CustDataSet = New DataSet
                      ' Quotes in the name are turned into underscores so they cannot end the
                      ' literal; with % in the same pattern, _ matches any one character. Any
                      ' label whose name line starts with this name blocks a new one.
                      CustDataSet = theDBClass.getRPTDataset("\Reports\Labels.mdb", "SELECT [nameLine] FROM [theLabel] WHERE Ucase$(NameLine) LIKE '" & UCase(theMon) & "%'")
                      If theDBClass.DBErrorString <> "" Then
                        MsgBox("There was an error retrieving a LABEL: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                        Me.Dispose()
                        Me.Cursor = System.Windows.Forms.Cursors.Default
                        Exit Sub
                      End If
                      If CustDataSet IsNot Nothing AndAlso CustDataSet.Tables(0).Rows.Count <> 0 Then
                        CustDataSet.Clear()
                        CustDataSet.Dispose()
                        CustDataSet = Nothing
                      Else
                        Dim theComm As OleDb.OleDbCommand = New OleDb.OleDbCommand
                        theLabName = "INSERT INTO [theLabel] ([nameLine], [Last Name], [AddLine1], [AddLine2], [CityState], [zipCode], [Country], [email]) VALUES("
                        ' Option13 puts only salutation and first name on the name line. Either
                        ' way the last name also fills its own column, which the label query can
                        ' sort on.
                        If Option13.Checked Then
                          theLabName = theLabName & "'" & dsCustomer.Tables(0).Rows(0).Item("Salutation").ToString.Replace("'", "''") & " " & dsCustomer.Tables(0).Rows(0).Item("FirstName").ToString.Replace("'", "''") & "', "
                          theLabName = theLabName & "'" & dsCustomer.Tables(0).Rows(0).Item("LastName").ToString.Replace("'", "''") & "', "
                          theLabName = myCaps(theLabName)
                        Else
                          theLabName = theLabName & "'" & dsCustomer.Tables(0).Rows(0).Item("Salutation").ToString.Replace("'", "''") & " " & dsCustomer.Tables(0).Rows(0).Item("FirstName").ToString.Replace("'", "''") & " " & dsCustomer.Tables(0).Rows(0).Item("lastName").ToString.Replace("'", "''") & "', "
                          theLabName = theLabName & "'" & dsCustomer.Tables(0).Rows(0).Item("LastName").ToString.Replace("'", "''") & "', "
                          theLabName = myCaps(theLabName)
                        End If
                        If RadioButton1.Checked = True Then
                          If dsCustomer.Tables(0).Rows(0).Item("MAddLine1") IsNot System.DBNull.Value Then
                            theLabName = theLabName & "'" & dsCustomer.Tables(0).Rows(0).Item("MAddLine1").ToString.Replace("'", "''") & "', "
                          Else
                            theLabName = theLabName & "' ', "
                          End If
                          If dsCustomer.Tables(0).Rows(0).Item("MAddLine2") IsNot System.DBNull.Value Then
                            theLabName = theLabName & "'" & dsCustomer.Tables(0).Rows(0).Item("MAddLine2").ToString.Replace("'", "''") & "', "
                          Else
                            theLabName = theLabName & "'', "
                          End If
                          theLabName = theLabName & "'" & dsCustomer.Tables(0).Rows(0).Item("MCity").ToString.Replace("'", "''") & ", " & dsCustomer.Tables(0).Rows(0).Item("MState").ToString.Replace("'", "''") & "', "
                          ' A zip longer than five characters that ends in a hyphen loses the
                          ' hyphen, e.g. "12345-" is stored as "12345"; other zips are stored
                          ' unchanged.
                          If dsCustomer.Tables(0).Rows(0).Item("MZip").ToString.Length > 5 AndAlso dsCustomer.Tables(0).Rows(0).Item("MZip").ToString.Substring(dsCustomer.Tables(0).Rows(0).Item("MZip").ToString.Length - 1, 1) = "-" Then
                            theLabName = theLabName & "'" & dsCustomer.Tables(0).Rows(0).Item("MZip").ToString.Substring(0, dsCustomer.Tables(0).Rows(0).Item("MZip").ToString.Length - 1).Replace("'", "''") & "', "
                          Else
                            theLabName = theLabName & "'" & dsCustomer.Tables(0).Rows(0).Item("MZip").ToString.Replace("'", "''") & "', "
                          End If
                        Else
                          If dsCustomer.Tables(0).Rows(0).Item("AddLine1") IsNot System.DBNull.Value Then
                            theLabName = theLabName & "'" & dsCustomer.Tables(0).Rows(0).Item("AddLine1").ToString.Replace("'", "''") & "', "
                          Else
                            theLabName = theLabName & "' ', "
                          End If
                          If dsCustomer.Tables(0).Rows(0).Item("AddLine2") IsNot System.DBNull.Value Then
                            theLabName = theLabName & "'" & dsCustomer.Tables(0).Rows(0).Item("AddLine2").ToString.Replace("'", "''") & "', "
                          Else
                            theLabName = theLabName & "'', "
                          End If
                          theLabName = theLabName & "'" & dsCustomer.Tables(0).Rows(0).Item("City").ToString.Replace("'", "''") & ", " & dsCustomer.Tables(0).Rows(0).Item("State").ToString.Replace("'", "''") & "', "
                          If dsCustomer.Tables(0).Rows(0).Item("Zip").ToString.Length > 5 AndAlso dsCustomer.Tables(0).Rows(0).Item("Zip").ToString.Substring(dsCustomer.Tables(0).Rows(0).Item("Zip").ToString.Length - 1, 1) = "-" Then
                            theLabName = theLabName & "'" & dsCustomer.Tables(0).Rows(0).Item("Zip").ToString.Substring(0, dsCustomer.Tables(0).Rows(0).Item("Zip").ToString.Length - 1).Replace("'", "''") & "', "
                          Else
                            theLabName = theLabName & "'" & dsCustomer.Tables(0).Rows(0).Item("Zip").ToString.Replace("'", "''") & "', "
                          End If
                        End If
                        ' The customer ID fills the eighth listed column, [Country].
                        theLabName = theLabName & "'" & dsCustomer.Tables(0).Rows(0).Item("CustomerID") & "', "
                        ' Email and telephone share the single [email] column, joined by "|", and
                        ' the closing ")" ends the VALUES list.
                        theLabName = theLabName & "'" & dsCustomer.Tables(0).Rows(0).Item("email").ToString.Replace("'", "''") & "|" & dsCustomer.Tables(0).Rows(0).Item("telephone").ToString.Replace("'", "''") & "')"
                        theComm.CommandText = theLabName
                        theComm.Connection = theDBClass.RPTDBConn
                        Try
                          theComm.ExecuteNonQuery()
                        Catch ex As Exception
                          ' A failed insert stops the run without disposing the form, unlike the
                          ' lookup errors above.
                          MsgBox("There was an error creating LABEL database entry: " + ex.Message, MsgBoxStyle.Information, "Sorry")
                          Me.Cursor = System.Windows.Forms.Cursors.Default
                          Exit Sub
                        End Try
                      End If
                    End If
                  End If
                  dsCustomer.Clear()
                  dsCustomer.Dispose()
                  dsCustomer = Nothing
                End If
              End If
            Next

            theDataSet.Clear()
            theDataSet.Dispose()
            theDataSet = Nothing
          End If
        Next i
        ' selItem is reused as a flag: 1 means shows were processed, so the all-customers pass
        ' below is skipped.
        selItem = 1
      End If

      If selItem <> 1 Then
        ' The whole-list pass drops IDs -1 and 0 and closes the parenthesis left open in zipStr.
        zipStr = zipStr & " and [CustomerID]<>-1 and [CustomerID]<>0 and [Deleted]=False)"
        theDBClass.RPTDBConnect(Application.StartupPath & "\Reports\Labels.mdb")
        If IM_PELRADOR Then
          ' This test is added after the closing parenthesis, so it joins the clause as one more
          ' top-level AND condition.
          zipStr = zipStr & " and " & VB.IIf(RadioButton1.Checked, "[MAddLine1]", "[AddLine1]") & " NOT LIKE '%PELRADOR%'"
        End If
        CustDataSet = New DataSet
        CustDataSet = theDBClass.getDatasetSubset(0, "SELECT [Salutation], [FirstName], [LastName], [MAddline1], [MAddline2], " & "[MCity], [MState], [MZip], [Addline1], [Addline2], [City], [State], [Zip], [Email], [Telephone] FROM [theCustomers] " & zipStr, "")

        If theDBClass.DBErrorString <> "" Then
          MsgBox("There was an error retrieving THE_CUSTOMERs: " + theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
          Me.Dispose()
          Me.Cursor = System.Windows.Forms.Cursors.Default
          Exit Sub
        End If

        If CustDataSet IsNot Nothing AndAlso CustDataSet.Tables(0).Rows.Count <> 0 Then
          For i = 0 To CustDataSet.Tables(0).Rows.Count - 1
            Dim A As Integer
            If RadioButton1.Checked = True Then
              ' OrElse keeps a DBNull address from reaching the string comparison; a blank or null
              ' first address line gives an empty key, so the row is skipped.
              If CustDataSet.Tables(0).Rows(i).Item("MAddLine1") Is System.DBNull.Value OrElse CustDataSet.Tables(0).Rows(i).Item("MAddLine1") = "" Then
                theLabName = ""
              Else
                theLabName = CustDataSet.Tables(0).Rows(i).Item("MAddLine1").ToString.Replace("'", "''")
              End If
            Else
              If CustDataSet.Tables(0).Rows(i).Item("AddLine1") Is System.DBNull.Value OrElse CustDataSet.Tables(0).Rows(i).Item("AddLine1") = "" Then
                theLabName = ""
              Else
                theLabName = CustDataSet.Tables(0).Rows(i).Item("AddLine1").ToString.Replace("'", "''")
              End If
            End If

            A = theLabName.IndexOf(" ")
            ' Keys here are built after quote doubling, and they are checked against the same
            ' labelArray used by the show pass.
            If theLabName.Length > A + 8 Then theLabName = theLabName.Substring(0, A + 8)
            For A = 0 To VB.UBound(labelArray)
              If theLabName = labelArray(A) Then
                theLabName = ""
                Exit For
              End If
            Next
            ' Duplicate or blank keys skip the row before any insert is built.
            If theLabName = "" Then Continue For
            ReDim Preserve labelArray(UBound(labelArray) + 1)
            labelArray(UBound(labelArray)) = theLabName
            Dim theComm As OleDb.OleDbCommand = New OleDb.OleDbCommand
            If RadioButton1.Checked Then
              ' Rows missing the first address line or the zip are skipped without a label,
              ' although their key is already recorded.
              If (CustDataSet.Tables(0).Rows(i).Item("MAddLine1") IsNot System.DBNull.Value) And (CustDataSet.Tables(0).Rows(i).Item("MZip") IsNot System.DBNull.Value) Then
                ' This insert fills seven columns, with no [Country] value.
                theLabName = "INSERT INTO [theLabel] ([nameLine], [Last Name], [AddLine1], [AddLine2], [CityState], [zipCode], [email]) VALUES("
                If Option13.Checked Then
                  ' Name parts are passed through myCaps one by one for the name line, while the
                  ' [Last Name] column gets the raw last name.
                  theLabName = theLabName & "'" & myCaps(CustDataSet.Tables(0).Rows(i).Item("Salutation").ToString.Replace("'", "''")) _
                                  & " " & myCaps(CustDataSet.Tables(0).Rows(i).Item("FirstName").ToString.Replace("'", "''")) & "', '"

                  theLabName = theLabName & CustDataSet.Tables(0).Rows(i).Item("LastName").ToString.Replace("'", "''") & "', '"
                Else
                  theLabName = theLabName & "'" & myCaps(CustDataSet.Tables(0).Rows(i).Item("Salutation").ToString.Replace("'", "''")) _
                                  & " " & myCaps(CustDataSet.Tables(0).Rows(i).Item("FirstName").ToString.Replace("'", "''")) & " " _
                                  & myCaps(CustDataSet.Tables(0).Rows(i).Item("lastName").ToString.Replace("'", "''")) & "', '"

                  theLabName = theLabName & CustDataSet.Tables(0).Rows(i).Item("lastName").ToString.Replace("'", "''") & "', '"
                End If

                If (CustDataSet.Tables(0).Rows(i).Item("MAddLine1") IsNot System.DBNull.Value) And (CustDataSet.Tables(0).Rows(i).Item("MAddLine1").ToString <> "") Then
                  theLabName = theLabName & CustDataSet.Tables(0).Rows(i).Item("MAddLine1").ToString.Replace("'", "''") & "', '"
                Else
                  theLabName = theLabName & " ', '"
                End If
                If CustDataSet.Tables(0).Rows(i).Item("MAddLine2") IsNot System.DBNull.Value Then
                  theLabName = theLabName & CustDataSet.Tables(0).Rows(i).Item("MAddLine2").ToString.Replace("'", "''") & "', '"
                Else
                  theLabName = theLabName & "', '"
                End If
                theLabName = theLabName & CustDataSet.Tables(0).Rows(i).Item("MCity").ToString.Replace("'", "''") & ", " & CustDataSet.Tables(0).Rows(i).Item("MState").ToString.Replace("'", "''") & "', '"
                ' Same trailing-hyphen trim as in the show pass, e.g. "12345-" becomes "12345".
                If CustDataSet.Tables(0).Rows(i).Item("MZip").ToString.Length > 5 AndAlso CustDataSet.Tables(0).Rows(i).Item("MZip").ToString.Substring(CustDataSet.Tables(0).Rows(i).Item("MZip").ToString.Length - 1, 1) = "-" Then
                  theLabName = theLabName & CustDataSet.Tables(0).Rows(i).Item("MZip").ToString.Substring(0, CustDataSet.Tables(0).Rows(i).Item("MZip").ToString.Length - 1).Replace("'", "''") & "', '"
                Else
                  theLabName = theLabName & CustDataSet.Tables(0).Rows(i).Item("MZip").ToString.Replace("'", "''") & "', '"
                End If
              Else
                Continue For
              End If
            Else
              If (CustDataSet.Tables(0).Rows(i).Item("AddLine1") IsNot System.DBNull.Value) And (CustDataSet.Tables(0).Rows(i).Item("Zip") IsNot System.DBNull.Value) Then
                theLabName = "INSERT INTO [theLabel] ([nameLine], [Last Name], [AddLine1], [AddLine2], [CityState], [zipCode], [email]) VALUES("
                If Option13.Checked Then
                  theLabName = theLabName & "'" & myCaps(CustDataSet.Tables(0).Rows(i).Item("Salutation").ToString.Replace("'", "''")) & " " & myCaps(CustDataSet.Tables(0).Rows(i).Item("FirstName").ToString.Replace("'", "''")) & "', '"
                  theLabName = theLabName & CustDataSet.Tables(0).Rows(i).Item("LastName").ToString.Replace("'", "''") & "', '"
                Else
                  theLabName = theLabName & "'" & myCaps(CustDataSet.Tables(0).Rows(i).Item("Salutation").ToString.Replace("'", "''")) & " " & myCaps(CustDataSet.Tables(0).Rows(i).Item("FirstName").ToString.Replace("'", "''")) & " " & myCaps(CustDataSet.Tables(0).Rows(i).Item("lastName").ToString.Replace("'", "''")) & "', '"
                  theLabName = theLabName & CustDataSet.Tables(0).Rows(i).Item("lastName").ToString.Replace("'", "''") & "', '"
                End If
                If (CustDataSet.Tables(0).Rows(i).Item("AddLine1") IsNot System.DBNull.Value) And (CustDataSet.Tables(0).Rows(i).Item("AddLine1").ToString <> "") Then
                  theLabName = theLabName & CustDataSet.Tables(0).Rows(i).Item("AddLine1").ToString.Replace("'", "''") & "', '"
                Else
                  theLabName = theLabName & " ', '"
                End If
                If CustDataSet.Tables(0).Rows(i).Item("AddLine2") IsNot System.DBNull.Value Then
                  theLabName = theLabName & CustDataSet.Tables(0).Rows(i).Item("AddLine2").ToString.Replace("'", "''") & "', '"
                Else
                  theLabName = theLabName & "', '"
                End If
                theLabName = theLabName & CustDataSet.Tables(0).Rows(i).Item("City").ToString.Replace("'", "''") & ", " & CustDataSet.Tables(0).Rows(i).Item("State").ToString.Replace("'", "''") & "', '"
                If CustDataSet.Tables(0).Rows(i).Item("Zip").ToString.Length > 5 AndAlso CustDataSet.Tables(0).Rows(i).Item("Zip").ToString.Substring(CustDataSet.Tables(0).Rows(i).Item("Zip").ToString.Length - 1, 1) = "-" Then
                  theLabName = theLabName & CustDataSet.Tables(0).Rows(i).Item("Zip").ToString.Substring(0, CustDataSet.Tables(0).Rows(i).Item("Zip").ToString.Length - 1).Replace("'", "''") & "', '"
                Else
                  theLabName = theLabName & CustDataSet.Tables(0).Rows(i).Item("Zip").ToString.Replace("'", "''") & "', '"
                End If
              Else
                Continue For
              End If
            End If
            ' Email and telephone are joined by "|" into [email], and ")" closes the VALUES list.
            theLabName = theLabName & CustDataSet.Tables(0).Rows(i).Item("email").ToString.Replace("'", "''") & "|" & CustDataSet.Tables(0).Rows(i).Item("telephone").ToString.Replace("'", "''") & "')"

            theComm.CommandText = theLabName
            theComm.Connection = theDBClass.RPTDBConn

            Try
              theComm.ExecuteNonQuery()
            Catch ex As Exception
              MsgBox("There was an error creating LABEL database entry: " + ex.Message, MsgBoxStyle.Information, "Sorry")
              Me.Cursor = System.Windows.Forms.Cursors.Default
              Exit Sub
            End Try
          Next
          CustDataSet.Clear()
          CustDataSet.Dispose()
          CustDataSet = Nothing

        End If
      End If

      ' The scroll bar starts at a single page and gains one step for each page break added below.
      HScroll1.Minimum = 1
      HScroll1.Maximum = 1
      ViewPro1.StartDoc()

      ViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.VprAlignLeftTop 'alignment of rectangle, line, etc to the origin point.
      ViewPro1.Orientation = VIEWPR32Lib.enumOrientation.VprPortrait
      ViewPro1.FontName = VIEWPR32Lib.enumFontName.VprArial
      ViewPro1.FontSize = 10
      ViewPro1.FontBold = False
      ViewPro1.FontItalic = False
      ' Measurements are in twips, 1440 per inch, so this is a half-inch margin top and bottom and
      ' a 0.19-inch margin left and right.
      ViewPro1.MarginBottom = 0.5 * 1440
      ViewPro1.MarginLeft = 0.19 * 1440
      ViewPro1.MarginRight = ViewPro1.MarginLeft
      ViewPro1.MarginTop = ViewPro1.MarginBottom

      nextZip2 = 0
      ' From here nextZip2 is the column (0 to 2) and selItem is the row (0 to 9) of the next
      ' label.
      selItem = 0
      CustDataSet = New DataSet
      ' ByZipCheck sorts the labels by zip code; otherwise they are sorted by the [Last Name]
      ' column.
      If ByZipCheck.Checked = True Then
        CustDataSet = theDBClass.getRPTDataset("\Reports\Labels.mdb", "SELECT [NameLine], [Addline1], [Addline2], [CityState], " & "[zipCode] FROM [theLabel] ORDER BY [zipcode]")
      Else
        CustDataSet = theDBClass.getRPTDataset("\Reports\Labels.mdb", "SELECT [NameLine], [Addline1], [Addline2], [CityState], " & "[zipCode] FROM [theLabel] ORDER BY [Last Name]")
      End If

      If theDBClass.DBErrorString <> "" Then
        MsgBox("There was an error retrieving THE_LABELs: " + theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
        Me.Dispose()
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Exit Sub
      End If
      If CustDataSet IsNot Nothing AndAlso CustDataSet.Tables(0).Rows.Count <> 0 Then
        For i = 0 To CustDataSet.Tables(0).Rows.Count - 1
          ' Columns start 4003.2 twips apart, so the x positions are 216, 4219.2 and 8222.4; rows
          ' are 1440 twips (one inch) apart, and each printed line moves down 259.2 twips.
          B = 216 + (nextZip2 * 4003.2)
          ViewPro1.CurrentX = B
          ViewPro1.CurrentY = selItem * 1440
          ViewPro1.Text = CustDataSet.Tables(0).Rows(i).Item("NameLine").ToString.ToUpper
          ViewPro1.CurrentY = ViewPro1.CurrentY + 259.2
          ViewPro1.Text = CustDataSet.Tables(0).Rows(i).Item("AddLine1").ToString.ToUpper
          ViewPro1.CurrentY = ViewPro1.CurrentY + 259.2
          If CustDataSet.Tables(0).Rows(i).Item("AddLine2") IsNot System.DBNull.Value Then
            ' An empty or null second address line is not printed and does not move the cursor
            ' down, so the city line moves up with no gap.
            If CustDataSet.Tables(0).Rows(i).Item("AddLine2") = "" Then GoTo NxtDesc
            ViewPro1.Text = CustDataSet.Tables(0).Rows(i).Item("AddLine2").ToString.ToUpper
            ViewPro1.CurrentY = ViewPro1.CurrentY + 259.2
          End If
NxtDesc:

          ' City and state, then four spaces, then the zip.
          ViewPro1.Text = CustDataSet.Tables(0).Rows(i).Item("CityState").ToString.ToUpper + "    " & CustDataSet.Tables(0).Rows(i).Item("Zipcode")
          ViewPro1.CurrentY = ViewPro1.CurrentY + 259.2

          nextZip2 = nextZip2 + 1
          ' After the third column the next label starts a new row. After ten rows, a new page
          ' starts only if labels remain, so exactly 30 labels give one page with no trailing
          ' blank page.
          If nextZip2 > 2 Then
            nextZip2 = 0
            selItem = selItem + 1
            If selItem > 9 AndAlso i < CustDataSet.Tables(0).Rows.Count - 1 Then
              ViewPro1.NewPage()
              HScroll1.Maximum = HScroll1.Maximum + 1
              HScroll1.Visible = True
              selItem = 0
            End If
          End If

        Next
        CustDataSet.Clear()
        CustDataSet.Dispose()
        CustDataSet = Nothing
      End If
      ViewPro1.EndDoc()
      ' HScroll1.Maximum now equals the page count, since it began at 1 and grew once per page
      ' break.
      pgLbl.Text = "Page 1 of " & HScroll1.Maximum
      ViewPro1.ShowPage(1)
      ViewPro1.Action = VIEWPR32Lib.enumAction.VprActionNone
      PrintButn.Enabled = True
      PrintAllButn.Enabled = True
      theDBClass.CloseGlbDB()
      theDBClass.CloseRPTDB()


      ' Kills the report MDB file
      Try
        ' A failed delete, such as a missing file, is ignored.
        File.Delete(Application.StartupPath & "\Reports\Labels2.mdb")
      Catch ex As Exception
      End Try


      Me.Cursor = System.Windows.Forms.Cursors.Default

    End Sub
End Class
