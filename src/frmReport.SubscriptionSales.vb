Imports AxVIEWPR32Lib
Imports VIEWPR32Lib


Partial Public Class frmReport
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Builds the whole report in three sections: package sales, package reservations, then OTF
	''' package seats. whichWay "DETAIL" adds buyer lines, and any other value gives the summary.
	''' Every error path shows a message and leaves before EndDoc. All of them also close
	''' the database.
	''' </summary>
	Public Sub doTSSreport(ByVal whichWay As String)
		Dim i, j, PID, seatsSold As Integer
		Dim theDS, initialDS As DataSet
		Dim PackageName As String
		Dim OTFsum, PKGsrsv, PKGsold(3) As Decimal

		Dim KnownAssArray As New ArrayList

		seatsSold = 0
		PScroll.Minimum = 1
		' PScroll.Maximum doubles as the page count. Each page break adds one, so it is reset here
		' to avoid carrying a count over from an earlier run.
		PScroll.Maximum = 1

		AxViewPro1.StartDoc()
		AxViewPro1.Orientation = enumOrientation.orLandscape

		Call TopOfPage("Subscription Sales " & IIf(whichWay = "DETAIL", "Detail", "Summary") & " Report")

		'Show title
		AxViewPro1.FontSize = 14
		AxViewPro1.FontBold = True
		AxViewPro1.FontItalic = False
		AxViewPro1.CalcTextWidth = "All Shows"
		' Centres the title. Half the page width, less half the measured text width, less the left
		' margin. For example, with a page of 15840, text of 1200 and a margin of 720 this gives
		' 7920 - 600 - 720 = 6600.
		AxViewPro1.CurrentX = ((AxViewPro1.PageWidth / 2) - (AxViewPro1.ObjectWidth / 2)) - AxViewPro1.MarginLeft
		AxViewPro1.Text = "All Shows"
		AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450

		'set the font back to normal for the table
		AxViewPro1.FontSize = 10
		AxViewPro1.FontBold = False
		AxViewPro1.FontItalic = False

		Dim numResults As Integer
		Dim packName, perfName, ShowName As String
		Dim otfResults As DataSet

		PKGsrsv = 0
		For i = 1 To 3
			PKGsold(i) = 0
		Next

		'Package Sales-------------------------find all PACKAGEs -------------------------
		theDS = New DataSet
		initialDS = New DataSet


		theDS = theDBClass.getDatasetSubset(1, "SELECT * FROM [PackageNames]", "")

		If theDBClass.DBErrorString <> "" Then
			MsgBox("There was an error retrieving the PACKAGENAMEs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
			Me.Cursor = Cursors.Default
			theDBClass.CloseGlbDB()
			Exit Sub
		End If

		If theDS Is Nothing OrElse theDS.Tables(0).Rows.Count = 0 Then
			'we don't treat this as fatal.. maybe there are no PACKAGEs
		Else 'found the PACKAGES
			'make a dataset here for the PACKAGEs
			initialDS = theDS.Copy

			For i = 0 To initialDS.Tables(0).Rows.Count - 1
				'loop through the PACKAGEs table and get the pertinent info, then find all of the SC_ and SP_ and SH_ performances
				'that have owner = this package id and then report for each...
				seatsSold = 0 'for this package
				' Cleared for each package so one package's buyer lines never print under the
				' next. In summary mode it stays empty, so the print loop below writes nothing.
				KnownAssArray.Clear()
				PID = initialDS.Tables(0).Rows(i)("PackageID")
				PackageName = initialDS.Tables(0).Rows(i)("PackageName")

				'Now, run the stored "procedure" to get the SUMMARY data across ALL Shows, for the specified dates.
				theDS = New DataSet
				theDS = theDBClass.getDatasetSubset(1, "SELECT * FROM [Packages] WHERE [PackageID]=" & PID, "")

				If theDBClass.DBErrorString <> "" Then
					MsgBox("There was an error retrieving the PACKAGEs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
					Me.Cursor = Cursors.Default
					theDBClass.CloseGlbDB()
					Exit Sub
				End If


				'grab some info about the PACKAGE and also the showname from Packages...
				If theDS IsNot Nothing AndAlso theDS.Tables(0).Rows.Count <> 0 Then 'there is a PACKAGE for us
					'grab the perfID and showName 
					ShowName = theDS.Tables(0).Rows(0)("ShowName")
					perfName = theDS.Tables(0).Rows(0)("PerfID")
					' Overwrites PID with the value from the Packages row. The query filtered on
					' the same ID, and only the first matching row is used.
					PID = theDS.Tables(0).Rows(0)("PackageID")

					theDS.Clear()
					theDS.Dispose()
					theDS = Nothing

					theDS = New DataSet
					theDS = theDBClass.getDatasetSubset(1, "SELECT [PackageName] FROM [PackageNames] WHERE [PackageID]=" & PID, "")
					' Expects a PackageNames row for this PID, because Rows(0) is read without a
					' count check.
					packName = theDS.Tables(0).Rows(0)("PackageName")
					theDS.Clear()
					theDS.Dispose()
					theDS = Nothing

					'grab the performance subscription seat sale info for this package
					AxViewPro1.CurrentX = 800
					AxViewPro1.FontBold = True
					AxViewPro1.ObjectAlign = enumObjectAlign.oaLeft
					AxViewPro1.Text = "Package Name: " & packName
					AxViewPro1.CurrentY = AxViewPro1.CurrentY + 250

					OTFsum = 0
					AxViewPro1.FontBold = False

					theDS = New DataSet
					' The table name is built from the show name and performance ID. The date
					' range is inclusive at both ends. Only rows with this PkgID, PurchCategory 9
					' and "$PKG$" in KnownAs count as package sales.
					theDS = theDBClass.getDatasetSubset(1, "SELECT * FROM [SC_" & ShowName & "_" & perfName & "] WHERE ([DateSold]>= #" & JetDate(gStartDate) & "# and [DateSold]<= #" & JetDate(gEndDate) & "#) and [PkgID]=" & PID & " and [PurchCategory]=9 and [KnownAs] LIKE '%$PKG$%'", "")

					If theDBClass.DBErrorString <> "" Then
						MsgBox("There was an error retrieving the SC_SHOWs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
						Me.Cursor = Cursors.Default
						theDBClass.CloseGlbDB()
						Exit Sub
					End If

					If theDS Is Nothing OrElse theDS.Tables(0).Rows.Count = 0 Then
						'we don't treat this as fatal.. maybe there are no package seats sold for this show 
					Else
						' Each returned row counts as one seat sold.
						seatsSold += theDS.Tables(0).Rows.Count
						numResults = theDS.Tables(0).Rows.Count

						'this used to be the end of the SUMMARY report ------------------
						'Package Summary Report is complete at this point...Now for the Detail
						If whichWay = "DETAIL" Then

							otfResults = New DataSet
							otfResults = theDS.Copy

							AxViewPro1.FontSize = 10
							AxViewPro1.FontBold = True
							AxViewPro1.FontItalic = False
							AxViewPro1.CurrentX = 800
							AxViewPro1.ObjectAlign = enumObjectAlign.oaLeft
							AxViewPro1.TableFormat = "3600|3200|3200"
							AxViewPro1.Table = "Last, First name|Seat|Date Sold"
							AxViewPro1.FontBold = False
							AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350

							' The list was just cleared, so its count is zero and setting Capacity
							' to the row count is allowed.
							KnownAssArray.Capacity = numResults

							For j = 0 To numResults - 1

								theDS = New DataSet
								' Each buyer is looked up by the Owner column, and a matching
								' customer row is expected.
								theDS = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & otfResults.Tables(0).Rows(j)("Owner"), "") 'all rows EVER Created

								' The entry is "Last, First|Seat|Date Sold", matching the three
								' TableFormat columns. Because the last name comes first, the sort
								' below orders buyers by last name, then first name.
								KnownAssArray.Add(theDS.Tables(0).Rows(0)("LastName") & ", " & theDS.Tables(0).Rows(0)("FirstName") & "|" & otfResults.Tables(0).Rows(j)("KnownAs") & "|" & otfResults.Tables(0).Rows(j)("DateSold")) 'All rows for this show ONLY

							Next

						End If 'WhichWay
					End If

					'Sort
					KnownAssArray.Sort()
					'output here 
					For j = 0 To KnownAssArray.Count - 1
						AxViewPro1.Table = KnownAssArray(j)
						AxViewPro1.CurrentY = AxViewPro1.CurrentY + 200
						' Starts a new page once CurrentY passes 9360. The page title and column
						' headings are repeated so the continued list keeps its layout.
						If AxViewPro1.CurrentY > 9360 Then
							PScroll.Visible = True
							PScroll.Maximum += 1

							AxViewPro1.NewPage()

							'do the title and top fo page
							Call TopOfPage("Subscription Sales " & IIf(whichWay = "DETAIL", "Detail", "Summary") & " Report")

							'Show title
							AxViewPro1.FontSize = 14
							AxViewPro1.FontBold = True
							AxViewPro1.FontItalic = False
							AxViewPro1.CalcTextWidth = "All Shows"
							AxViewPro1.CurrentX = ((AxViewPro1.PageWidth / 2) - (AxViewPro1.ObjectWidth / 2)) - AxViewPro1.MarginLeft
							AxViewPro1.Text = "All Shows"
							AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450

							'set the font back to normal for the table
							AxViewPro1.FontSize = 10
							AxViewPro1.FontBold = False
							AxViewPro1.FontItalic = False

							AxViewPro1.FontSize = 10
							AxViewPro1.FontBold = True
							AxViewPro1.FontItalic = False
							AxViewPro1.CurrentX = 800
							AxViewPro1.ObjectAlign = enumObjectAlign.oaLeft
							AxViewPro1.TableFormat = "3600|3200|3200"
							AxViewPro1.Table = "Last, First name|Seat|Date Sold"
							AxViewPro1.FontBold = False
							AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
						End If
					Next

					'summary
					theDS = New DataSet
					theDS = theDBClass.getDatasetSubset(1, "SELECT [Category1] FROM [PriceModels_" & packName & "] WHERE [ModelID]=1", "")
					' Revenue is Category1 of price model 1 for this package times the seats sold,
					' for example 120 x 5 = 600. This query runs even when no seats were sold, and
					' without a row the amount stays zero.
					If theDS IsNot Nothing AndAlso theDS.Tables.Count > 0 AndAlso theDS.Tables(0).Rows.Count <> 0 Then
						OTFsum = theDS.Tables(0).Rows(0)("Category1") * seatsSold
					End If
					AxViewPro1.FontBold = True
					AxViewPro1.ObjectAlign = enumObjectAlign.oaLeft
					' With no seats sold the amount prints as zero.
					AxViewPro1.Text = "Package Name: " & packName & " ... SOLD SEATS: " & seatsSold & " ...  " & Format(IIf(seatsSold = 0, 0, OTFsum), "currency")
					AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
					AxViewPro1.FontBold = False
					If theDS IsNot Nothing Then
						theDS.Clear()
						theDS.Dispose()
					End If
					theDS = Nothing
				End If

				' Checked again after each package's summary line, so a summary near the foot of
				' the page also forces a break.
				If AxViewPro1.CurrentY > 9360 Then
					PScroll.Visible = True
					PScroll.Maximum += 1

					AxViewPro1.NewPage()

					'do the title and top fo page
					Call TopOfPage("Subscription Sales " & IIf(whichWay = "DETAIL", "Detail", "Summary") & " Report")

					'Show title
					AxViewPro1.FontSize = 14
					AxViewPro1.FontBold = True
					AxViewPro1.FontItalic = False
					AxViewPro1.CalcTextWidth = "All Shows"
					AxViewPro1.CurrentX = ((AxViewPro1.PageWidth / 2) - (AxViewPro1.ObjectWidth / 2)) - AxViewPro1.MarginLeft
					AxViewPro1.Text = "All Shows"
					AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450

					'set the font back to normal for the table
					AxViewPro1.FontSize = 10
					AxViewPro1.FontBold = False
					AxViewPro1.FontItalic = False

					AxViewPro1.FontSize = 10
					AxViewPro1.FontBold = True
					AxViewPro1.FontItalic = False
					AxViewPro1.CurrentX = 800
					AxViewPro1.ObjectAlign = enumObjectAlign.oaLeft
					AxViewPro1.TableFormat = "3600|3200|3200"
					AxViewPro1.Table = "Last, First name|Seat|Date Sold"
					AxViewPro1.FontBold = False
					AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
				End If
			Next
		End If

		'now add in the OTFs at the END of the report
		'add anther title line
		AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
		AxViewPro1.FontSize = 10
		AxViewPro1.FontBold = False
		AxViewPro1.FontItalic = False
		AxViewPro1.CurrentX = 0
		AxViewPro1.Text = "Package Reservations"
		AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
		AxViewPro1.FontSize = 10
		AxViewPro1.FontBold = False
		AxViewPro1.FontItalic = True
		AxViewPro1.CurrentX = 0
		AxViewPro1.ObjectAlign = enumObjectAlign.oaLeft
		AxViewPro1.Text = "The number of reservations within each of the packages..."
		AxViewPro1.FontItalic = False
		AxViewPro1.CurrentY = AxViewPro1.CurrentY + 250

		PKGsrsv = 0
		theDS = New DataSet
		theDS = theDBClass.getDatasetSubset(1, "SELECT * FROM [PackageNames]", "")

		If theDBClass.DBErrorString <> "" Then
			MsgBox("There was an error retrieving the PACKAGENAMEs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
			Me.Cursor = Cursors.Default
			theDBClass.CloseGlbDB()
			Exit Sub
		End If
		If theDS Is Nothing OrElse theDS.Tables(0).Rows.Count = 0 Then
			'we don't treat this as fatal.. maybe there are no PACKAGEs
		Else 'found the PACKAGES
			'make a dataset here for the PACKAGEs
			initialDS = theDS.Copy

			' The same walk over PackageNames, but this pass counts reservations (PurchCategory
			' -97) instead of sales.
			For i = 0 To initialDS.Tables(0).Rows.Count - 1
				'loop through the PACKAGEs table and get the pertinent info, then find all of the SC_ and SP_ and SH_ performances
				'that have owner = this package id and then report for each...
				PKGsrsv = 0
				PID = initialDS.Tables(0).Rows(i)("PackageID")
				PackageName = initialDS.Tables(0).Rows(i)("PackageName")

				'Now, run the stored "procedure" to get the SUMMARY data across ALL Shows, for the specified dates.
				theDS = New DataSet
				theDS = theDBClass.getDatasetSubset(1, "SELECT * FROM [Packages] WHERE [PackageID]=" & PID, "")

				If theDBClass.DBErrorString <> "" Then
					MsgBox("There was an error retrieving the PACKAGEs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
					Me.Cursor = Cursors.Default
					theDBClass.CloseGlbDB()
					Exit Sub
				End If

				'grab some info about the PACKAGE and also the showname from Packages...
				If theDS IsNot Nothing AndAlso theDS.Tables(0).Rows.Count <> 0 Then 'there is a PACKAGE for us
					'grab the perfID and showName
					ShowName = theDS.Tables(0).Rows(0)("ShowName")
					perfName = theDS.Tables(0).Rows(0)("PerfID")
					PID = theDS.Tables(0).Rows(0)("PackageID")

					theDS.Clear()
					theDS.Dispose()
					theDS = Nothing
					theDS = New DataSet
					theDS = theDBClass.getDatasetSubset(1, "SELECT * FROM [SC_" & ShowName & "_" & perfName & "] WHERE ([DateSold]>= #" & JetDate(gStartDate) & "# and [DateSold]<= #" & JetDate(gEndDate) & "#) and [PkgID]=" & PID & " and [PurchCategory]=-97 and [KnownAs] LIKE '%$PKG$%'", "")
					If theDBClass.DBErrorString <> "" Then
						MsgBox("There was an error retrieving the SC_SHOWs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
						Me.Cursor = Cursors.Default
						theDBClass.CloseGlbDB()
						Exit Sub
					Else
						If theDS Is Nothing OrElse theDS.Tables(0).Rows.Count = 0 Then
							'we don't treat this as fatal.. maybe there are no package seats sold for this show
						Else
							PKGsrsv += theDS.Tables(0).Rows.Count
							theDS.Clear()
							theDS.Dispose()
							theDS = Nothing
						End If
					End If
				End If
				AxViewPro1.ObjectAlign = enumObjectAlign.oaLeft
				' Printed for every package in PackageNames, using its listed name. It shows 0
				' when there is no Packages row or no matching seats.
				AxViewPro1.Text = "Package Name: " & PackageName & " ... RESERVED SEATS: " & PKGsrsv
				AxViewPro1.CurrentY = AxViewPro1.CurrentY + 250
				PKGsrsv = 0
			Next
		End If

		'as of 11/1/11 OTF Packages are gone in 88..
		'so the "DETAIL" section will find the OTF prerequisite PACKAGEs marked with $OTF$ in the financials
		'table note the quantityOrdered
		AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
		AxViewPro1.FontSize = 10
		AxViewPro1.FontBold = False
		AxViewPro1.FontItalic = False
		AxViewPro1.CurrentX = 0
		AxViewPro1.Text = "OTF Packages"
		AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450

		If whichWay = "DETAIL" Then
			AxViewPro1.FontSize = 10
			AxViewPro1.FontBold = True
			AxViewPro1.FontItalic = False
			AxViewPro1.CurrentX = 800
			AxViewPro1.ObjectAlign = enumObjectAlign.oaLeft
			AxViewPro1.TableFormat = "3600|3200|3200"
			AxViewPro1.Table = "Last, First name|Seat|Date Sold"
			AxViewPro1.FontBold = False
			AxViewPro1.CurrentY = AxViewPro1.CurrentY + 250
		End If

		' OTFsum is reused here as a plain seat count, not money.
		OTFsum = 0
		theDS = New DataSet
		' Picks Financials rows in the same inclusive date range whose Seat contains "$OTF$".
		theDS = theDBClass.getDatasetSubset(1, "SELECT * FROM [Financials] Where ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#) and Seat like '%$OTF$%'", "")

		If theDBClass.DBErrorString <> "" Then
			MsgBox("There was an error retrieving the OTF PACKAGE Seats: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
			Me.Cursor = Cursors.Default
			theDBClass.CloseGlbDB()
			Exit Sub
		End If
		If theDS Is Nothing OrElse theDS.Tables(0).Rows.Count = 0 Then
			'we don't treat this as fatal.. maybe there are no OTFs
		Else
			initialDS = theDS.Copy

			For i = 0 To initialDS.Tables(0).Rows.Count - 1
				theDS = New DataSet
				' A row counts only if its customer is marked subscriber. Rows whose lookup fails
				' or finds no subscriber are skipped silently.
				theDS = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [subscriber]=True and [CustomerID]=" & initialDS.Tables(0).Rows(i)("CustomerID"), "")

				If theDBClass.DBErrorString = "" Then
					If theDS Is Nothing OrElse theDS.Tables(0).Rows.Count = 0 Then
						'we don't treat this as fatal.. maybe there are no package seats sold for this show
					Else
						If whichWay = "DETAIL" Then
							OTFsum += 1
							' Lines print in the order the Financials rows come back and are not
							' sorted. Summary mode counts the same rows without printing them.
							AxViewPro1.Table = theDS.Tables(0).Rows(0)("LastName") & " ," & theDS.Tables(0).Rows(0)("FirstName") & "|" & initialDS.Tables(0).Rows(i)("Show") & " - " & initialDS.Tables(0).Rows(i)("Seat") & "|" & initialDS.Tables(0).Rows(i)("TimeStamp")
							AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
							If AxViewPro1.CurrentY > 9360 Then
								PScroll.Visible = True
								PScroll.Maximum += 1

								AxViewPro1.NewPage()

								'do the title and top fo page
								Call TopOfPage("Subscription Sales " & IIf(whichWay = "DETAIL", "Detail", "Summary") & " Report")

								'Show title
								AxViewPro1.FontSize = 14
								AxViewPro1.FontBold = True
								AxViewPro1.FontItalic = False
								AxViewPro1.CalcTextWidth = "All Shows"
								AxViewPro1.CurrentX = ((AxViewPro1.PageWidth / 2) - (AxViewPro1.ObjectWidth / 2)) - AxViewPro1.MarginLeft
								AxViewPro1.Text = "All Shows"
								AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450

								'set the font back to normal for the table
								AxViewPro1.FontSize = 10
								AxViewPro1.FontBold = False
								AxViewPro1.FontItalic = False

								AxViewPro1.FontSize = 10
								AxViewPro1.FontBold = True
								AxViewPro1.FontItalic = False
								AxViewPro1.CurrentX = 800
								AxViewPro1.ObjectAlign = enumObjectAlign.oaLeft
								AxViewPro1.TableFormat = "3600|3200|3200"
								AxViewPro1.Table = "Last, First name|Seat|Date Sold"
								AxViewPro1.FontBold = False
								AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
							End If
						Else
							OTFsum += 1
						End If
						theDS.Clear()
						theDS.Dispose()
						theDS = Nothing
					End If
				End If
			Next i
			AxViewPro1.ObjectAlign = enumObjectAlign.oaLeft
			' Printed only when at least one "$OTF$" row was found. Otherwise the section ends
			' with just its heading.
			AxViewPro1.Text = "OTF Package Seats Sold: " & OTFsum
			AxViewPro1.CurrentY = AxViewPro1.CurrentY + 250

		End If

		' EndDoc must come before page numbering and ShowPage so the document is complete. The
		' page label reads the total from PScroll.Maximum, which gives "Page 1 of 1" when no break
		' occurred.
		AxViewPro1.EndDoc()
		PageNumbering()
		AxViewPro1.ShowPage(1)
		AxViewPro1.Action = enumAction.acAnimated
		PageLbl.Text = "Page 1 of " & PScroll.Maximum
		theDBClass.CloseGlbDB()
	End Sub

End Class
