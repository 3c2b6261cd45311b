' Shows a media-source matrix from the MediaSources table and lets the user pick one cell: a
' disabled header row sits above a 10-by-10 grid of text boxes. Load builds the boxes, fills them
' from the dataset and selects the first grid cell. The click handler moves a highlight between
' cells by swapping their two colours. Done and Skip write the result into MediaIndex, dispose the
' form, clear the shared Form reference and reset waitForMe.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb

Public Class frmMediaSource
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Set when the form loads and cleared when it closes, so the open instance can be reached
    ''' through the class.
    ''' </summary>
    Public Shared Form As frmMediaSource
    ''' <summary>
    ''' Index 0–9 are header cells and 10–109 are grid cells. Each box's Tag equals its index, which
    ''' the click handler uses to find it.
    ''' </summary>
    Private GridText() As TextBox
    ''' <summary>
    ''' thisIndex is the cell clicked last. oldIndex is the cell currently highlighted, and the two
    ''' differ after an empty cell is clicked.
    ''' </summary>
    Private oldIndex, thisIndex As Integer

    Private Sub frmMediaSource_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(useLanguage)

        DoneButn.Text = My.Resources.myControls.EXIT1

        SkipButn.Text = My.Resources.myControls.Skip


        Form = Me
        Dim row, col, id As Integer
        Dim found As Boolean
        ReDim GridText(0)
        GridText(0) = GridText0
        GridText(0).Visible = True
        GridText(0).Left = GridText0.Left
        GridText(0).Width = GridText0.Width
        GridText(0).Tag = 0
        AddHandler GridText(0).Click, AddressOf GridText_Click
        AddHandler GridText(0).KeyPress, AddressOf GridText_KeyPress

        ' Grows the array to 110 entries and keeps the designer box at index 0.
        ReDim Preserve GridText(10 * 10 + 9)
        For row = 1 To 9
            GridText(row) = New TextBox
            GridText(row).Top = GridText0.Top
            GridText(row).Width = GridText0.Width
            GridText(row).Font = GridText0.Font
            ' Header boxes sit side by side, each one cell width plus a 2-pixel gap further right.
            GridText(row).Left = GridText(0).Left + row * (GridText0.Width + 2)
            GridText(row).Tag = row
            AddHandler GridText(row).Click, AddressOf GridText_Click
            AddHandler GridText(row).KeyPress, AddressOf GridText_KeyPress
            Panel2.Controls.Add(GridText(row))
        Next row
        id = 10
        For row = 1 To 10
            For col = 1 To 10
                GridText(id) = New TextBox
                ' Grid rows are 31 pixels apart, and id runs row by row from 10 to 109.
                GridText(id).Top = (row - 1) * 31 + 4
                GridText(id).Width = GridText0.Width
                GridText(id).Font = GridText0.Font
                GridText(id).Left = GridText(0).Left + (col - 1) * (GridText0.Width + 2)
                GridText(id).BackColor = System.Drawing.Color.LightBlue
                GridText(id).ForeColor = System.Drawing.Color.Yellow
                GridText(id).Tag = id
                AddHandler GridText(id).Click, AddressOf GridText_Click
                AddHandler GridText(id).KeyPress, AddressOf GridText_KeyPress
                Panel1.Controls.Add(GridText(id))
                id = id + 1
            Next col
        Next row
        found = False
        ' Header cells are disabled, so their clicks never reach the selection logic.
        For col = 0 To 9
            GridText(col).Enabled = False
        Next col
        Dim thisDS As New DataSet
        thisDS = theDBClass.getDatasetSubset(1, "SELECT * FROM [MediaSources] ORDER BY [ID]", "")
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the MEDIA_SOURCES: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Exit Sub
        End If
        ' Dataset row 0 fills the header, and rows 1–10 fill the grid rows. Columns MediaSource1
        ' to MediaSource10 map to col 0 to 9.
        If Not thisDS Is Nothing AndAlso thisDS.Tables(0).Rows.Count <> 0 Then
            For col = 0 To 9
                GridText(col).Text = thisDS.Tables(0).Rows(0)("MediaSource" & col + 1)
            Next col
            For row = 1 To 10
                For col = 0 To 9
                    ' For example, index 34 is row 3, col 4, which takes Rows(3)("MediaSource5").
                    GridText(row * 10 + col).Text = thisDS.Tables(0).Rows(row)("MediaSource" & col + 1)
                    ' Only the first grid cell (index 10) becomes the starting selection, and it
                    ' is highlighted only when it has text.
                    If Not found Then
                        found = True
                        thisIndex = row * 10 + col
                        oldIndex = row * 10 + col
                        If GridText(row * 10 + col).Text <> "" Then
                            GridText(row * 10 + col).BackColor = System.Drawing.Color.Yellow
                            GridText(row * 10 + col).ForeColor = System.Drawing.Color.LightBlue
                            oldIndex = row * 10 + col
                        End If
                    End If
                Next col
            Next row
            thisDS.Clear()
            thisDS.Dispose()
            thisDS = Nothing
        Else
            MsgBox("There does not appear to be a Media Source Matrix in this project... ", MsgBoxStyle.Information, "Sorry")
        End If
    End Sub

    Private Sub DoneButn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DoneButn.Click

        ' A selected empty cell gives -1, the same result as Skip.
        If GridText(thisIndex).Text <> "" Then
            MediaIndex = thisIndex
        Else
            MediaIndex = -1
        End If
        Me.Dispose()
        Form = Nothing
        waitForMe = False

    End Sub

    Public Sub GridText_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Tag is read late-bound, which Option Strict Off permits.
        thisIndex = sender.tag
        If thisIndex < 10 Then Exit Sub
        GridText(oldIndex).BackColor = System.Drawing.Color.LightBlue
        GridText(oldIndex).ForeColor = System.Drawing.Color.Yellow
        ' Clicking an empty cell removes the old highlight but leaves oldIndex unchanged.
        ' thisIndex still points at the empty cell, so Done then returns -1.
        If GridText(thisIndex).Text <> "" Then
            GridText(thisIndex).BackColor = System.Drawing.Color.Yellow
            GridText(thisIndex).ForeColor = System.Drawing.Color.LightBlue
            oldIndex = thisIndex
        End If
    End Sub

    Public Sub GridText_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' Typed characters are discarded, so cell text cannot be changed by typing.
        e.Handled = True

    End Sub

    Private Sub SkipButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkipButn.Click
        ' Skip always reports no selection, whatever cell is highlighted.
        MediaIndex = -1

        Me.Dispose()
        Form = Nothing
        waitForMe = False

    End Sub
End Class
