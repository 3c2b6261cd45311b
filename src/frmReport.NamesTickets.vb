' Builds a "Ticket Sales By Name" report for the show picked in ShowNamesList and shows it in the
' AxViewPro1 preview. It first fills the Fields table of a fresh report database with one row per
' customer per performance, then reads those rows back sorted and prints them page by page. The
' rows come from three nested queries: the show's performances, each performance's ticket counts
' grouped by owner, and each owner's customer record. The insert command runs on glbDBConn, which
' ArchDBConnect points at the report copy, and that connection is closed before getRPTDataset
' reads the file back. PScroll and PageLbl carry the page count for navigation.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb

Partial Public Class frmReport
	Inherits System.Windows.Forms.Form

	Public Sub doNamesandTicksSummary()
		Dim theShow As String
		Dim i As Integer
		Dim j As Integer
		
		Dim theRecordset As DataSet
		Dim werecordset As DataSet
		Dim thePerfRecordSet As DataSet
		Dim perfID As String

		Dim rptSQL As String
		Dim objCommand As OleDbCommand

        Dim theArray() As String      'this ia an array of strings
        theShow = ShowNamesList.Text

        ' Only the first "|"-separated part is used, trimmed, as both the heading and the show
        ' table name; e.g. "Hamlet | extra" gives "Hamlet".
        theArray = theShow.Split("|")               'now theArray is an array of strings
        theArray(0) = theArray(0).Trim

		Try 
			
			' Errors are ignored here, such as when no earlier report exists, because the copy
			' below overwrites anyway.
			System.IO.File.Delete(Application.StartupPath & "\Reports\Report.mdb")
		Catch excep As Exception
		End Try
		
		Try 
			System.IO.File.Copy(driveMap & "\MT_DBases\MT_Report.mdb", Application.StartupPath & "\Reports\Report.mdb", True) 'Copy report.mdb from the server to the reports sub-folder
		Catch excep As Exception
			MsgBox("There was an error preparing the report database: " & excep.Message, MsgBoxStyle.OKOnly+MsgBoxStyle.Information, "Sorry")
			Exit Sub
		End Try
		
		objCommand = New OleDbCommand
		' Inserts must land in the freshly copied Report.mdb, so the command shares the connection
		' opened on it.
		theDBClass.ArchDBConnect(Application.StartupPath & "\Reports\Report.mdb")
		objCommand.Connection = theDBClass.glbDBConn

		rptSQL = "INSERT INTO [Fields] ("
		
		' The page count starts at one, and each NewPage below adds one to Maximum.
		PScroll.Minimum = 1
		PScroll.Maximum = 1
		
		AxViewPro1.StartDoc()
		AxViewPro1.Orientation = VIEWPR32Lib.enumOrientation.PORTRAIT
		
		TopOfPage("Ticket Sales By Name")
		
		AxViewPro1.FontSize = 14
		AxViewPro1.FontBold = True
		AxViewPro1.FontItalic = False
		AxViewPro1.CalcTextWidth = theArray(0)
		' Centres the title: CalcTextWidth fills ObjectWidth, so with PageWidth 12240, ObjectWidth
		' 2000 and MarginLeft 1440, CurrentX = 6120 - 1000 - 1440 = 3680.
		AxViewPro1.CurrentX = (AxViewPro1.PageWidth / 2) - (AxViewPro1.ObjectWidth / 2) - AxViewPro1.MarginLeft
		AxViewPro1.Text = theArray(0)
		AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
		
		AxViewPro1.FontSize = 10
		AxViewPro1.FontBold = False
		AxViewPro1.FontItalic = False
		
		AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
		
		
		AxViewPro1.FontSize = 10
		AxViewPro1.FontBold = True
		AxViewPro1.FontItalic = False
		AxViewPro1.CurrentX = 800
		AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.ALIGN_LEFT_TOP
        AxViewPro1.TableFormat = "3000|2000|2500|1800"
        AxViewPro1.Table = "Last, First name|Phone|#Tickets"
		AxViewPro1.FontBold = False
		
		AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
		
		theRecordset = New DataSet
        ' Each row of the show table gives a PerfID that names that performance's seat table,
        ' SC_<show>_<PerfID>.
        theRecordset = theDBClass.getDatasetSubset(1, "SELECT [PerfID] FROM [" & theArray(0) & "]", "")
		If theDBClass.DBErrorString <> "" Then
			MsgBox("There was an error retrieving the SHOWs: " & theDBClass.DBErrorString, MsgBoxStyle.OKOnly+MsgBoxStyle.Information, "Sorry")
			AxViewPro1.EndDoc()
			theDBClass.CloseGlbDB()
			Exit Sub
		End If
		
		If Not theRecordset Is Nothing Then
			If theRecordset.Tables(0).Rows.Count <> 0 Then 
					
				' theRecordset is reused for the inner queries, so the performance list is kept in
				' a separate copy.
				thePerfRecordSet = theRecordset.Copy
				For i = 0 To thePerfRecordSet.Tables(0).Rows.Count - 1
					perfID = thePerfRecordSet.Tables(0).Rows(i)("PerfID")
					theRecordset = New DataSet
                    ' Counts tickets sold between gStartDate and gEndDate in purchase category 9,
                    ' one row per owner, leaving out owners 0 and -1. A customer who bought for
                    ' two performances gets two report rows.
                    theRecordset = theDBClass.getDatasetSubset(1, "SELECT count(*) as theCount, [Owner] FROM [SC_" & theArray(0) & "_" & perfID & "]" & " WHERE ([DateSold]>= #" & JetDate(gStartDate) & "# and [DateSold]<= #" & JetDate(gEndDate) & "#)" & " and [PurchCategory]=" & (9) & " and [Owner] <> 0 and [Owner] <> -1 group by [Owner]", "")
					If theDBClass.DBErrorString <> "" Then
						MsgBox("There was an error retrieving the Chart data: " & theDBClass.DBErrorString, MsgBoxStyle.OKOnly+MsgBoxStyle.Information, "Sorry")
						Exit Sub
					End If
					If Not theRecordset Is Nothing Then
						If theRecordset.Tables(0).Rows.Count <> 0 Then 
								
							werecordset = theRecordset.Copy
							For j = 0 To werecordset.Tables(0).Rows.Count - 1
								theRecordset = New DataSet
                                theRecordset = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & werecordset.Tables(0).Rows(j)("Owner"), "")
								If theDBClass.DBErrorString <> "" Then
									MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.OKOnly+MsgBoxStyle.Information, "Sorry")
									Me.Cursor = System.Windows.Forms.Cursors.Default
									Exit Sub
								End If
								If Not theRecordset Is Nothing Then
									If theRecordset.Tables(0).Rows.Count <> 0 Then 
										' perfID is reused as the row text, with the same "|"
										' cells as the table header, e.g. "Smith, Ann|phone|4".
										perfID = theRecordset.Tables(0).Rows(0)("LastName") & ", " & theRecordset.Tables(0).Rows(0)("FirstName") & "|" & theRecordset.Tables(0).Rows(0)("Telephone") & "|" & werecordset.Tables(0).Rows(j)("theCount")
										theRecordset.Clear()
										theRecordset.Dispose()
										theRecordset = Nothing
									Else
										' When no customer record matches, the row is made of
										' empty cells.
										perfID = "|||||"
									End If
								End If
								
								rptSQL = "INSERT INTO [Fields] ("
								' Single quotes are doubled for the Jet string literal, e.g.
								' O'Brien becomes O''Brien. An insert that fails is skipped
								' silently, so that row is left out of the report.
								rptSQL = rptSQL & "[Field3]) VALUES ('" & perfID.Replace("'", "''") & "')"
								objCommand.CommandText = rptSQL
								Try 
									objCommand.ExecuteNonQuery()
								Catch excep As Exception
								End Try
							Next j
							werecordset.Clear()
							werecordset.Dispose()
							werecordset = Nothing
						End If
					End If
				Next i
				thePerfRecordSet.Clear()
				thePerfRecordSet.Dispose()
				thePerfRecordSet = Nothing
			End If
		End If
		
		theRecordset = New DataSet
		Try 
			' The global connection still holds Report.mdb open, so it is closed before
			' getRPTDataset reads the file again.
			theDBClass.CloseGlbDB()
		Catch excep As Exception
		End Try
        ' Sorting on the whole row text orders it by last name, then first name, because every row
        ' begins with "Last, First".
        theRecordset = theDBClass.getRPTDataset("\Reports\Report.mdb", "SELECT * FROM [Fields] ORDER BY [Field3]")
		If theDBClass.DBErrorString <> "" Then
			MsgBox("There was an error retrieving the REPORTs: " & theDBClass.DBErrorString, MsgBoxStyle.OKOnly+MsgBoxStyle.Information, "Sorry")
			Me.Cursor = System.Windows.Forms.Cursors.Default
			theDBClass.CloseGlbDB()
			Try 
				theDBClass.CloseRPTDB()
			Catch excep As Exception
			End Try
			Exit Sub
		End If
		
		If Not theRecordset Is Nothing Then
			If theRecordset.Tables(0).Rows.Count <> 0 Then 
				
				For i = 0 To theRecordset.Tables(0).Rows.Count - 1
					AxViewPro1.FontItalic = False
					AxViewPro1.CurrentX = 800
					AxViewPro1.FontSize = 8
					AxViewPro1.FontBold = False
					AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.ALIGN_LEFT_TOP
					
					perfID = theRecordset.Tables(0).Rows(i)("Field3")
					AxViewPro1.Table = perfID
					' Each row moves down 175; past 9360 a new page begins, and the title and
					' column header are drawn again.
					AxViewPro1.CurrentY = AxViewPro1.CurrentY + 175
					
					If AxViewPro1.CurrentY > 9360 Then
						AxViewPro1.NewPage()
						TopOfPage("Ticket Sales By Name")
						AxViewPro1.FontSize = 14
						AxViewPro1.FontBold = True
						AxViewPro1.FontItalic = False
                        AxViewPro1.CalcTextWidth = theArray(0)
						AxViewPro1.CurrentX = (AxViewPro1.PageWidth / 2) - (AxViewPro1.ObjectWidth / 2) - AxViewPro1.MarginLeft
                        AxViewPro1.Text = theArray(0)
						AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
						AxViewPro1.FontSize = 10
						AxViewPro1.FontBold = False
						AxViewPro1.FontItalic = False
						
						AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
						
						
						AxViewPro1.FontSize = 10
						AxViewPro1.FontBold = True
						AxViewPro1.FontItalic = False
						AxViewPro1.CurrentX = 800
                        AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.ALIGN_LEFT_TOP
                        AxViewPro1.TableFormat = "3000|2000|2500|1800"
                        AxViewPro1.Table = "Last, First name|Phone|#Tickets"
						AxViewPro1.FontBold = False
						
						AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
						' Each page break raises the scroll maximum, so it ends up equal to the
						' page count, and the navigation controls are shown.
						PScroll.Maximum = PScroll.Maximum + 1
						PScroll.Visible = True
						PageLbl.Visible = True
						AxViewPro1.FontItalic = True
						AxViewPro1.FontBold = False
					End If
				Next i
			End If
		End If
		
		AxViewPro1.EndDoc()
		
		' Runs after EndDoc, once the total page count is known.
		PageNumbering()
		
		AxViewPro1.ShowPage((1))
		AxViewPro1.Action = VIEWPR32Lib.enumAction.VPR_ACTION_VIEW
		
		' The label reads "Page 1 of" followed by the final page count from PScroll.Maximum.
		PageLbl.Text = "Page 1 of " & PScroll.Maximum
		
		theDBClass.CloseGlbDB()
		Try 
			theDBClass.CloseRPTDB()
		Catch excep As Exception
		End Try
	End Sub
End Class
