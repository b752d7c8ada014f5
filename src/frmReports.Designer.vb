<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReports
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.mnuView = New System.Windows.Forms.MenuItem
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.pnlMain = New System.Windows.Forms.Panel
        Me.lvwReport = New System.Windows.Forms.ListView
        Me.DataGrid1 = New System.Windows.Forms.DataGrid
        Me.pnlMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.mnuView)
        Me.mainMenu1.MenuItems.Add(Me.mnuExit)
        '
        'mnuView
        '
        Me.mnuView.Text = "View"
        '
        'mnuExit
        '
        Me.mnuExit.Text = "Exit"
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.lvwReport)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(240, 265)
        '
        'lvwReport
        '
        Me.lvwReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvwReport.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lvwReport.Location = New System.Drawing.Point(0, 0)
        Me.lvwReport.Name = "lvwReport"
        Me.lvwReport.Size = New System.Drawing.Size(240, 265)
        Me.lvwReport.TabIndex = 15
        Me.lvwReport.View = System.Windows.Forms.View.Details
        '
        'DataGrid1
        '
        Me.DataGrid1.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.DataGrid1.Location = New System.Drawing.Point(0, 0)
        Me.DataGrid1.Name = "DataGrid1"
        Me.DataGrid1.Size = New System.Drawing.Size(240, 200)
        Me.DataGrid1.TabIndex = 0
        '
        'frmReports
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.pnlMain)
        Me.Menu = Me.mainMenu1
        Me.Name = "frmReports"
        Me.Text = "Report"
        Me.pnlMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private mainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents mnuView As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents lvwReport As System.Windows.Forms.ListView
    Friend WithEvents DataGrid1 As System.Windows.Forms.DataGrid
End Class
