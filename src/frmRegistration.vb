' Shows the device owner's name and either registered status or remaining trial days; the first
' menu item submits the entered code and the second closes the form.
Imports Microsoft.WindowsMobile.Status
Public Class frmRegistration

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        subRegisterSoftware(txtRegistrationCode.Text)
    End Sub

    Private Sub frmRegistration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblName.Text = SystemState.OwnerName

        If funIsRegistered() = True Then
            lblTrialDaysLeftTitle.Text = ""
            lblTrialDaysLeft.Text = "Registered"
            txtRegistrationCode.Enabled = False
        Else
            ' Reads the Run value under a registry key named after frmMain's assembly and decrypts
            ' it into the trial start date.
            Dim RunDate As Date = funDecrypt(funGetRegistryKey("SOFTWARE\ObbeVik\" & My.Forms.frmMain.GetType().Assembly.GetName().Name, "Run"), keyEncryptionKey)

            ' The trial lasts 60 days from RunDate: starting 10 days ago gives 50 days left, while
            ' 60 or more days gives Expired.
            If DateDiff(DateInterval.Day, Now, DateAdd(DateInterval.Day, 60, RunDate)) > 0 Then
                lblTrialDaysLeft.Text = Format(DateDiff(DateInterval.Day, Now, DateAdd(DateInterval.Day, 60, RunDate)), "#0 Days left")
            Else
                lblTrialDaysLeft.ForeColor = System.Drawing.Color.Red
                lblTrialDaysLeft.Text = "Expired! Please register to continue using."
            End If
        End If
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Me.Close()
    End Sub

    Private Sub txtRegistrationCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRegistrationCode.TextChanged
        ' Appending "0" lets an empty box pass, and any non-numeric entry clears the box.
        If IsNumeric(Trim(txtRegistrationCode.Text) & "0") = False Then
            txtRegistrationCode.Text = ""
        End If
    End Sub

End Class
