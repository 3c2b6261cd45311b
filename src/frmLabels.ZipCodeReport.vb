' Builds a customer report grouped by zip code in the ViewPro1 preview, using the filters chosen
' on the form. The click handler first rebuilds a scratch Access database from a template. It then
' collects matching customers, either through the shows selected in showList (via each show's
' Financials rows) or, when no show is selected, straight from theCustomers. For each distinct
' street address it writes one row to the Fields table: the zip code plus a pipe-separated label
' line. It then reads Fields back sorted by zip and prints per-zip totals three to a line, plus a
' grand total.
Imports System.IO
Imports VIEWPR32Lib
Partial Public Class frmLabels
	Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
	''' <summary>
	''' Steps must run in this order: reset Report.mdb, insert every row, then read Fields back. On
	''' a database error the handler shows a message, disposes the form and exits, so rows already
	''' inserted are never printed.
	''' </summary>
	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
		Dim i2 As Integer						'loop variable
		Dim i3 As Integer						'inner loop variable
		Dim i4 As Integer						'position and loop variable for distinct names
		' X has two jobs. In the show loop it holds the showList index. Afterwards it is a flag: 1
		' means the show path ran, so the direct customer query is skipped.
		Dim X As Double							'array count
		Dim mystate As String					'state to display 
		Dim tempDS As DataSet
		Dim selectedSHOW As Windows.Forms.ListBox.SelectedIndexCollection
		Dim mycount As Integer					'total count for the zipcode
		Dim grandtotal As Integer				'total for the report
		Dim tempName As String					'2nd name to group by zipcode
		' zipfld is not reset between the insert phase and the printing loop. The loop therefore
		' starts with the last zip that was inserted.
		Dim zipfld As String                    'zipCode, also the last zip code processed for group print
		' Starts with one slot that holds Nothing. VB compares Nothing as equal to "", so an empty
		' address key always finds a match here.
		Dim list_Ary(0) As String				'contains uniques names used for filtering
		Dim rowPerPage As Integer				'records per page
		' Starts as "|" so that the first cell lands in the narrow leading column of the totals
		' table.
		Dim allDataStr As String				'string to hold zipcode and table seperated by |
		Dim shortstr As String					'used to identify repeating addresses
		Dim wherestr As String					'holds the where statement for the table select
		wasReport = True						'used in error routine
		Try
			' The Fields table is rebuilt for each run. The old copy is closed, deleted and
			' replaced from the template, so no rows from an earlier report remain. A failed copy
			' stops the report; other failures here are ignored.
			theDBClass.CloseRPTDB()
		Catch ex As Exception

		End Try
		Try
			File.Delete(Application.StartupPath & "\Reports\Report.mdb")
		Catch ex As Exception

		End Try
		Try
            File.Copy(driveMap & "\MT_DBases\MT_Report.mdb", Application.StartupPath & "\Reports\Report.mdb", True)
		Catch ex As Exception
			MsgBox("There was an error preparing the report database: " & ex.Message, MsgBoxStyle.Information, "Sorry")
			Exit Sub
		End Try

		Me.Cursor = Cursors.WaitCursor
		X = 0
		selectedSHOW = showList.SelectedIndices
		'build where clause first
		wherestr = " WHERE ([DoNotMail]=False and [Deleted]=False and "

		' Each GOptionN0/GOptionN1 pair is a three-way filter: N0 requires the flag True, N1
		' requires it False, and neither adds no condition. Every clause ends in " and " so the
		' next one can be appended.
		If GOption10.Checked = True Then
			wherestr = wherestr & "[Subscriber]=True and "
		ElseIf GOption11.Checked = True Then
			wherestr = wherestr & "[Subscriber]=False and "
		End If

		If GOption20.Checked = True Then
			wherestr = wherestr & "[Group1Chk]=True and "
		ElseIf GOption21.Checked = True Then
			wherestr = wherestr & "[Group1Chk]=False and "
		End If

		If GOption30.Checked = True Then
			wherestr = wherestr & "[Group2Chk]=True and "
		ElseIf GOption31.Checked = True Then
			wherestr = wherestr & "[Group2Chk]=False and "
		End If

		If GOption40.Checked = True Then
			wherestr = wherestr & "[Group3Chk]=True and "
		ElseIf GOption41.Checked = True Then
			wherestr = wherestr & "[Group3Chk]=False and "
		End If

		If GOption50.Checked = True Then
			wherestr = wherestr & "[Group4Chk]=True and "
		ElseIf GOption51.Checked = True Then
			wherestr = wherestr & "[Group4Chk]=False and "
		End If

		If GOption60.Checked = True Then
			wherestr = wherestr & "[Group5Chk]=True and "
		ElseIf GOption61.Checked = True Then
			wherestr = wherestr & "[Group5Chk]=False and "
		End If

		If GOption70.Checked = True Then
			wherestr = wherestr & "[Group6Chk]=True and "
		ElseIf GOption71.Checked = True Then
			wherestr = wherestr & "[Group6Chk]=False and "
		End If

		' Selected zips become an IN list on the mailing zip ([MZip]) when RadioButton1 is
		' checked, otherwise on [zip]. Single quotes are doubled. For example, "01234" and "02139"
		' give "[MZip] IN ('01234', '02139')" once the trailing ", " is cut.
		If ZipList.SelectedItems.Count > 0 Then
			wherestr = wherestr & IIf(RadioButton1.Checked = True, "[MZip]", "[zip]") & " IN ("
			For i2 = 0 To ZipList.SelectedItems.Count - 1
				wherestr = wherestr & "'" & ZipList.SelectedItems(i2).ToString.Trim.Replace("'", "''") & "', "
			Next
			wherestr = wherestr.Substring(0, wherestr.Length - 2) & ")"
		Else
			' With no zips selected, the dangling " and " (5 characters) is removed. The "("
			' opened after WHERE stays open; each query below supplies the ")". With no options
			' set this leaves " WHERE ([DoNotMail]=False and [Deleted]=False".
			wherestr = wherestr.Substring(0, wherestr.Length - 5)
		End If
		shortstr = wherestr

		If showList.SelectedIndex <> -1 Then

			For i2 = 0 To showList.SelectedIndices.Count - 1
				X = CDbl(showList.SelectedIndices.Item(i2))
				tempDS = New DataSet
				' The show name is the item text after "} - ", so "{12} - Spring Expo" gives
				' "Spring Expo". The project database comes from ProjList at the same index, so
				' both lists must stay in the same order.
				tempName = showList.Items(CInt(X)).ToString.Substring(showList.Items(CInt(X)).ToString.IndexOf("} - ") + 4)
				'DISTINCT is used below to eliminate multiple identical showIDs
                tempDS = theDBClass.getGlbDataset("Projects\" & ProjList.Items(CInt(X)).ToString, "SELECT DISTINCT [CustomerID] FROM [Financials] WHERE [TransactionType]<>'SALEWIDE' and [Show]='" & tempName.Replace("'", "''") & "'")
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving DISTINCT CustomerIDs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Me.Dispose()
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
                If Not tempDS Is Nothing Then
					If tempDS.Tables(0).Rows.Count <> 0 Then
						Dim showDS As DataSet						'contains only Non Delegate Customers who attended the show
						Dim customerDS As DataSet					'contains all records that match from theCustomers
						showDS = New DataSet					'dataset contains financials for the show
						' The copy keeps the CustomerID list intact while tempDS is reused for
						' each customer lookup in the inner loop.
						showDS = tempDS.Copy					'holds the schema for the dataset
						For i3 = 0 To showDS.Tables(0).Rows.Count - 1
							' Null, -1 and 0 CustomerIDs are skipped; only other IDs are looked up
							' in theCustomers.
							If showDS.Tables(0).Rows(i3).Item("CustomerID") IsNot System.DBNull.Value AndAlso (showDS.Tables(0).Rows(i3).Item("CustomerID") <> -1 And showDS.Tables(0).Rows(i3).Item("CustomerID") <> 0) Then
								customerDS = New DataSet
								tempDS = New DataSet
								' When IM_PELRADOR is set, customers whose MAddLine1 contains PELRADOR
								' are left out.
								If IM_PELRADOR Then
									' The closing ")" in this query ends the group opened in
									' wherestr. The PELRADOR test sits inside that group.
									tempDS = theDBClass.getDatasetSubset(0, "SELECT [Salutation], [FirstName], [LastName], [MAddline1], [MAddline2], [MCity], [MState], [MZip], [Addline1], [Addline2], " &
								 "[City], [State], [Zip], [CustomerID], [Email], [Telephone] FROM [theCustomers]  " & wherestr & " and [CustomerID]=" & showDS.Tables(0).Rows(i3).Item("CustomerID") & " and [MAddLine1] NOT LIKE '%PELRADOR%')", "")
								Else
									tempDS = theDBClass.getDatasetSubset(0, "SELECT [Salutation], [FirstName], [LastName], [MAddline1], [MAddline2], [MCity], [MState], [MZip], [Addline1], [Addline2], " &
								 "[City], [State], [Zip], [CustomerID], [Email], [Telephone] FROM [theCustomers] " & wherestr & " and [CustomerID]=" & showDS.Tables(0).Rows(i3).Item("CustomerID") & ")", "")
								End If
								If tempDS IsNot Nothing Then
									If tempDS.Tables(0).Rows.Count <> 0 Then
										customerDS = tempDS.Copy
                                        If theDBClass.DBErrorString <> "" Then
                                            MsgBox("There was an error retrieving a CUSTOMER: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                            Me.Dispose()
                                            Me.Cursor = Cursors.Default
                                            Exit Sub
                                        End If
                                        If Not customerDS Is Nothing Then
											If customerDS.Tables(0).Rows.Count <> 0 Then
												''put the name and address into a string
												mystate = customerDS.Tables(0).Rows(0).Item(IIf(RadioButton1.Checked = True, "MAddLine1", "AddLine1")).ToString

												' shortstr is overwritten again before its next use,
												' so this value does not reach the report.
												shortstr = customerDS.Tables(0).Rows(0).Item("Salutation") & " " & customerDS.Tables(0).Rows(0).Item("FirstName") & " " & customerDS.Tables(0).Rows(0).Item("lastName")
												shortstr = shortstr.Replace("'", "_")
												'only put distinct names into array
												i4 = mystate.IndexOf(" ")
												' Dedupe key: the first address line cut to the
												' first space plus 7 more characters. "123 Main
												' Street Apt 4" has its space at 3, so it is cut to
												' 11 characters, "123 Main St". With no space, i4 is
												' -1 and the key is the first 7 characters.
												' Customers sharing a key get only one label.
												If mystate.Length > (i4 + 8) Then
													mystate = mystate.Substring(0, i4 + 8)
												End If
												' Linear scan over every key kept so far. A match
												' blanks mystate, which marks this customer as a
												' duplicate.
												For i4 = 0 To UBound(list_Ary)
													If mystate = list_Ary(i4) Then
														mystate = ""
														Exit For
													End If
												Next
												' An empty key is never stored. It either matched
												' the Nothing slot or was already "".
												If mystate <> "" Then
													ReDim Preserve list_Ary(UBound(list_Ary) + 1)
													list_Ary(UBound(list_Ary)) = mystate
												End If

												'generates Address for Label
												If mystate <> "" Then
													' Label line layout: "Last, [Salutation
													' ]First|Add1|Add2|City|State|Zip|Phone". That is
													' seven pipe-separated cells, matching the
													' seven-column detail table. Null address lines
													' become empty cells.
													mystate = customerDS.Tables(0).Rows(0).Item("LastName").ToString & ", " & IIf(useSALChk.Checked = True, customerDS.Tables(0).Rows(0).Item("Salutation").ToString & " ", "") & customerDS.Tables(0).Rows(0).Item("FirstName").ToString & "|"
													mystate = myCaps(mystate)
													If RadioButton1.Checked = True Then
														If customerDS.Tables(0).Rows(0).Item("MAddLine1") IsNot System.DBNull.Value Then
															mystate = mystate & customerDS.Tables(0).Rows(0).Item("MAddLine1").ToString & "|"
														Else
															mystate = mystate & "|"
														End If
														If customerDS.Tables(0).Rows(0).Item("MAddLine2") IsNot System.DBNull.Value Then
															mystate = mystate & customerDS.Tables(0).Rows(0).Item("MAddLine2").ToString & "|"
														Else
															mystate = mystate & "|"
														End If
														mystate = mystate & customerDS.Tables(0).Rows(0).Item("MCity").ToString & "|" & customerDS.Tables(0).Rows(0).Item("MState") & "|"
														' A zip longer than 5 characters that ends in "-"
														' loses the dash, so "12345-" becomes "12345", while
														' "12345-6789" is kept whole. zipfld gets the same
														' value and serves as the group key in Fields.
														If customerDS.Tables(0).Rows(0).Item("MZip").ToString.Length > 5 AndAlso customerDS.Tables(0).Rows(0).Item("MZip").ToString.Substring(customerDS.Tables(0).Rows(0).Item("MZip").ToString.Length - 1, 1) = "-" Then
															mystate = mystate & customerDS.Tables(0).Rows(0).Item("MZip").ToString.Substring(0, customerDS.Tables(0).Rows(0).Item("MZip").ToString.Length - 1) & "|"
                                                            zipfld = customerDS.Tables(0).Rows(0).Item("MZip").ToString.Substring(0, customerDS.Tables(0).Rows(0).Item("MZip").ToString.Length - 1)
                                                        Else
															mystate = mystate & customerDS.Tables(0).Rows(0).Item("MZip").ToString & "|"
                                                            zipfld = customerDS.Tables(0).Rows(0).Item("MZip").ToString
														End If

													Else
														If customerDS.Tables(0).Rows(0).Item("AddLine1") IsNot System.DBNull.Value Then
															mystate = mystate & customerDS.Tables(0).Rows(0).Item("AddLine1").ToString & "|"
														Else
															mystate = mystate & "|"
														End If
														If customerDS.Tables(0).Rows(0).Item("AddLine2") IsNot System.DBNull.Value Then
															mystate = mystate & customerDS.Tables(0).Rows(0).Item("AddLine2").ToString & "|"
														Else
															mystate = mystate & "|"
														End If
														mystate = mystate & customerDS.Tables(0).Rows(0).Item("City").ToString & "|" & customerDS.Tables(0).Rows(0).Item("State") & "|"
														If customerDS.Tables(0).Rows(0).Item("Zip").ToString.Length > 5 AndAlso customerDS.Tables(0).Rows(0).Item("Zip").ToString.Substring(customerDS.Tables(0).Rows(0).Item("Zip").ToString.Length - 1, 1) = "-" Then
															mystate = mystate & customerDS.Tables(0).Rows(0).Item("Zip").ToString.Substring(0, customerDS.Tables(0).Rows(0).Item("Zip").ToString.Length - 1) & "|"
                                                            zipfld = customerDS.Tables(0).Rows(0).Item("Zip").ToString.Substring(0, customerDS.Tables(0).Rows(0).Item("Zip").ToString.Length - 1)
                                                        Else
                                                            mystate = mystate & customerDS.Tables(0).Rows(0).Item("Zip").ToString & "|"
                                                            zipfld = customerDS.Tables(0).Rows(0).Item("Zip").ToString
														End If
													End If
													mystate = mystate & customerDS.Tables(0).Rows(0).Item("telephone")
													Dim INSstr As String
													INSstr = "INSERT INTO [Fields] ("
                                                    INSstr &= "[Field1], [Field3]) VALUES (?, ?)"
                                                    ' Each insert reconnects to Report.mdb through
                                                    ' ArchDBConnect and uses the shared glbDBConn. OleDb
                                                    ' parameters bind by position, so the AddWithValue
                                                    ' calls must stay in the [Field1], [Field3] order.
                                                    Dim myCommand2 As New Data.OleDb.OleDbCommand
													theDBClass.ArchDBConnect(Application.StartupPath & "\Reports\Report.mdb")
													myCommand2.Connection = theDBClass.glbDBConn
													myCommand2.CommandText = INSstr
													' If() turns a Nothing zip into "" so the parameter
													' is never null.
													myCommand2.Parameters.AddWithValue("@Field1", If(zipfld, ""))
													myCommand2.Parameters.AddWithValue("@Field3", mystate)
													' A failed insert is swallowed, and that customer
													' simply does not appear in the report.
													Try
														myCommand2.ExecuteNonQuery()
													Catch ex As Exception

													End Try
												End If
											End If
										End If
										customerDS.Clear()
										customerDS.Dispose()
										customerDS = Nothing

									End If
								End If
							End If
						Next
						showDS.Clear()
						showDS.Dispose()
						showDS = Nothing

					End If
				End If
			Next i2

			' Marks that the show path ran, so the direct theCustomers query below is skipped.
			X = 1

		End If
		'save the selection criteria string for the Report Window
		shortstr = wherestr

		' No show selected: customers are read directly. This clause excludes IDs -1 and 0 and
		' closes the parenthesis from wherestr. The PELRADOR test is added after that parenthesis,
		' joined by and.
		If X <> 1 Then
			'if we got here then what was selected in the listBox was a monthYear value 
			'now we'll fall through to continue like we pressed the distinct button		
			wherestr = wherestr & " and [CustomerID]<>-1 and [CustomerID]<>0 and " & "[isDeleted]=False )"
			theDBClass.RPTDBConnect(Application.StartupPath & "\Reports\Labels.mdb")
			If IM_PELRADOR Then
				wherestr = wherestr & " and [MAddLine1] NOT LIKE '%PELRADOR%'"
			End If

			Dim customerDS As DataSet						'contains all records that match from theCustomers

			customerDS = New DataSet
            ' Unlike the show path, this query does not select CustomerID.
            customerDS = theDBClass.getDatasetSubset(0, "SELECT [Salutation], [FirstName], [LastName], [MAddline1], [MAddline2], [MCity], [MState], [MZip], [Addline1], [Addline2], " &
                                                   "[City], [State], [Zip], [Email], [Telephone] FROM [theCustomers] " & wherestr, "")
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving THE_CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Me.Dispose()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            If Not customerDS Is Nothing Then
				If customerDS.Tables(0).Rows.Count <> 0 Then
					For i2 = 0 To customerDS.Tables(0).Rows.Count - 1
						If RadioButton1.Checked = True Then
							' A null or empty first address line gives an empty key, and the row
							' is skipped at the duplicate check.
							If customerDS.Tables(0).Rows(i2).Item("MAddLine1") Is System.DBNull.Value OrElse customerDS.Tables(0).Rows(i2).Item("MAddLine1") = "" Then
								mystate = ""
							Else
								mystate = customerDS.Tables(0).Rows(i2).Item("MAddLine1")
							End If
						Else
							If customerDS.Tables(0).Rows(i2).Item("AddLine1") Is System.DBNull.Value OrElse customerDS.Tables(0).Rows(i2).Item("AddLine1") = "" Then
								mystate = ""
							Else
								mystate = customerDS.Tables(0).Rows(i2).Item("AddLine1")
							End If
						End If

						' Same dedupe key as the show path: up to the first space plus 7
						' characters.
						i4 = mystate.IndexOf(" ")
                        If mystate.Length > (i4 + 8) Then
                            mystate = mystate.Substring(0, i4 + 8)
                        End If
                        'only put distinct names into array
                        For i4 = 0 To UBound(list_Ary)
							If mystate = list_Ary(i4) Then
								mystate = ""
								Exit For
							End If
						Next
						' The key is stored before the null-zip check below. A row dropped for a
						' missing zip still blocks later rows that share its key.
						If mystate = "" Then Continue For
						ReDim Preserve list_Ary(UBound(list_Ary) + 1)
						list_Ary(UBound(list_Ary)) = mystate

                        If RadioButton1.Checked = True Then

                            ' Rows with a null first address line or a null zip produce no label.
                            If customerDS.Tables(0).Rows(i2).Item("MAddLine1") IsNot System.DBNull.Value And customerDS.Tables(0).Rows(i2).Item("MZip") IsNot System.DBNull.Value Then

                                ' This path puts two spaces after the comma in the name, unlike
                                ' the show path.
                                mystate = customerDS.Tables(0).Rows(i2).Item("lastName").ToString & ",  " & IIf(useSALChk.Checked = True, customerDS.Tables(0).Rows(i2).Item("Salutation").ToString & " ", "") & customerDS.Tables(0).Rows(i2).Item("firstName").ToString & "|"
                                mystate = myCaps(mystate)
                                If customerDS.Tables(0).Rows(i2).Item("MAddLine1") IsNot System.DBNull.Value Then
									mystate = mystate & customerDS.Tables(0).Rows(i2).Item("MAddLine1").ToString & "|"
								Else
									mystate = mystate & "|"
								End If
								If customerDS.Tables(0).Rows(i2).Item("MAddLine2") IsNot System.DBNull.Value Then
									mystate = mystate & customerDS.Tables(0).Rows(i2).Item("MAddLine2").ToString & "|"
								Else
									mystate = mystate & "|"
								End If
								mystate = mystate & customerDS.Tables(0).Rows(i2).Item("MCity").ToString & "|" & customerDS.Tables(0).Rows(i2).Item("MState") & "|"
								If customerDS.Tables(0).Rows(i2).Item("MZip").ToString.Length > 5 AndAlso customerDS.Tables(0).Rows(i2).Item("MZip").ToString.Substring(customerDS.Tables(0).Rows(i2).Item("MZip").ToString.Length - 1, 1) = "-" Then
									mystate = mystate & customerDS.Tables(0).Rows(i2).Item("MZip").ToString.Substring(0, customerDS.Tables(0).Rows(i2).Item("MZip").ToString.Length - 1) & "|"
									zipfld = customerDS.Tables(0).Rows(i2).Item("MZip").ToString.Substring(0, customerDS.Tables(0).Rows(i2).Item("MZip").ToString.Length - 1)
								Else
                                    mystate = mystate & customerDS.Tables(0).Rows(i2).Item("MZip") & "|"
                                    ' When the zip has no trailing dash, the column value is used
                                    ' as is for both the label and the group key.
                                    zipfld = customerDS.Tables(0).Rows(i2).Item("MZip")
                                End If
                            Else
                                Continue For
                            End If
                        Else
                            If customerDS.Tables(0).Rows(i2).Item("AddLine1") IsNot System.DBNull.Value And customerDS.Tables(0).Rows(i2).Item("Zip") IsNot System.DBNull.Value Then

                                ' Here myCaps is applied to each name part separately instead of
                                ' to the whole name string.
                                mystate = myCaps(customerDS.Tables(0).Rows(i2).Item("lastName").ToString) & ",  " & IIf(useSALChk.Checked = True, myCaps(customerDS.Tables(0).Rows(i2).Item("Salutation").ToString) & " ", "") & myCaps(customerDS.Tables(0).Rows(i2).Item("firstName").ToString) & "|"
                                If customerDS.Tables(0).Rows(i2).Item("AddLine1") IsNot System.DBNull.Value Then
									mystate = mystate & customerDS.Tables(0).Rows(i2).Item("AddLine1").ToString & "|"
								Else
									mystate = mystate & "|"
								End If
								If customerDS.Tables(0).Rows(i2).Item("AddLine2") IsNot System.DBNull.Value Then
									mystate = mystate & customerDS.Tables(0).Rows(i2).Item("AddLine2").ToString & "|"
								Else
									mystate = mystate & "|"
								End If
								mystate = mystate & customerDS.Tables(0).Rows(i2).Item("City").ToString & "|" & customerDS.Tables(0).Rows(i2).Item("State") & "|"
								If customerDS.Tables(0).Rows(i2).Item("Zip").ToString.Length > 5 AndAlso customerDS.Tables(0).Rows(i2).Item("Zip").ToString.Substring(customerDS.Tables(0).Rows(i2).Item("Zip").ToString.Length - 1, 1) = "-" Then
									mystate = mystate & customerDS.Tables(0).Rows(i2).Item("Zip").ToString.Substring(0, customerDS.Tables(0).Rows(i2).Item("Zip").ToString.Length - 1) & "|"
									zipfld = customerDS.Tables(0).Rows(i2).Item("Zip").ToString.Substring(0, customerDS.Tables(0).Rows(i2).Item("Zip").ToString.Length - 1)
								Else
									mystate = mystate & customerDS.Tables(0).Rows(i2).Item("Zip") & "|"
									zipfld = customerDS.Tables(0).Rows(i2).Item("Zip")
								End If
							Else
								Continue For
							End If
						End If
                        ' The telephone is the seventh cell and is not followed by a "|".
                        mystate = mystate & customerDS.Tables(0).Rows(i2).Item("telephone")
                        Dim INSstr As String
                        INSstr = "INSERT INTO [Fields] ("
                        INSstr &= "[Field1], [Field3]) VALUES (?, ?)"

                        Dim myCommand2 As New Data.OleDb.OleDbCommand
                        theDBClass.ArchDBConnect(Application.StartupPath & "\Reports\Report.mdb")
                        myCommand2.Connection = theDBClass.glbDBConn

                        myCommand2.CommandText = INSstr
                        myCommand2.Parameters.AddWithValue("@Field1", If(zipfld, ""))
                        myCommand2.Parameters.AddWithValue("@Field3", mystate)
						Try
							myCommand2.ExecuteNonQuery()
						Catch ex As Exception

						End Try
					Next
                    customerDS.Clear()
                    customerDS.Dispose()
                    customerDS = Nothing
                End If
            End If
		End If
			'issue command to return all fields from theCustomer that meet the where clauses criterea
			'pass each record to the Tool in VP and generate a label from it
			'now get information to put on Label
			'send it to a table to get it out of the DB Load Routine!
			HScroll1.Minimum = 1
			' HScroll1.Maximum is the page count. It starts at 1 and grows by one at each page
			' break below.
			HScroll1.Maximum = 1
			ViewPro1.StartDoc()
			ViewPro1.Orientation = enumOrientation.oLandscape
			TopOfPage("Label Report")
			ViewPro1.FontSize = 12
			ViewPro1.FontBold = True
			ViewPro1.FontItalic = False
			ViewPro1.CurrentX = 150
			ViewPro1.ObjectAlign = enumObjectAlign.oCenter
			' With CheckBox1 checked, only totals are printed. The layout is a 100-wide blank
			' column followed by three text/count pairs (3800/500), which fits allDataStr's
			' leading "|" and its "Total...|n|" pairs. Otherwise a seven-column header is printed,
			' followed by one detail line per label.
			If CheckBox1.Checked = True Then
				ViewPro1.TableFormat = "100|3800|500|3800|500|3800|500"
			Else
                'set up Headers dynamically
                ViewPro1.TableFormat = "2400|3200|1400|2400|800|1000|2400"
                ' STATEStr and ZIPPOSTALStr supply the State and Zip header captions.
                ViewPro1.Table = "Name|Add1|Add2|City|" & STATEStr & "|" & ZIPPOSTALStr & "|Phone"
            End If
			ViewPro1.FontBold = False
			ViewPro1.FontSize = 10
			ViewPro1.CurrentY = ViewPro1.CurrentY + 350
			' The global database is closed before Report.mdb is read back.
			theDBClass.CloseGlbDB()

			Dim reportDS As DataSet					'collection that holds the labels to be formatted
			reportDS = New DataSet
			' ORDER BY Field1 keeps each zip's rows together, which the group-break logic below
			' depends on. Field3 starts with the last name, so rows within a zip come out in name
			' order.
			reportDS = theDBClass.getRPTDataset("\Reports\Report.mdb", "SELECT [Field1], [Field3] FROM [Fields] ORDER BY [Field1], [Field3]")

            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving THE_REPORT: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Me.Dispose()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            ' rowPerPage counts zip totals gathered in allDataStr, not rows on a page. mycount
            ' counts rows in the current zip group.
            allDataStr = "|"
			rowPerPage = 1
			mycount = 0
			If Not reportDS Is Nothing Then
				If reportDS.Tables(0).Rows.Count <> 0 Then

					'begin looping through the schema building Address and then Phone Number and finally email 
					'the Dataset is assumed to be in Zipcode order (Field1) and will be paramount in determing exit rules

					For i2 = 0 To reportDS.Tables(0).Rows.Count - 1
						ViewPro1.ObjectAlign = enumObjectAlign.oRight
						' Group break on a zip change. For the first row mycount is 0, so the row
						' is printed and counted whatever zipfld held from the insert phase.
						' Example: zips A, A, B. Rows 1 and 2 build mycount = 2. Row 3 appends
						' "Total For zipCode: A|2|", prints B, and resets mycount to 1.
						If zipfld <> reportDS.Tables(0).Rows(i2).Item("Field1") Then
                            If mycount <> 0 Then
								shortstr = "Total For zipCode: " & zipfld & "|" & CStr(mycount) & "|"
								allDataStr = allDataStr & shortstr
								' Totals are printed in bold, three to a line. The first and
								' second group breaks raise rowPerPage to 2 and 3. The third
								' appends its total, finds rowPerPage = 3, prints all three and
								' clears allDataStr back to "|".
								If rowPerPage = 3 Then
									ViewPro1.FontBold = True
									ViewPro1.Table = allDataStr
									ViewPro1.CurrentY = ViewPro1.CurrentY + 275
									ViewPro1.FontBold = False
									rowPerPage = 1
									allDataStr = "|"
								Else
									rowPerPage = rowPerPage + 1
								End If
								' Set to 1, not 0, because the current row is the first of the new
								' group.
								mycount = 1
								grandtotal = grandtotal + 1
								If CheckBox1.Checked = True Then
                                Else
                                    ViewPro1.Table = reportDS.Tables(0).Rows(i2).Item("Field3").ToString.ToUpper
                                End If

                            Else
								If CheckBox1.Checked = True Then
                                Else
                                    ViewPro1.Table = reportDS.Tables(0).Rows(i2).Item("Field3").ToString.ToUpper
                                    ViewPro1.CurrentY = ViewPro1.CurrentY + 275
								End If
								mycount = mycount + 1
								grandtotal = grandtotal + 1
							End If
							zipfld = reportDS.Tables(0).Rows(i2).Item("Field1")
						Else
							'always move down the page if you will be printing something
							If CheckBox1.Checked = True Then
                            Else
                                ViewPro1.Table = reportDS.Tables(0).Rows(i2).Item("Field3").ToString.ToUpper
                                ViewPro1.CurrentY = ViewPro1.CurrentY + 275
                            End If
							mycount = mycount + 1
							grandtotal = grandtotal + 1
						End If
						' Past 9720 twips a new page starts. The header is redrawn, CurrentX is
						' set to 250 instead of 150, and the page count grows.
						If ViewPro1.CurrentY > 9720 Then
							ViewPro1.NewPage()
							TopOfPage("Label Report")
							ViewPro1.FontSize = 12
							ViewPro1.FontBold = True
							ViewPro1.FontItalic = False
							ViewPro1.CurrentX = 250
							ViewPro1.ObjectAlign = enumObjectAlign.oCenter
							If CheckBox1.Checked = True Then
								ViewPro1.TableFormat = "100|3800|500|3800|500|3800|500"
							Else
                                'set up Headers dynamically
                                ViewPro1.TableFormat = "2400|3200|1400|2400|800|1000|2400"
                                ViewPro1.Table = "Name|Add1|Add2|City|" & STATEStr & "|" & ZIPPOSTALStr & "|Phone"
                            End If
							ViewPro1.FontBold = False
							ViewPro1.FontSize = 10
							ViewPro1.CurrentY = ViewPro1.CurrentY + 350
							HScroll1.Maximum = HScroll1.Maximum + 1
							HScroll1.Visible = True
						End If
					Next
					reportDS.Clear()
					reportDS.Dispose()
					reportDS = Nothing
				End If
			End If

			ViewPro1.FontBold = True
            ' Flushes the last group's total along with any totals still waiting in allDataStr.
            ' With no rows in Fields, zipfld still holds the insert phase's last zip (or Nothing)
            ' and the count shown is 0.
            shortstr = "Total For zipCode: " & zipfld & "|" & CStr(mycount) & "|"
            allDataStr = allDataStr & shortstr
			ViewPro1.Table = allDataStr
			ViewPro1.CurrentY = ViewPro1.CurrentY + 350

			'grand total
			shortstr = "|||Grand Total For Report: |" & CStr(grandtotal) & "|"
			' The three leading pipes put the grand-total caption and count in the fourth and
			' fifth columns.
			ViewPro1.Table = shortstr

			ViewPro1.EndDoc()
			' Page numbers are applied after EndDoc, once the page count is final. The preview
			' then opens on page 1.
			PageNumbering()
			pgLbl.Text = "Page 1 of " & CStr(HScroll1.Maximum)
			ViewPro1.ShowPage(1)
			ViewPro1.Action = enumAction.aNone
		' Printing is enabled only after a report has been built.
		PrintButn.Enabled = True
		PrintAllButn.Enabled = True
		' Both database connections are closed before the cursor is restored.
		theDBClass.CloseGlbDB()
        theDBClass.CloseRPTDB()
        Me.Cursor = Cursors.Default
	End Sub
#End Region

End Class
