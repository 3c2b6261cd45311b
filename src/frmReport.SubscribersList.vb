' Builds a print preview of subscribers in the ViewPro control, one table row per name, seat and
' package. It reads every package name, finds each package's base show and performance, then reads
' that show's seat table for package sales in the gStartDate to gEndDate range and looks up each
' buyer in the customer table. It then adds subscribers whose Financials seat is marked OTF,
' skipping exact duplicates, sorts all rows as text and prints them. The title and column header
' are printed again whenever a row pushes the position past the page limit. A database error shows
' a message, closes the global connection and leaves the method, as the normal end also closes it.
Imports AxVIEWPR32Lib


Partial Public Class frmReport
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' PScroll is reset to a single page here and grows by one on each page break, so its Maximum
    ''' ends up as the page count shown in PageLbl.
    ''' </summary>
    Public Sub doSubscribersList()

        PScroll.Minimum = 1
        PScroll.Maximum = 1

        ' Every drawing call from here up to EndDoc goes into the new document.
        AxViewPro1.StartDoc()

            AxViewPro1.ObjectAlign = 1
            AxViewPro1.Orientation = 1
            TopOfPage("Subscribers List Report")

            AxViewPro1.FontSize = 14
            AxViewPro1.FontBold = True
            AxViewPro1.FontItalic = False

            ' CalcTextWidth measures the title into ObjectWidth for the centring below; for
            ' example, a page width of 12240, a text width of 1000 and a margin of 720 give 6120 -
            ' 500 - 720 = 4900.
            AxViewPro1.CalcTextWidth = "All PKGs"
            AxViewPro1.CurrentX = (AxViewPro1.PageWidth / 2) - (AxViewPro1.ObjectWidth / 2) - AxViewPro1.MarginLeft ' square the text block
            AxViewPro1.Text = "All PKGs"
            AxViewPro1.CurrentY += 450

            AxViewPro1.FontSize = 10
            AxViewPro1.FontBold = False
            AxViewPro1.FontItalic = False


            AxViewPro1.FontSize = 10
            AxViewPro1.FontBold = True
            AxViewPro1.FontItalic = False
            AxViewPro1.CurrentX = 800
            AxViewPro1.ObjectAlign = 0
            ' Each Table assignment splits its text on "|" into these three column widths, so
            ' every list entry built below carries exactly two pipes.
            AxViewPro1.TableFormat = "3600|3200|3200"
            AxViewPro1.Table = "Last, First name|Seat|PKG Name"
            AxViewPro1.FontBold = False
            AxViewPro1.CurrentY += 450

            Dim i, j, k As Int32
            Dim theData As New DataSet, theDataBaks As New DataSet
            Dim thePkgData As DataSet
            Dim theSl As String
            Dim theSubName As String
            Dim theID As String
            Dim thePackageName As String
            Dim thePackageID As Int32

            ' The copy in theDataBaks drives the loop because theData is reused for every later
            ' query.
            theData = theDBClass.getDatasetSubset(1, "SELECT * FROM [PackageNames]", "") ' get all package names
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the PACKAGENAMEs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Cursor = Cursors.Default
                Call theDBClass.CloseGlbDB()
                Exit Sub
            End If
            theDataBaks = theData.Copy
            Dim theNmList As System.Collections.ArrayList = New System.Collections.ArrayList()
            theNmList.Clear()

            For i = 0 To theDataBaks.Tables(0).Rows.Count - 1
                thePackageID = theDataBaks.Tables(0).Rows(i).Item("PackageID") ' get the name BEFORE you retrieve the detialed info for PackageID
                thePackageName = theDataBaks.Tables(0).Rows(i).Item("PackageName")
                theData = New DataSet
                theData = theDBClass.getDatasetSubset(1, "SELECT * FROM [Packages] WHERE [PackageID]=" & thePackageID, "")
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the PACKAGEs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Cursor = Cursors.Default
                    Call theDBClass.CloseGlbDB()
                    Exit Sub
                End If
                ' The first Packages row for this ID gives the show name and performance ID that
                ' name the seat table queried below.
                theSl = theData.Tables(0).Rows(0).Item("ShowName") ' get the original base show
                theID = theData.Tables(0).Rows(0).Item("PerfID") ' get the original base show
                thePackageID = theData.Tables(0).Rows(0).Item("PackageID")
                theData.Clear()
                theData.Dispose()
                theData = Nothing

                theData = New DataSet
                ' This name fills the third column of every row added for this package.
                theData = theDBClass.getDatasetSubset(1, "SELECT [PackageName] FROM [PackageNames] WHERE [PackageID]=" & thePackageID, "")
                theSubName = theData.Tables(0).Rows(0).Item("PackageName")
                theData.Clear()
                theData.Dispose()
                theData = Nothing

                theData = New DataSet
                ' The table name is built as SC_<ShowName>_<PerfID>, so show "X" with performance
                ' 12 reads [SC_X_12]. Rows must fall in the inclusive date range, which JetDate
                ' formats between # delimiters, belong to this package, have PurchCategory 9 and
                ' contain $PKG$ in KnownAs.
                theData = theDBClass.getDatasetSubset(1, "SELECT * FROM [SC_" & theSl & "_" & theID & "] WHERE ([DateSold]>= #" & JetDate(Me.gStartDate) & "# and [DateSold]<= #" & JetDate(Me.gEndDate) & "#) and [PkgID]=" & thePackageID & " and [PurchCategory]=9 and [KnownAs] LIKE '%$PKG$%'", "")
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the SC_SHOWs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Cursor = Cursors.Default
                    Call theDBClass.CloseGlbDB()
                    Exit Sub
                End If
                If Not (theData Is Nothing) Then
                    If theData.Tables(0).Rows.Count <> 0 Then


                        ' The sales are copied into thePkgData because theData is replaced by each
                        ' customer lookup in the inner loop.
                        j = theData.Tables(0).Rows.Count
                        thePkgData = New DataSet
                        thePkgData = theData.Copy

                        ' LongList refers to the same ArrayList as theNmList, so raising its
                        ' Capacity reserves room for the j entries about to be added.
                        Dim LongList As System.Collections.ArrayList
                        LongList = theNmList
                        LongList.Capacity = LongList.Capacity + j

                        For k = 0 To j - 1
                            theData = New DataSet
                            ' The Owner column holds the buyer's CustomerID. The entry reads
                            ' "Last, First|KnownAs|package name" and is added without a duplicate
                            ' check.
                            theData = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & thePkgData.Tables(0).Rows(k).Item("Owner"), "")
                            theNmList.Add(theData.Tables(0).Rows(0).Item("LastName") & ", " & theData.Tables(0).Rows(0).Item("FirstName") & "|" & thePkgData.Tables(0).Rows(k).Item("KnownAs") & "|" & theSubName)
                        Next
                    End If
                    ' PROCESS PACKAGES END 
                End If
            Next

            theData = New DataSet
            ' Second source: Financials entries in the same date range whose Seat contains $OTF$.
            theData = theDBClass.getDatasetSubset(1, "SELECT * FROM [Financials] Where ([Timestamp]>= #" & JetDate(Me.gStartDate) & "# and [Timestamp]<= #" & JetDate(Me.gEndDate) & "#) and Seat like '%$OTF$%'", "")
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the OTF PACKAGE Seats: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Cursor = Cursors.Default
                Call theDBClass.CloseGlbDB()
                Exit Sub
            End If
            thePkgData = New DataSet
            thePkgData = theData.Copy

            For k = 0 To thePkgData.Tables(0).Rows.Count - 1
                theData = New DataSet
                ' Only customers flagged as subscribers are kept. A failed lookup or a
                ' non-subscriber skips the row instead of ending the report.
                theData = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [subscriber]=True and [CustomerID]=" & thePkgData.Tables(0).Rows(k).Item("CustomerID"), "")
                If theDBClass.DBErrorString = "" Then
                    If Not (theData Is Nothing) Then
                        If theData.Tables(0).Rows.Count <> 0 Then
                            ' Contains compares whole strings, so the same person with the same
                            ' seat is listed once, with "OTF" as the package column.
                            If theNmList.Contains(theData.Tables(0).Rows(0).Item("LastName") & ", " & theData.Tables(0).Rows(0).Item("FirstName") & "|" & thePkgData.Tables(0).Rows(k).Item("Seat") & "|OTF") = False Then
                                theNmList.Add(theData.Tables(0).Rows(0).Item("LastName") & ", " & theData.Tables(0).Rows(0).Item("FirstName") & "|" & thePkgData.Tables(0).Rows(k).Item("Seat") & "|OTF")
                            End If
                        End If
                    End If
                End If
            Next

            ' Each entry starts with the last name, so the text sort orders rows by last name,
            ' then first name, then seat.
            theNmList.Sort()

            For k = 0 To theNmList.Count - 1
                AxViewPro1.Table = theNmList.Item(k)
                ' Rows are 200 apart; a position past 9360 triggers a new page before the next
                ' row.
                AxViewPro1.CurrentY += 200
                If AxViewPro1.CurrentY > 9360.0# Then

                    ' Showing the scrollbar and raising its Maximum keeps the page count in step
                    ' with NewPage.
                    Me.PScroll.Visible = True
                    Me.PScroll.Maximum = Me.PScroll.Maximum + 1

                    AxViewPro1.NewPage()
                    ' The title and column header are repeated so every page starts like the
                    ' first, leaving CurrentY 350 below the header.
                    TopOfPage("Subscribers List Report")

                    AxViewPro1.FontSize = 14
                    AxViewPro1.FontBold = True
                    AxViewPro1.FontItalic = False

                    AxViewPro1.CalcTextWidth = "All PKGs"
                    AxViewPro1.CurrentX = (AxViewPro1.PageWidth / 2) - (AxViewPro1.ObjectWidth / 2) - AxViewPro1.MarginLeft ' square the text block
                    AxViewPro1.Text = "All PKGs"
                    AxViewPro1.CurrentY += 450

                    AxViewPro1.FontSize = 10
                    AxViewPro1.FontBold = False
                    AxViewPro1.FontItalic = False

                    AxViewPro1.FontSize = 10
                    AxViewPro1.FontBold = True
                    AxViewPro1.FontItalic = False
                    AxViewPro1.CurrentX = 800
                    AxViewPro1.ObjectAlign = 0
                    AxViewPro1.TableFormat = "3600|3200|3200"
                    AxViewPro1.Table = "Last, First name|Seat|PKG Name"
                    AxViewPro1.FontBold = False
                    AxViewPro1.CurrentY += 350
                End If
                ' The position is checked again after a possible break; this branch runs only if
                ' the header just printed still left CurrentY above 9360.
                If AxViewPro1.CurrentY > 9360.0# Then

                    Me.PScroll.Visible = True
                    Me.PScroll.Maximum = Me.PScroll.Maximum + 1

                    AxViewPro1.NewPage()
                    TopOfPage("Subscribers List Report")

                    AxViewPro1.FontSize = 14
                    AxViewPro1.FontBold = True
                    AxViewPro1.FontItalic = False

                    AxViewPro1.CalcTextWidth = "All PKGs"
                    AxViewPro1.CurrentX = (AxViewPro1.PageWidth / 2) - (AxViewPro1.ObjectWidth / 2) - AxViewPro1.MarginLeft ' square the text block
                    AxViewPro1.Text = "All PKGs"
                    AxViewPro1.CurrentY += 450

                    AxViewPro1.FontSize = 10
                    AxViewPro1.FontBold = False
                    AxViewPro1.FontItalic = False

                    AxViewPro1.FontSize = 10
                    AxViewPro1.FontBold = True
                    AxViewPro1.FontItalic = False
                    AxViewPro1.CurrentX = 800
                    AxViewPro1.ObjectAlign = 0
                    AxViewPro1.TableFormat = "3600|3200|3200"
                    AxViewPro1.Table = "Last, First name|Seat|PKG Name"
                    AxViewPro1.FontBold = False
                    AxViewPro1.CurrentY += 350
                End If
            Next


        ' PageNumbering runs only after EndDoc, when the total page count is final.
        AxViewPro1.EndDoc()
        Call PageNumbering()
        AxViewPro1.ShowPage(1)
        AxViewPro1.Action = 0

        ' With two page breaks, Maximum is 3 and the label reads "Page 1 of 3".
        PageLbl.Text = "Page 1 of " & PScroll.Maximum

        ' The successful path closes the global connection just as every error exit does.
        Call theDBClass.CloseGlbDB()

    End Sub


End Class
