<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegistration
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
        Me.mainMenu1 = New System.Windows.Forms.MainMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.pnlRegistration = New System.Windows.Forms.Panel()
        Me.lblTrialDaysLeft = New System.Windows.Forms.Label()
        Me.lblTrialDaysLeftTitle = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtRegistrationCode = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnlRegistration.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.MenuItem1)
        Me.mainMenu1.MenuItems.Add(Me.MenuItem2)
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = "Register Now"
        '
        'MenuItem2
        '
        Me.MenuItem2.Text = "Exit"
        '
        'pnlRegistration
        '
        Me.pnlRegistration.Controls.Add(Me.lblTrialDaysLeft)
        Me.pnlRegistration.Controls.Add(Me.lblTrialDaysLeftTitle)
        Me.pnlRegistration.Controls.Add(Me.lblName)
        Me.pnlRegistration.Controls.Add(Me.Label7)
        Me.pnlRegistration.Controls.Add(Me.Label1)
        Me.pnlRegistration.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlRegistration.Location = New System.Drawing.Point(0, 0)
        Me.pnlRegistration.Name = "pnlRegistration"
        Me.pnlRegistration.Size = New System.Drawing.Size(240, 115)
        '
        'lblTrialDaysLeft
        '
        Me.lblTrialDaysLeft.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.lblTrialDaysLeft.Location = New System.Drawing.Point(58, 46)
        Me.lblTrialDaysLeft.Name = "lblTrialDaysLeft"
        Me.lblTrialDaysLeft.Size = New System.Drawing.Size(181, 66)
        '
        'lblTrialDaysLeftTitle
        '
        Me.lblTrialDaysLeftTitle.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.lblTrialDaysLeftTitle.Location = New System.Drawing.Point(2, 47)
        Me.lblTrialDaysLeftTitle.Name = "lblTrialDaysLeftTitle"
        Me.lblTrialDaysLeftTitle.Size = New System.Drawing.Size(50, 20)
        Me.lblTrialDaysLeftTitle.Text = "Trial:"
        '
        'lblName
        '
        Me.lblName.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.lblName.Location = New System.Drawing.Point(59, 20)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(181, 20)
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Menu
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.Label7.ForeColor = System.Drawing.SystemColors.MenuText
        Me.Label7.Location = New System.Drawing.Point(0, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(240, 20)
        Me.Label7.Text = "Owner Information"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.Label1.Location = New System.Drawing.Point(3, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 20)
        Me.Label1.Text = "Name:"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txtRegistrationCode)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 115)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(240, 56)
        '
        'txtRegistrationCode
        '
        Me.txtRegistrationCode.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txtRegistrationCode.Location = New System.Drawing.Point(59, 20)
        Me.txtRegistrationCode.Name = "txtRegistrationCode"
        Me.txtRegistrationCode.Size = New System.Drawing.Size(181, 19)
        Me.txtRegistrationCode.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Menu
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.Label2.ForeColor = System.Drawing.SystemColors.MenuText
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(240, 20)
        Me.Label2.Text = "Registration Code"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.Label3.Location = New System.Drawing.Point(3, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 20)
        Me.Label3.Text = "Code:"
        '
        'frmRegistration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlRegistration)
        Me.Menu = Me.mainMenu1
        Me.Name = "frmRegistration"
        Me.Text = "Registration Form"
        Me.pnlRegistration.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlRegistration As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtRegistrationCode As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblTrialDaysLeft As System.Windows.Forms.Label
    Friend WithEvents lblTrialDaysLeftTitle As System.Windows.Forms.Label
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
End Class
