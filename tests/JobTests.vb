' One test for each job of the program, run through its own forms as a user runs them.
Module JobTests

    Public Sub Start()
        Program(
            Sub()
                With Forms.frmMain
                    Assert(.Text = "CarMaintenanceAndFuelEfficiency", "title: " & .Text)
                    Assert(.pnlMain.Enabled, "main panel enabled in the trial")
                    Assert(.cboVehicle.Items.Count = 0, "no vehicles")
                    Assert(.cboEvent.Items.Count = 9, "events: " & .cboEvent.Items.Count)
                    Assert(Trim(.cboEvent.Items(8).ToString()) = "[Gas Top Off]" & Space(100) & "[1]", "event item: " & .cboEvent.Items(8).ToString())
                End With
                Assert(Messages.Single().Contains("Menu > Edit Vehicles"), "help message: " & String.Join("|", Messages))
            End Sub)
    End Sub

End Module
