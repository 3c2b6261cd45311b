' Builds a printable sheet of mailing labels for customers added within a chosen period. The click
' handler turns the selected period option, or a typed start and end date with optional times,
' into start and end timestamps and stores them on the form. It then resets Labels.mdb from an
' empty template and writes one label row per distinct address key from the matching customers.
' Those rows are read back sorted by zip or last name and laid out three across and ten down per
' page in ViewPro1. Both database connections are closed at the end, and a query error disposes
' the form.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Partial Public Class frmLabels
	Inherits System.Windows.Forms.Form
	
	Private Sub btnNewCustLabels_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewCustLabels.Click
		' These locals share their names with form fields, so every assignment below sets only the
		' locals until they are copied to Me further down.
		Dim gStartDate As Date
		Dim gEndDate As Date
		Dim DOW As Integer
		Dim ds As DataSet
		Dim i As Integer
		Dim sStr As String
		' Holds the address keys that have already received a label. It starts with a single
		' element that is Nothing, which the comparison loop below has to tolerate.
		Dim utds(0) As String
		Dim tdate As Date
		Dim LHRDates() As String
		
		If TFOption0.Checked = True Then
			' Today, from midnight through 23:59:59.
			gStartDate = CDate(Format(Now, "yyyy/MM/dd 00:00:00"))
			gEndDate = CDate(Format(Now, "yyyy/MM/dd 23:59:59"))
		ElseIf TFOption1.Checked = True Then
			DOW = DatePart("w", Now, Microsoft.VisualBasic.FirstDayOfWeek.Sunday, Microsoft.VisualBasic.FirstWeekOfYear.Jan1)
			' Yesterday. DateSerial normalises a day of zero into the last day of the previous
			' month, so the 1st correctly rolls back. The "yy" format passes a two-digit year,
			' which DateSerial expands to a full year.
			gEndDate = CDate(Format(DateSerial(CInt(Format(Now, "yy")), CInt(Format(Now, "MM")), CInt(Format(Now, "dd")) - 1), "yyyy/MM/dd 23:59:59"))
			gStartDate = CDate(Format(DateSerial(CInt(Format(Now, "yy")), CInt(Format(Now, "MM")), CInt(Format(Now, "dd")) - 1), "yyyy/MM/dd 00:00:00"))
		ElseIf TFOption2.Checked = True Then
			DOW = DatePart("w", Now, Microsoft.VisualBasic.FirstDayOfWeek.Sunday, Microsoft.VisualBasic.FirstWeekOfYear.Jan1)
			' Monday to Sunday of the current week, with Sunday as day 1. On a Wednesday (DOW=4)
			' the end is today+4 and the start is today-2. On a Sunday the end is today and the
			' start is today-6.
			gEndDate = CDate(Format(DateSerial(CInt(Format(Now, "yy")), CInt(Format(Now, "MM")), CInt(Format(Now, "dd")) + CDbl(IIf(DOW = 1, 0, 8 - DOW))), "yyyy/MM/dd 23:59:59"))
			gStartDate = CDate(Format(DateSerial(CInt(Format(Now, "yy")), CInt(Format(Now, "MM")), CInt(Format(Now, "dd")) + CDbl(IIf(DOW = 1, -6, 2 - DOW))), "yyyy/MM/dd 00:00:00"))
		ElseIf TFOption3.Checked = True Then
			DOW = DatePart("w", Now, Microsoft.VisualBasic.FirstDayOfWeek.Sunday, Microsoft.VisualBasic.FirstWeekOfYear.Jan1)
			' The previous Monday to Sunday week. On a Wednesday the end is today-3, the last
			' Sunday, and the start is today-9, the Monday before it. On a Sunday the offsets are
			' -7 and -13.
			gEndDate = CDate(Format(DateSerial(CInt(Format(Now, "yy")), CInt(Format(Now, "MM")), CInt(Format(Now, "dd")) + CDbl(IIf(DOW = 1, -7, 1 - DOW))), "yyyy/MM/dd 23:59:59"))
			gStartDate = CDate(Format(DateSerial(CInt(Format(Now, "yy")), CInt(Format(Now, "MM")), CInt(Format(Now, "dd")) + CDbl(IIf(DOW = 1, -13, -(5 + DOW)))), "yyyy/MM/dd 00:00:00"))
		ElseIf TFOption4.Checked = True Then
			' The whole current month, from the 1st to DaysInMonth.
			gEndDate = CDate(Format(DateSerial(CInt(Format(Now, "yy")), CInt(Format(Now, "MM")), System.DateTime.DaysInMonth(CInt(Format(Now, "yy")), CInt(Format(Now, "MM")))), "yyyy/MM/dd 23:59:59"))
			gStartDate = CDate(Format(DateSerial(CInt(Format(Now, "yy")), CInt(Format(Now, "MM")), "01"), "yyyy/MM/dd 00:00:00"))
		ElseIf TFOption5.Checked = True Then
			' January has to wrap to December of the previous year, because subtracting one from
			' month 1 would give month 0.
			If CInt(Format(Now, "MM")) = 1 Then
				gEndDate = CDate(Format(DateSerial(CInt(Format(Now, "yy")) - 1, 12, System.DateTime.DaysInMonth(CInt(Format(Now, "yy")) - 1, 12)), "yyyy/MM/dd 23:59:59"))
				gStartDate = CDate(Format(DateSerial(CInt(Format(Now, "yy")) - 1, 12, "01"), "yyyy/MM/dd 00:00:00"))
			Else
				gEndDate = CDate(Format(DateSerial(CInt(Format(Now, "yy")), CInt(Format(Now, "MM")) - 1, DateTime.DaysInMonth(CInt(Format(Now, "yy")), CInt(Format(Now, "MM")) - 1)), "yyyy/MM/dd 23:59:59"))
				gStartDate = CDate(Format(DateSerial(CInt(Format(Now, "yy")), CInt(Format(Now, "MM")) - 1, "01"), "yyyy/MM/dd 00:00:00"))
			End If
		Else
			' Custom range typed as month/day/year, so element 0 is the month, element 1 the day
			' and element 2 the year. A missing part or a non-numeric part throws inside the Try.
			LHRDates = Begintext.Text.Split("/")
			Try
				tdate = DateSerial(CInt(LHRDates(2)), CInt(LHRDates(0)), CInt(LHRDates(1)))
			Catch ex As Exception
				MsgBox("The Starting Date appears malformed, please reenter it...", MsgBoxStyle.Information, "Sorry")
				Begintext.Focus()
				Exit Sub
			End Try
			
			If STime.Text <> "" Then
				If IsDate(STime.Text) = False Then
					MsgBox("The Starting Time appears malformed, please reenter it...", MsgBoxStyle.Information, "Sorry")
					STime.Focus()
					Exit Sub
				End If
				' The typed time gets ":00" appended, so it is expected as hours and minutes. For
				' example, "14:30" becomes 14:30:00 on the start day.
				gStartDate = CDate(Format(tdate, "yyyy/MM/dd ") & STime.Text & ":00")
			Else
				gStartDate = CDate(Format(DateSerial(CInt(LHRDates(2)), CInt(LHRDates(0)), CInt(LHRDates(1))), "yyyy/MM/dd 00:00:00"))
			End If
			
			LHRDates = Endtext.Text.Split("/")
			Try
				tdate = DateSerial(CInt(LHRDates(2)), CInt(LHRDates(0)), CInt(LHRDates(1)))
			Catch ex As Exception
				MsgBox("The Ending Date appears malformed, please reenter it...", MsgBoxStyle.Information, "Sorry")
				Endtext.Focus()
				Exit Sub
			End Try
			
			If ETime.Text <> "" Then
				If IsDate(ETime.Text) = False Then
					MsgBox("The Ending Time appears malformed, please reenter it...", MsgBoxStyle.Information, "Sorry")
					ETime.Focus()
					Exit Sub
				End If
				gEndDate = CDate(Format(DateSerial(CInt(LHRDates(2)), CInt(LHRDates(0)), CInt(LHRDates(1))), "yyyy/MM/dd ") & ETime.Text & ":00")
			Else
				gEndDate = CDate(Format(DateSerial(CInt(LHRDates(2)), CInt(LHRDates(0)), CInt(LHRDates(1))), "yyyy/MM/dd 23:59:59"))
			End If
		End If
		
		' Copies the computed range to the form fields so that other code on the form can see the
		' period used.
		Me.gStartDate = gStartDate
		Me.gEndDate = gEndDate
		
		' File.Copy throws if the target already exists, so each file is deleted before the empty
		' template is copied over it. If Labels.mdb cannot be replaced, the run stops with a
		' message.
		theDBClass.CloseRPTDB()
		Try
			System.IO.File.Delete(Application.StartupPath & "\Reports\Labels.mdb")
		Catch ex As Exception
			MsgBox("There was an error preparing the label file: " & ex.Message, MsgBoxStyle.Information, "Sorry")
			Exit Sub
		End Try
		Try
			System.IO.File.Delete(Application.StartupPath & "\Reports\Labels2.mdb")
		Catch ex As Exception
		End Try
		Try
			System.IO.File.Copy(Application.StartupPath & "\Reports\EmptyLabels.Mdb", Application.StartupPath & "\Reports\Labels2.mdb")
		Catch ex As Exception
		End Try
		Try
			System.IO.File.Copy(Application.StartupPath & "\Reports\EmptyLabels.Mdb", Application.StartupPath & "\Reports\Labels.mdb")
		Catch ex As Exception
			MsgBox("There was an error preparing the label file: " & ex.Message, MsgBoxStyle.Information, "Sorry")
			Exit Sub
		End Try
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		theDBClass.RPTDBConnect(Application.StartupPath & "\Reports\Labels.mdb")
		
		ds = New DataSet()
		
		' Optional filter that keeps only customers with no recorded sale.
		sStr = ""
		If Me.cbWithOutSale.Checked Then
			sStr = " and [LastSaleDate] is Null"
		End If
		
		' Date bounds are written as Jet date literals delimited by # and included at both ends.
		ds = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE ([Deleted]=False and [DateAdded]>= #" & JetDate(gStartDate) & "# and [DateAdded]<= #" & JetDate(gEndDate) & "#) " & sStr, "")
		
		' A failed query closes both connections and disposes the whole form rather than just
		' ending the run.
		If theDBClass.DBErrorString <> "" Then
			MsgBox("There was an error retrieving THE_CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
			theDBClass.CloseGlbDB()
			theDBClass.CloseRPTDB()
			Me.Dispose()
			Me.Cursor = System.Windows.Forms.Cursors.Default
			Exit Sub
		End If
		
		If ds Is Nothing = False Then
			If ds.Tables(0).Rows.Count <> 0 Then
				'create them here
				For i = 0 To ds.Tables(0).Rows.Count - 1
					
					'get the addresses
					If (ds.Tables(0).Rows(i).Item("MAddLine1") Is System.DBNull.Value) = True OrElse ds.Tables(0).Rows(i).Item("MAddLine1") = "" Then
						sStr = ""
					Else
						sStr = ds.Tables(0).Rows(i).Item("MAddLine1")
					End If
					
					'get first part of address
					DOW = sStr.IndexOf(" ")
					If sStr.Length > (DOW + 8) Then
						sStr = sStr.Substring(0, DOW + 8)
					End If
					
					' Case-insensitive match against the keys already seen, so only the first row
					' returned for an address is labelled. utds(0) is Nothing, so its ToUpper
					' throws and the empty Catch skips it.
					For DOW = 0 To UBound(utds)
						Try
							If sStr.ToUpper = utds(DOW).ToUpper Then
								sStr = ""
								Exit For
							End If
							
						Catch ex As Exception
						End Try
					Next 
					
					
					If sStr <> "" Then
						
						' The key is recorded before the zip check below, so a later customer at
						' the same address is still skipped even if this one had no zip.
						ReDim Preserve utds(UBound(utds) + 1)
						utds(UBound(utds)) = sStr
						
						
						If ds.Tables(0).Rows(i).Item("MAddLine1") Is DBNull.Value = False And ds.Tables(0).Rows(i).Item("MZip") Is DBNull.Value = False Then
							
							Dim MyComm As OleDbCommand
							MyComm = New OleDbCommand
							
							' OleDb binds "?" placeholders by position, so the AddWithValue calls
							' must stay in the same order as this column list.
							sStr = "INSERT INTO [theLabel] ([nameLine], [Last Name], [AddLine1], [AddLine2], [CityState], [zipCode], [Country], [email]) VALUES(?, ?, ?, ?, ?, ?, ?, ?)"
							' With Option13 checked, the name line leaves out the last name, which
							' is stored only in its own column.
							If Option13.Checked = True Then
								MyComm.Parameters.AddWithValue("@nameLine", myCaps(ds.Tables(0).Rows(i).Item("Salutation").ToString) & " " & myCaps(ds.Tables(0).Rows(i).Item("FirstName").ToString))
								MyComm.Parameters.AddWithValue("@LastName", ds.Tables(0).Rows(i).Item("LastName").ToString)
							Else
								MyComm.Parameters.AddWithValue("@nameLine", myCaps(ds.Tables(0).Rows(i).Item("Salutation").ToString) & " " & myCaps(ds.Tables(0).Rows(i).Item("FirstName").ToString) & " " & myCaps(ds.Tables(0).Rows(i).Item("lastName").ToString))
								MyComm.Parameters.AddWithValue("@LastName", ds.Tables(0).Rows(i).Item("lastName").ToString)
							End If
							If (ds.Tables(0).Rows(i).Item("MAddLine1") Is System.DBNull.Value) = False Then
								MyComm.Parameters.AddWithValue("@AddLine1", ds.Tables(0).Rows(i).Item("MAddLine1").ToString)
							Else
								MyComm.Parameters.AddWithValue("@AddLine1", "")
							End If
							If (ds.Tables(0).Rows(i).Item("MAddLine2") Is System.DBNull.Value) = False Then
								MyComm.Parameters.AddWithValue("@AddLine2", ds.Tables(0).Rows(i).Item("MAddLine2").ToString)
							Else
								MyComm.Parameters.AddWithValue("@AddLine2", "")
							End If
							MyComm.Parameters.AddWithValue("@CityState", ds.Tables(0).Rows(i).Item("MCity").ToString & ", " & ds.Tables(0).Rows(i).Item("MState").ToString)
							' A trailing hyphen is dropped from zips longer than five characters,
							' so "12345-" becomes "12345". Other values pass through unchanged.
							If ds.Tables(0).Rows(i).Item("MZip").ToString.Length > 5 Then
								If ds.Tables(0).Rows(i).Item("MZip").ToString.Substring(ds.Tables(0).Rows(i).Item("MZip").ToString.Length - 1, 1) = "-" Then
									MyComm.Parameters.AddWithValue("@zipCode", ds.Tables(0).Rows(i).Item("MZip").ToString.Substring(0, ds.Tables(0).Rows(i).Item("MZip").ToString.Length - 1))
								Else
									MyComm.Parameters.AddWithValue("@zipCode", ds.Tables(0).Rows(i).Item("MZip").ToString)
								End If
							Else
								MyComm.Parameters.AddWithValue("@zipCode", ds.Tables(0).Rows(i).Item("MZip").ToString)
							End If
							' The Country column carries the CustomerID, and the email column
							' holds email and telephone joined by "|".
							MyComm.Parameters.AddWithValue("@Country", ds.Tables(0).Rows(i).Item("CustomerID").ToString)
							MyComm.Parameters.AddWithValue("@email", ds.Tables(0).Rows(i).Item("email").ToString & "|" & ds.Tables(0).Rows(i).Item("telephone").ToString)
							
							MyComm.CommandText = sStr
							MyComm.Connection = theDBClass.RPTDBConn
							' A failed insert is ignored, and that customer simply has no label.
							Try
								MyComm.ExecuteNonQuery()
							Catch ex As Exception
							End Try
							
						End If
					End If
					
				Next 
				
				ds.Clear()
				ds.Dispose()
				ds = Nothing
			End If
		End If
		
		Try
			System.IO.File.Delete(Application.StartupPath & "\Reports\Labels2.mdb")
		Catch ex As Exception
		End Try
		
		
		' The scroll bar starts with one page and gains one page for each NewPage below.
		HScroll1.Minimum = 1
		HScroll1.Maximum = 1
		
		'initialize ViewPro
		ViewPro1.StartDoc()
		ViewPro1.Orientation = VIEWPR32Lib.enumOrientation.vpPOTPortrait
		ViewPro1.FontName = VIEWPR32Lib.enumFontName.vpfontTimesNewRoman
		ViewPro1.FontSize = 10
		ViewPro1.FontBold = False
		ViewPro1.FontItalic = False
		ViewPro1.MarginBottom = 720
		ViewPro1.MarginLeft = 274
		ViewPro1.MarginRight = ViewPro1.MarginLeft
		ViewPro1.MarginTop = ViewPro1.MarginBottom
		
		Dim dblXOffset As Double
		Dim iCol As Integer
		Dim iRow As Integer
		' Assigning Nothing to an Integer sets it to 0, so layout starts at column 0, row 0.
		iCol = Nothing
		iRow = Nothing
		ds = New DataSet()
		
		' The labels are read back from the report database, sorted either by zip code or by last
		' name.
		If ByZipCheck.Checked = True Then
			ds = theDBClass.getRPTDataset("\Reports\Labels.mdb", "SELECT * FROM [theLabel] ORDER BY [zipcode]")
		Else
			ds = theDBClass.getRPTDataset("\Reports\Labels.mdb", "SELECT * FROM [theLabel] ORDER BY [Last Name]")
		End If
		
		If theDBClass.DBErrorString <> "" Then
			MsgBox("There was an error retrieving THE_LABELs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
			theDBClass.CloseGlbDB()
			theDBClass.CloseRPTDB()
			Me.Dispose()
			Me.Cursor = System.Windows.Forms.Cursors.Default
			Exit Sub
		End If
		
		If ds Is Nothing = False Then
			If ds.Tables(0).Rows.Count <> 0 Then
				'create them here
				For i = 0 To ds.Tables(0).Rows.Count - 1
					' Column x positions are 216, 4219.2 and 8222.4, and each row is placed 1440
					' below the previous one.
					dblXOffset = 216 + (iCol * 4003.2)
					ViewPro1.CurrentX = dblXOffset
					ViewPro1.CurrentY = iRow * 1440
					ViewPro1.Text = ds.Tables(0).Rows(i).Item("NameLine").ToString.ToUpper
					
					' Each following line is placed 259.2 below the one before it.
					ViewPro1.CurrentY = ViewPro1.CurrentY + 259.2
					ViewPro1.Text = ds.Tables(0).Rows(i).Item("AddLine1").ToString.ToUpper
					
					ViewPro1.CurrentY = ViewPro1.CurrentY + 259.2
					If ds.Tables(0).Rows(i).Item("AddLine2") Is DBNull.Value Then
						ViewPro1.Text = ""
					Else
						ViewPro1.Text = ds.Tables(0).Rows(i).Item("AddLine2").ToString.ToUpper
					End If
					
					ViewPro1.CurrentY = ViewPro1.CurrentY + 259.2
					ViewPro1.Text = ds.Tables(0).Rows(i).Item("CityState").ToString.ToUpper
					ViewPro1.CurrentY = ViewPro1.CurrentY + 259.2
					
					' The zip is printed on the line after city and state, 1800 to the right of
					' the column's left edge.
					ViewPro1.CurrentX = dblXOffset + 1800
					ViewPro1.Text = ds.Tables(0).Rows(i).Item("Zipcode")
					
					iCol = iCol + 1
					' After three columns, the next row starts. After ten rows, which is 30
					' labels, a new page starts when more labels follow.
					If iCol > 2 Then
						iCol = 0
						iRow = iRow + 1 'next row
						' The i check stops a blank trailing page from being added when the label
						' count is an exact multiple of 30. With 30 rows, i=29 is the last row, so
						' no new page is started.
						If iRow > 9 AndAlso i < ds.Tables(0).Rows.Count - 1 Then
							ViewPro1.NewPage()
							HScroll1.Maximum = HScroll1.Maximum + 1
							HScroll1.Visible = True
							iRow = 0
						End If
					End If
				Next 
				
				ds.Clear()
				ds.Dispose()
				ds = Nothing
			End If
		End If
		
		ViewPro1.EndDoc()
		' Shows the first page of the finished document.
		ViewPro1.ShowPage(1)
		ViewPro1.Action = VIEWPR32Lib.enumAction.vpAction0
		
		' Printing is enabled only after a preview document has been built.
		PrintButn.Enabled = True
		PrintAllButn.Enabled = True
		
		theDBClass.CloseGlbDB()
		theDBClass.CloseRPTDB()
		
		Me.Cursor = System.Windows.Forms.Cursors.Default
	End Sub
End Class
