Public Class frmAbout
    Private Sub About_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblAppName.Text = Me.GetType().Assembly.GetName().Name & " v" & Me.GetType().Assembly.GetName().Version.ToString
        lblCopy.Text = "© " & Year(Now) & " ObbeVik, Inc."


        ' Registered copies show the device owner name; otherwise the status is set in two steps
        ' below.
        If funIsRegistered() = True Then
            lblRegistration.Text = Me.GetType().Assembly.GetName().Name & " registered to " & Microsoft.WindowsMobile.Status.SystemState.OwnerName
        Else
            lblRegistration.ForeColor = Drawing.Color.RoyalBlue
            lblRegistration.Text = Me.GetType().Assembly.GetName().Name & ": Unregistered."
            lblRegistration.Text += vbLf & "To register this copy you must go to Menu/Register and enter the Registration Code that will be provided upon purchase of a license."
            ' An ended trial replaces the blue unregistered text entirely with red expired text,
            ' so this check must stay after those assignments.
            If funIsTrialPeriodActive() = False Then
                lblRegistration.ForeColor = Drawing.Color.Red
                lblRegistration.Text = Me.GetType().Assembly.GetName().Name & ": Expired."

                lblRegistration.Text += vbLf & "This Trial has Expired! Please register to continue using. To register this copy you must go to Menu/Register and enter the Registration Code that will be provided upon purchase of a license."
            End If
        End If
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Me.Close()
    End Sub
End Class
