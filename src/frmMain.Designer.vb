<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
    Private mainMenu1 As System.Windows.Forms.MainMenu

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.mnuSave = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuInsert = New System.Windows.Forms.MenuItem
        Me.mnuDelete = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuEditVehicles = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.mnuMaintenance = New System.Windows.Forms.MenuItem
        Me.mnuFuelEconomy = New System.Windows.Forms.MenuItem
        Me.mnuCostOfOwnership = New System.Windows.Forms.MenuItem
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.mnuAvailableEvents = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.mnuRegister = New System.Windows.Forms.MenuItem
        Me.mnuAbout = New System.Windows.Forms.MenuItem
        Me.pnlMain = New System.Windows.Forms.Panel
        Me.txtEventDataID = New System.Windows.Forms.TextBox
        Me.lblThisEntry = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.mcEventDate = New System.Windows.Forms.MonthCalendar
        Me.txtPrice = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cboEvent = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cboVehicle = New System.Windows.Forms.ComboBox
        Me.txtGallons = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtMiles = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lvwEvents = New System.Windows.Forms.ListView
        Me.pnlMain.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.mnuSave)
        Me.mainMenu1.MenuItems.Add(Me.MenuItem2)
        '
        'mnuSave
        '
        Me.mnuSave.Text = "Save"
        '
        'MenuItem2
        '
        Me.MenuItem2.MenuItems.Add(Me.mnuInsert)
        Me.MenuItem2.MenuItems.Add(Me.mnuDelete)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem1)
        Me.MenuItem2.MenuItems.Add(Me.mnuEditVehicles)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem8)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem9)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem12)
        Me.MenuItem2.MenuItems.Add(Me.mnuRegister)
        Me.MenuItem2.MenuItems.Add(Me.mnuAbout)
        Me.MenuItem2.Text = "Menu"
        '
        'mnuInsert
        '
        Me.mnuInsert.Text = "Insert Entry"
        '
        'mnuDelete
        '
        Me.mnuDelete.Text = "Delete Entry"
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = "-"
        '
        'mnuEditVehicles
        '
        Me.mnuEditVehicles.Text = "Edit Vehicles"
        '
        'MenuItem8
        '
        Me.MenuItem8.Text = "-"
        '
        'MenuItem9
        '
        Me.MenuItem9.MenuItems.Add(Me.mnuMaintenance)
        Me.MenuItem9.MenuItems.Add(Me.mnuFuelEconomy)
        Me.MenuItem9.MenuItems.Add(Me.mnuCostOfOwnership)
        Me.MenuItem9.MenuItems.Add(Me.MenuItem15)
        Me.MenuItem9.MenuItems.Add(Me.mnuAvailableEvents)
        Me.MenuItem9.Text = "Reports"
        '
        'mnuMaintenance
        '
        Me.mnuMaintenance.Text = "Maintenance"
        '
        'mnuFuelEconomy
        '
        Me.mnuFuelEconomy.Text = "Fuel Economy"
        '
        'mnuCostOfOwnership
        '
        Me.mnuCostOfOwnership.Text = "Cost of Ownership"
        '
        'MenuItem15
        '
        Me.MenuItem15.Text = "-"
        '
        'mnuAvailableEvents
        '
        Me.mnuAvailableEvents.Text = "Available Events"
        '
        'MenuItem12
        '
        Me.MenuItem12.Text = "-"
        '
        'mnuRegister
        '
        Me.mnuRegister.Text = "Register"
        '
        'mnuAbout
        '
        Me.mnuAbout.Text = "About"
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.txtEventDataID)
        Me.pnlMain.Controls.Add(Me.lblThisEntry)
        Me.pnlMain.Controls.Add(Me.Label9)
        Me.pnlMain.Controls.Add(Me.mcEventDate)
        Me.pnlMain.Controls.Add(Me.txtPrice)
        Me.pnlMain.Controls.Add(Me.Label5)
        Me.pnlMain.Controls.Add(Me.cboEvent)
        Me.pnlMain.Controls.Add(Me.Label4)
        Me.pnlMain.Controls.Add(Me.cboVehicle)
        Me.pnlMain.Controls.Add(Me.txtGallons)
        Me.pnlMain.Controls.Add(Me.Label3)
        Me.pnlMain.Controls.Add(Me.txtMiles)
        Me.pnlMain.Controls.Add(Me.Label2)
        Me.pnlMain.Controls.Add(Me.Label1)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(240, 202)
        '
        'txtEventDataID
        '
        Me.txtEventDataID.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.txtEventDataID.Location = New System.Drawing.Point(158, 166)
        Me.txtEventDataID.Name = "txtEventDataID"
        Me.txtEventDataID.Size = New System.Drawing.Size(79, 18)
        Me.txtEventDataID.TabIndex = 11
        Me.txtEventDataID.Visible = False
        '
        'lblThisEntry
        '
        Me.lblThisEntry.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.lblThisEntry.ForeColor = System.Drawing.SystemColors.MenuText
        Me.lblThisEntry.Location = New System.Drawing.Point(3, 187)
        Me.lblThisEntry.Name = "lblThisEntry"
        Me.lblThisEntry.Size = New System.Drawing.Size(234, 12)
        Me.lblThisEntry.Text = "This Entry: 0.00 MPG"
        Me.lblThisEntry.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.Label9.Location = New System.Drawing.Point(158, 115)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(79, 69)
        Me.Label9.Text = "Enter miles and gallons of gas between tank fillups."
        '
        'mcEventDate
        '
        Me.mcEventDate.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.mcEventDate.Location = New System.Drawing.Point(3, 47)
        Me.mcEventDate.MaxSelectionCount = 1
        Me.mcEventDate.MinDate = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.mcEventDate.Name = "mcEventDate"
        Me.mcEventDate.Size = New System.Drawing.Size(149, 140)
        Me.mcEventDate.TabIndex = 2
        '
        'txtPrice
        '
        Me.txtPrice.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtPrice.Location = New System.Drawing.Point(187, 91)
        Me.txtPrice.Name = "txtPrice"
        Me.txtPrice.Size = New System.Drawing.Size(50, 21)
        Me.txtPrice.TabIndex = 5
        Me.txtPrice.Text = "0.00"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.Label5.Location = New System.Drawing.Point(150, 91)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 20)
        Me.Label5.Text = "$"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cboEvent
        '
        Me.cboEvent.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.cboEvent.Location = New System.Drawing.Point(71, 25)
        Me.cboEvent.Name = "cboEvent"
        Me.cboEvent.Size = New System.Drawing.Size(166, 20)
        Me.cboEvent.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.Label4.Location = New System.Drawing.Point(3, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(62, 20)
        Me.Label4.Text = "Event"
        '
        'cboVehicle
        '
        Me.cboVehicle.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.cboVehicle.Location = New System.Drawing.Point(71, 3)
        Me.cboVehicle.Name = "cboVehicle"
        Me.cboVehicle.Size = New System.Drawing.Size(166, 20)
        Me.cboVehicle.TabIndex = 0
        '
        'txtGallons
        '
        Me.txtGallons.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtGallons.Location = New System.Drawing.Point(187, 68)
        Me.txtGallons.Name = "txtGallons"
        Me.txtGallons.Size = New System.Drawing.Size(50, 21)
        Me.txtGallons.TabIndex = 4
        Me.txtGallons.Text = "0.00"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.Label3.Location = New System.Drawing.Point(150, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 20)
        Me.Label3.Text = "Gal."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtMiles
        '
        Me.txtMiles.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtMiles.Location = New System.Drawing.Point(187, 46)
        Me.txtMiles.Name = "txtMiles"
        Me.txtMiles.Size = New System.Drawing.Size(50, 21)
        Me.txtMiles.TabIndex = 3
        Me.txtMiles.Text = "0.00"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.Label2.Location = New System.Drawing.Point(150, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 20)
        Me.Label2.Text = "Miles"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.Label1.Location = New System.Drawing.Point(3, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 20)
        Me.Label1.Text = "Vehicle"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lvwEvents)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 202)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(240, 66)
        '
        'lvwEvents
        '
        Me.lvwEvents.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvwEvents.Location = New System.Drawing.Point(0, 0)
        Me.lvwEvents.Name = "lvwEvents"
        Me.lvwEvents.Size = New System.Drawing.Size(240, 66)
        Me.lvwEvents.TabIndex = 0
        Me.lvwEvents.View = System.Windows.Forms.View.Details
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlMain)
        Me.Menu = Me.mainMenu1
        Me.Name = "frmMain"
        Me.pnlMain.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents mnuSave As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEditVehicles As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRegister As System.Windows.Forms.MenuItem
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents txtGallons As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtMiles As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboVehicle As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFuelEconomy As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMaintenance As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents cboEvent As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents mnuAvailableEvents As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents txtPrice As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents mnuCostOfOwnership As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents mcEventDate As System.Windows.Forms.MonthCalendar
    Friend WithEvents lblThisEntry As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lvwEvents As System.Windows.Forms.ListView
    Friend WithEvents mnuDelete As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuInsert As System.Windows.Forms.MenuItem
    Friend WithEvents txtEventDataID As System.Windows.Forms.TextBox

End Class
