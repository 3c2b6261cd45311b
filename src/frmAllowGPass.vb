Imports System.Globalization
Imports System.Threading
Imports System.Resources

Imports System.IO
Public Class frmAllowGPass

  Private Sub btnDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDone.Click

    For i As Integer = 0 To ListBox1.Items.Count - 1
      ' The "GCode_" key must match the one read on load.
      If ListBox1.CheckedIndices.Contains(i) Then
        ' Update throws when the key is absent, so the Catch adds it instead.
        Try
          'Yes: set it to Y
          myAppSettingsCollection.Update("GCode_" & ListBox1.Items(i), "Y")
        Catch ex As Exception
          myAppSettingsCollection.Add("GCode_" & ListBox1.Items(i), "Y")
        End Try
      Else
        Try
          'No: set it to N -- this will effectively delete it from use
          myAppSettingsCollection.Update("GCode_" & ListBox1.Items(i), "N")
        Catch ex As Exception
          myAppSettingsCollection.Add("GCode_" & ListBox1.Items(i), "N")
        End Try
      End If
    Next i

    myAppSettingsCollection.Save()        'Have to save this collection when updating values

    MsgBox("Update Complete!", MsgBoxStyle.Information, "G-Codes Updated")        'Give confirmation about the change to the project attribute... so end user knows its been changed

    Me.Dispose()

  End Sub

  Private Sub frmAllowGPass_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    '------------------------------------------------------------------------------------
    'PURPOSE: load list box with MDB files in database folder... then we can select
    'our projects from the list box.
    '------------------------------------------------------------------------------------
    Dim LastBackSlash As Integer
    Dim MyFiles() As String

    ' Set before reading resources so the button text uses that language.
    Thread.CurrentThread.CurrentUICulture = New CultureInfo(useLanguage)

    Me.btnDone.Text = My.Resources.myControls.DONE
    'Process each file

    MyFiles = System.IO.Directory.GetFiles(driveMap & "\Projects\", "*.mdb")
    For x As Integer = 0 To UBound(MyFiles)
      LastBackSlash = MyFiles(x).Replace("/", "\").LastIndexOf("\")         'Locate Backslash Position before FileName starts
      MyFiles(x) = MyFiles(x).Substring(LastBackSlash + 1)    'Get File Name
      ' Drops the four characters of ".mdb", so "Alpha.mdb" becomes "Alpha".
      MyFiles(x) = MyFiles(x).Substring(0, MyFiles(x).Length - 4)     'get rid of ".mdb extension

      ListBox1.Items.Add(MyFiles(x))
      ' x works as the list index only because the list starts empty and items are added in file
      ' order.
      ListBox1.SetItemChecked(x, False)

      Try 'read in saved golden code by project name
        ' A missing key or an empty value throws here, and the empty Catch leaves that project
        ' unticked.
        If myAppSettingsCollection.Item("GCode_" & MyFiles(x)).Value.ToUpper.Substring(0, 1) = "Y" Then
          ListBox1.SetItemChecked(x, True)
        End If
      Catch ex As Exception
      End Try

    Next
    If ListBox1.Items.Count > 0 Then
      ListBox1.SelectedIndex = 0        'Set first one as active 
    End If

  End Sub

End Class
