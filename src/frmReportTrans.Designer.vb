<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReportTrans
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ViewPro1 As AxVIEWPR32Lib.AxViewPro
    Friend WithEvents PrintButn As System.Windows.Forms.Button
    Friend WithEvents ExitButn As System.Windows.Forms.Button
    Friend WithEvents PScroll As System.Windows.Forms.HScrollBar

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PrintButn = New System.Windows.Forms.Button
        Me.ExitButn = New System.Windows.Forms.Button
        Me.PScroll = New System.Windows.Forms.HScrollBar
        Me.ViewPro1 = New AxVIEWPR32Lib.AxViewPro
        CType(Me.ViewPro1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PrintButn
        '
        Me.PrintButn.Location = New System.Drawing.Point(20, 648)
        Me.PrintButn.Name = "PrintButn"
        Me.PrintButn.Size = New System.Drawing.Size(91, 25)
        Me.PrintButn.TabIndex = 1
        Me.PrintButn.Text = "PRINT"
        '
        'ExitButn
        '
        Me.ExitButn.Location = New System.Drawing.Point(918, 648)
        Me.ExitButn.Name = "ExitButn"
        Me.ExitButn.Size = New System.Drawing.Size(79, 31)
        Me.ExitButn.TabIndex = 2
        Me.ExitButn.Text = "EXIT"
        '
        'PScroll
        '
        Me.PScroll.LargeChange = 1
        Me.PScroll.Location = New System.Drawing.Point(289, 650)
        Me.PScroll.Name = "PScroll"
        Me.PScroll.Size = New System.Drawing.Size(472, 19)
        Me.PScroll.TabIndex = 3
        Me.PScroll.Visible = False
        '
        'ViewPro1
        '
        Me.ViewPro1.Enabled = True
        Me.ViewPro1.Location = New System.Drawing.Point(20, 20)
        Me.ViewPro1.Name = "ViewPro1"
        Me.ViewPro1.Size = New System.Drawing.Size(981, 607)
        Me.ViewPro1.TabIndex = 0
        '
        'frmReportTrans
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1013, 696)
        Me.Controls.Add(Me.ViewPro1)
        Me.Controls.Add(Me.PScroll)
        Me.Controls.Add(Me.ExitButn)
        Me.Controls.Add(Me.PrintButn)
        Me.Name = "frmReportTrans"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Transaction History"
        CType(Me.ViewPro1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
