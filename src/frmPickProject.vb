' Lists the .mdb files in the Projects folder under driveMap by bare name and lets the user pick
' one. OK stores the choice in the shared thisProject and the main form's title, then runs the
' main form's project-menu handler with ignoreThis set and checks the matching project menu entry.
' Cancel only closes the form.
Option Explicit On 

Public Class frmPickProject

    Private Sub frmPickProject_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(useLanguage)

        CancelButn.Text = My.Resources.myControls.cancel
        OKButn.Text = My.Resources.myControls.ok

        Me.Text = My.Resources.myLabels.frm_SELECT_A_PROJECT

        Dim j As Integer
        Dim I, K As Integer
        Dim TheProjects() As String

        TheProjects = IO.Directory.GetFiles(driveMap & "\Projects\", "*.mdb")

        For I = 0 To UBound(TheProjects)
            ' Turning "/" into "\" lets one LastIndexOf find either separator; for
            ' "X:\Projects\Show.mdb" the Substring keeps "Show.mdb".
            K = TheProjects(I).Replace("/", "\").LastIndexOf("\")
            TheProjects(I) = TheProjects(I).Substring(K + 1)
            j = TheProjects(I).Length
            ' Drops the last four characters, the ".mdb" extension: "Show.mdb" has length 8, so
            ' "Show" remains.
            TheProjects(I) = TheProjects(I).Substring(0, j - 4)
            ListBox1.Items.Add(TheProjects(I))
        Next I


        If ListBox1.Items.Count > 0 Then
            ' Preselecting the first entry lets OK act without a click; an empty folder leaves
            ' SelectedIndex at -1.
            ListBox1.SelectedIndex = 0
        End If

    End Sub

    Private Sub CancelButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButn.Click
        Me.Dispose()
    End Sub

    Private Sub OKButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButn.Click
        Dim i As Integer

        If ListBox1.SelectedIndex <> -1 Then
            frmMain.Form.Text = "Ticket Selling Software - " & ListBox1.Items(ListBox1.SelectedIndex)
            thisProject = ListBox1.Items(ListBox1.SelectedIndex)
        End If

        ' The same reconnect, and the same job menus, as picking the project from the File menu.
        ignoreThis = True
        frmMain.Form.mnuProjects_Click(Nothing, Nothing)
        ignoreThis = False

        ' Project entries start at menu index 9; the one whose text matches thisProject is
        ' checked.
        For i = 1 To MAXMainMenuItems + 1

            ' Each entry is unchecked as the scan passes it, so the match ends up checked.
            frmMain.Form.MenuItem1.MenuItems(8 + i).Checked = False

            If frmMain.Form.MenuItem1.MenuItems(8 + i).Text = thisProject Then
                frmMain.Form.MenuItem1.MenuItems(8 + i).Checked = True
                frmMain.Form.Text = "Ticket Selling Software - " & frmMain.Form.MenuItem1.MenuItems(8 + i).Text
                Exit For
            End If
        Next

        Me.Dispose()
    End Sub

End Class
