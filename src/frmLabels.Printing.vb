' Event handlers on the labels form that export or print mailing label rows read from the theLabel
' table of the labels report database, sorted by last name. The scroll bar selects a viewer page,
' and each page stands for 30 consecutive rows of the sorted result. The page button works on
' those 30 rows only, while the print-all button works on every row. Option11 writes a
' tab-separated text file and Option12 writes a comma-separated one. Option10 prints through the
' ViewPro1 control, and with none of these checked the rows go into a nine-column string array
' that is written to an Excel sheet between OpenExcelTemplate and CloseExcelTemplate. The
' year-to-date check box fills the date range fields.
Imports System.IO
Partial Public Class frmLabels
    Inherits System.Windows.Forms.Form

    Private Sub HScroll1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HScroll1.ValueChanged
        ' ShowPage and PrintPages take a Short, so the scroll value is narrowed here. The label
        ' treats the scroll bar's Maximum as the page count, so scroll values run from 1 up to
        ' that count.
        ViewPro1.ShowPage(CType(HScroll1.Value, Short))
        pgLbl.Text = "Page " & HScroll1.Value & " of " & HScroll1.Maximum
        ViewPro1.Action = 0
    End Sub

    ''' <summary>
    ''' Exports or prints only the current page. Page n covers rows (n-1)*30 through (n-1)*30+29 of
    ''' the sorted result, so page 3 uses rows 60 to 89.
    ''' </summary>
    Private Sub PrintButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintButn.Click
        Me.Cursor = Cursors.WaitCursor
        Dim startrow As Integer
        Dim datarow As Integer
        Dim I As Integer
        Dim tempDS As DataSet
        Dim oWrite As StreamWriter
        Dim mystr As String()
        Dim reCStr As String

        ' CheckFileExists is off so a new file name can be typed into the open dialog. Cancelling
        ' leaves FileName empty, and then nothing is written.
        If Option11.Checked = True Or Option12.Checked = True Then
            OpenFileDialog1.Title = "Mailing Label File Output"
            OpenFileDialog1.FileName = ""
            OpenFileDialog1.InitialDirectory = Application.StartupPath
            OpenFileDialog1.CheckFileExists = False
            OpenFileDialog1.ShowDialog()
            If OpenFileDialog1.FileName <> "" Then
                ' The StreamWriter overwrites any existing file of that name. The Try/Finally
                ' closes it even when a row throws, and also when the error branch below uses Exit
                ' Sub.
                oWrite = New StreamWriter(OpenFileDialog1.FileName)
                Try
                'write the header: name     address1    address2    city   state   zip
                If Option12.Checked = True Then
                    ' STATEStr and ZIPPOSTALStr supply the captions for the state and zip header
                    ' columns.
                    oWrite.WriteLine("Name,Address1,Address2,City," & STATEStr & "," & ZIPPOSTALStr & ",Email,Phone")
                Else
                    oWrite.WriteLine("Name" & vbTab & "Address1" & vbTab & "Address2" & vbTab & "City" & vbTab & STATEStr & vbTab & ZIPPOSTALStr & vbTab & "Email" & vbTab & "Phone")
                End If
                tempDS = New DataSet
                ' The code reads the NameLine, AddLine1, AddLine2, CityState, Zipcode, email and
                ' Last Name columns from this result by name.
                tempDS = theDBClass.getRPTDataset("\Reports\Labels.mdb", "SELECT * FROM [theLabel] ORDER BY [Last Name]")
                ' A non-empty DBErrorString means the query failed. The form is disposed and the
                ' completion message is never shown, though Finally still closes the file.
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving THE_LABEL: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Dispose()
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
                If Not tempDS Is Nothing Then
                    If tempDS.Tables(0).Rows.Count <> 0 Then
                        startrow = (HScroll1.Value - 1) * 30
                        For datarow = startrow To startrow + 29
                            ' The last page can hold fewer than 30 rows. This test skips indexes
                            ' past the end, so a 65-row result gives page 3 only rows 60 to 64.
                            If datarow < tempDS.Tables(0).Rows.Count Then 'otherwise you will get an error when trying to get the record
                                If Option12.Checked = True Then
                                    ' Fields are not quoted. CityState is written whole, and the
                                    ' comma inside it is what fills the separate City and state
                                    ' columns of the header.
                                    mystr = tempDS.Tables(0).Rows(datarow).Item("email").ToString.Split("|")
                                    oWrite.WriteLine(tempDS.Tables(0).Rows(datarow).Item("NameLine").ToString.ToUpper & "," & tempDS.Tables(0).Rows(datarow).Item("AddLine1").ToString.ToUpper & "," & tempDS.Tables(0).Rows(datarow).Item("AddLine2").ToString.ToUpper & "," & tempDS.Tables(0).Rows(datarow).Item("CityState").ToString.ToUpper & "," & tempDS.Tables(0).Rows(datarow).Item("Zipcode") & "," & mystr(0) & "," & If(mystr.Length > 1, mystr(1), ""))
                                Else
                                    ' Splitting "Berkeley, CA" gives "Berkeley" and " CA". The
                                    ' state keeps the space after the comma. Without a comma the
                                    ' state is left empty.
                                    mystr = tempDS.Tables(0).Rows(datarow).Item("CityState").ToString.Split(",") 'Berkeley, CA       0=city    1=state
                                    ' Name and address lines are uppercased. The city and state
                                    ' that come from the split, and the email and phone on the
                                    ' next write, keep their stored case in this page export.
                                    reCStr = tempDS.Tables(0).Rows(datarow).Item("NameLine").ToString.ToUpper & vbTab & tempDS.Tables(0).Rows(datarow).Item("AddLine1").ToString.ToUpper & vbTab & tempDS.Tables(0).Rows(datarow).Item("AddLine2").ToString.ToUpper & vbTab
                                    reCStr = reCStr & (mystr(0)) & vbTab & If(mystr.Length > 1, mystr(1), "")
                                    'write it all out now
                                    mystr = tempDS.Tables(0).Rows(datarow).Item("email").ToString.Split("|")
                                    oWrite.WriteLine(reCStr & vbTab & tempDS.Tables(0).Rows(datarow).Item("Zipcode") & vbTab & mystr(0) & vbTab & If(mystr.Length > 1, mystr(1), ""))
                                End If
                            End If
                        Next
                    End If
                End If
                Finally
                    oWrite.Close()
                End Try
                ' The success message appears only after the file has been closed in Finally.
                MsgBox("The mailing label file: " & OpenFileDialog1.FileName & " has been created.", MsgBoxStyle.Information, "Operation Complete")
            End If

        ElseIf Option10.Checked = True Then
            'print pages
            ViewPro1.PrintDialog = VIEWPR32Lib.enumPrintDialog.VIEWPR32_DLG_PREPRINT
            ' Passing the current page as both the first and last page prints just that one page,
            ' after the pre-print dialog.
            ViewPro1.PrintPages(CType(HScroll1.Value, Short), CType(HScroll1.Value, Short))
        Else
            Me.Cursor = Cursors.WaitCursor
            OpenExcelTemplate()
            XL.Workbooks.Add() 'adds a page so we will see all the conditional formatting
            XLsheet = XL.ActiveWorkbook.Sheets(1) 'predefined sheet name on template
            ' datarow counts the rows placed in the array for this page, starting at array row 0.
            datarow = 0
            Dim tempstr As String()

            tempDS = New DataSet
            tempDS = theDBClass.getRPTDataset("\Reports\Labels.mdb", "SELECT * FROM [theLabel] ORDER BY [Last Name]")
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving THE_LABEL: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                CloseExcelTemplate()
                Dispose()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            If Not tempDS Is Nothing Then
                If tempDS.Tables(0).Rows.Count <> 0 Then
                    startrow = (HScroll1.Value - 1) * 30
                    ' VB array bounds are inclusive, so this holds Rows.Count+1 rows by 9 columns.
                    ' A 100-row result gives a 101-by-9 array, of which this page fills at most 30
                    ' rows.
                    Dim outArray(tempDS.Tables(0).Rows.Count, 8) As String
                    For I = startrow To startrow + 29
                        If I < tempDS.Tables(0).Rows.Count Then 'otherwise you will get an error when trying to get the record
                            ' Columns 0 to 8 hold name line, last name, address 1, address 2,
                            ' city, state, zip, email and phone, all uppercased. A DBNull field
                            ' becomes a single space.
                            outArray(datarow, 0) = tempDS.Tables(0).Rows(I).Item("NameLine").ToString.ToUpper
                            outArray(datarow, 1) = tempDS.Tables(0).Rows(I).Item("Last Name").ToString.ToUpper
                            outArray(datarow, 2) = If(tempDS.Tables(0).Rows(I).Item("AddLine1") Is DBNull.Value, " ", CType(tempDS.Tables(0).Rows(I).Item("AddLine1").ToString.ToUpper, String))
                            outArray(datarow, 3) = If(tempDS.Tables(0).Rows(I).Item("AddLine2") Is DBNull.Value, " ", CType(tempDS.Tables(0).Rows(I).Item("AddLine2").ToString.ToUpper, String))
                            tempstr = tempDS.Tables(0).Rows(I).Item("CityState").ToString.Split(",")
                            ' tempstr(0) is a String from Split, so the DBNull test never matches
                            ' and the uppercased city text is always used.
                            outArray(datarow, 4) = If(tempstr(0) Is DBNull.Value, " ", CType(tempstr(0).ToString.ToUpper, String))
                            ' Without a comma in CityState, the state cell gets a single space.
                            ' With one, it keeps the leading space noted earlier.
                            outArray(datarow, 5) = If(tempstr.Length > 1, CType(tempstr(1).ToString.ToUpper, String), " ")
                            ' The leading apostrophe makes Excel store the zip as text, which
                            ' keeps leading zeros such as in 02134.
                            outArray(datarow, 6) = "'" & If(tempDS.Tables(0).Rows(I).Item("Zipcode") Is DBNull.Value, " ", CType(tempDS.Tables(0).Rows(I).Item("Zipcode"), String))
                            tempstr = tempDS.Tables(0).Rows(I).Item("email").ToString.Split("|")
                            outArray(datarow, 7) = If(tempstr(0) Is DBNull.Value, " ", CType(tempstr(0).ToString.ToUpper, String))
                            outArray(datarow, 8) = If(tempstr.Length > 1, CType(tempstr(1).ToString.ToUpper, String), " ")
                            datarow += 1
                        End If
                    Next
                    ' The range runs from column A to column I, one column for each of the nine
                    ' array columns, and covers datarow rows. A full page gives A1:I30.
                    ExcelDataRange("A1", "I" & datarow, outArray)
                    CloseExcelTemplate()
                    ' The beep signals that the sheet has been filled and the template closed.
                    Beep()
                End If
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Same three output paths as the page button, but over every row. Here the query names only
    ''' the seven columns the code reads.
    ''' </summary>
    Private Sub PrintAllButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintAllButn.Click
        Me.Cursor = Cursors.WaitCursor
        Dim I As Integer
        Dim datarow As Integer
        Dim tempDS As DataSet
        Dim oWrite As StreamWriter
        Dim myStr As String()
        Dim ReCStr As String

        If Option11.Checked = True Or Option12.Checked = True Then
            OpenFileDialog1.Title = "Mailing Label File Output"
            OpenFileDialog1.FileName = ""
            OpenFileDialog1.InitialDirectory = Application.StartupPath
            OpenFileDialog1.CheckFileExists = False
            OpenFileDialog1.ShowDialog()
            If OpenFileDialog1.FileName <> "" Then
                oWrite = New StreamWriter(OpenFileDialog1.FileName)
                Try
                'write the header: name     address1    address2    city   state   zip
                If Option12.Checked = True Then
                    oWrite.WriteLine("Name,Address1,Address2,City," & STATEStr & "," & ZIPPOSTALStr & ",Email,Phone")
                Else
                    oWrite.WriteLine("Name" & vbTab & "Address1" & vbTab & "Address2" & vbTab & "City" & vbTab & STATEStr & vbTab & ZIPPOSTALStr & vbTab & "Email" & vbTab & "Phone")
                End If
                tempDS = New DataSet
                tempDS = theDBClass.getRPTDataset("\Reports\Labels.mdb", "SELECT [nameLine], [Last Name], [AddLine1], [AddLine2], [CityState], [zipCode],  [email] FROM [theLabel] ORDER BY [Last Name]")
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving THE_LABEL: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Dispose()
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
                If Not tempDS Is Nothing Then
                    If tempDS.Tables(0).Rows.Count <> 0 Then
                        ' Every row is exported, so no bounds test is needed, unlike the paged
                        ' loop.
                        For datarow = 0 To tempDS.Tables(0).Rows.Count - 1
                            If Option12.Checked = True Then
                                ' The email field carries email and phone joined by "|". Without
                                ' a "|" the phone is left empty.
                                myStr = tempDS.Tables(0).Rows(datarow).Item("email").ToString.Split("|")
                                oWrite.WriteLine(tempDS.Tables(0).Rows(datarow).Item("NameLine").ToString.ToUpper & "," & tempDS.Tables(0).Rows(datarow).Item("AddLine1").ToString.ToUpper & "," & tempDS.Tables(0).Rows(datarow).Item("AddLine2").ToString.ToUpper & "," & tempDS.Tables(0).Rows(datarow).Item("CityState").ToString.ToUpper & "," & tempDS.Tables(0).Rows(datarow).Item("Zipcode") & "," & myStr(0) & "," & If(myStr.Length > 1, myStr(1), ""))
                            Else
                                ' The city/state split follows the same rules as the page export.
                                ' Unlike that export, this one uppercases the email and phone on
                                ' the write below.
                                myStr = tempDS.Tables(0).Rows(datarow).Item("CityState").ToString.Split(",") 'Berkeley, CA       0=city    1=state
                                ReCStr = tempDS.Tables(0).Rows(datarow).Item("NameLine").ToString.ToUpper & vbTab & tempDS.Tables(0).Rows(datarow).Item("AddLine1").ToString.ToUpper & vbTab & tempDS.Tables(0).Rows(datarow).Item("AddLine2").ToString.ToUpper & vbTab
                                ReCStr = ReCStr & (myStr(0)) & vbTab & If(myStr.Length > 1, myStr(1), "")
                                'write it all out now
                                myStr = tempDS.Tables(0).Rows(datarow).Item("email").ToString.Split("|")
                                oWrite.WriteLine(ReCStr & vbTab & tempDS.Tables(0).Rows(datarow).Item("Zipcode") & vbTab & myStr(0).ToString.ToUpper & vbTab & If(myStr.Length > 1, myStr(1).ToString.ToUpper, ""))
                            End If
                        Next
                    End If
                End If
                Finally
                    oWrite.Close()
                End Try
                MsgBox("The mailing label file: " & OpenFileDialog1.FileName & " has been created.", MsgBoxStyle.Information, "Operation Complete")
            End If

        ElseIf Option10.Checked = True Then
            'print all pages
            ViewPro1.PrintDialog = VIEWPR32Lib.enumPrintDialog.VIEWPR32_DLG_PREPRINT
            ' Prints from page 1 through the scroll bar's Maximum, which is treated as the last
            ' page.
            ViewPro1.PrintPages(CType(1, Short), CType(HScroll1.Maximum, Short))
        Else
            Me.Cursor = Cursors.WaitCursor
            OpenExcelTemplate()
            XL.Workbooks.Add() 'adds a page so we will see all the conditional formatting
            XLsheet = XL.ActiveWorkbook.Sheets(1) 'predefined sheet name on template
            ' Starting at 1 leaves array row 0 empty. After n rows datarow is n+1, matching the
            ' array's n+1 rows. A 50-row result fills rows 1 to 50 and passes the range A1:I51.
            datarow = 1
            Dim tempstr As String()
            tempDS = New DataSet
            tempDS = theDBClass.getRPTDataset("\Reports\Labels.mdb", "SELECT [nameLine], [Last Name], [AddLine1], [AddLine2], [CityState], [zipCode],  [email] FROM [theLabel] ORDER BY [Last Name]")
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving THE_LABEL: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                CloseExcelTemplate()
                Dispose()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            If Not tempDS Is Nothing Then
                If tempDS.Tables(0).Rows.Count <> 0 Then
                    Dim outArray(tempDS.Tables(0).Rows.Count, 8) As String
                    For I = 0 To tempDS.Tables(0).Rows.Count - 1
                        outArray(datarow, 0) = tempDS.Tables(0).Rows(I).Item("NameLine").ToString.ToUpper
                        outArray(datarow, 1) = tempDS.Tables(0).Rows(I).Item("Last Name").ToString.ToUpper
                        outArray(datarow, 2) = If(tempDS.Tables(0).Rows(I).Item("AddLine1") Is DBNull.Value, " ", CType(tempDS.Tables(0).Rows(I).Item("AddLine1").ToString.ToUpper, String))
                        outArray(datarow, 3) = If(tempDS.Tables(0).Rows(I).Item("AddLine2") Is DBNull.Value, " ", CType(tempDS.Tables(0).Rows(I).Item("AddLine2").ToString.ToUpper, String))
                        ' Same comma split as the text export. The state part keeps its leading
                        ' space.
                        tempstr = tempDS.Tables(0).Rows(I).Item("CityState").ToString.Split(",")
                        outArray(datarow, 4) = If(tempstr(0) Is DBNull.Value, " ", CType(tempstr(0).ToString.ToUpper, String))
                        outArray(datarow, 5) = If(tempstr.Length > 1, CType(tempstr(1).ToString.ToUpper, String), " ")
                        outArray(datarow, 6) = "'" & If(tempDS.Tables(0).Rows(I).Item("Zipcode") Is DBNull.Value, " ", CType(tempDS.Tables(0).Rows(I).Item("Zipcode"), String))
                        tempstr = tempDS.Tables(0).Rows(I).Item("email").ToString.Split("|")
                        outArray(datarow, 7) = If(tempstr(0) Is DBNull.Value, " ", CType(tempstr(0).ToString.ToUpper, String))
                        outArray(datarow, 8) = If(tempstr.Length > 1, CType(tempstr(1).ToString.ToUpper, String), " ")
                        datarow += 1
                    Next
                    ExcelDataRange("A1", "I" & datarow, outArray)
                    ' Excel is made visible before CloseExcelTemplate runs. The page export does
                    ' not do this.
                    XL.Application.Visible = True
                    CloseExcelTemplate()
                    Beep()
                End If
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Acts only when the box becomes checked, and unchecking leaves the fields as they are. The
    ''' begin date is January 1 of the current two-digit year and the end date is today, both in
    ''' MM/dd/yy style. The time fields are cleared and the graph's select-all option is turned on.
    ''' </summary>
    Private Sub YTDCheck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles YTDCheck.CheckedChanged
        If YTDCheck.Checked = True Then
            Begintext.Text = "01/01/" & Format(Now, "yy")
            Endtext.Text = Format(Now, "MM/dd/yy")
            STime.Text = ""
            ETime.Text = ""
            TFOption6.Checked = True 'check the SelectAll in the graph
        End If
    End Sub
End Class
