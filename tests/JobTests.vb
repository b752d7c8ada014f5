' One test for each job of the program, run through its own forms as a user runs them.
Module JobTests

    ''' <summary>
    ''' Checks the state of a first run on an empty database. The runner gives each test a fresh
    ''' database built from CMAFE.sql and a Mono registry of its own, so nothing carries over from
    ''' earlier runs.
    ''' </summary>
    Public Sub Start()
        Program(
            Sub()
                With Forms.frmMain
                    Assert(.Text = "CarMaintenanceAndFuelEfficiency", "title: " & .Text)
                    Assert(.pnlMain.Enabled, "main panel enabled in the trial")
                    Assert(.cboVehicle.Items.Count = 0, "no vehicles")
                    ' A fresh database holds nine events. RuleTests checks the same count directly
                    ' on tblEvent.
                    Assert(.cboEvent.Items.Count = 9, "events: " & .cboEvent.Items.Count)
                    ' Each list item is the label, then Space(100), then the bracketed ID, so only
                    ' the label shows in the box. Trim strips only the outer ends, so the padding
                    ' between them stays. Pick matches on the same label-plus-padding form.
                    Assert(Trim(.cboEvent.Items(8).ToString()) = "[Gas Top Off]" & Space(100) & "[1]", "event item: " & .cboEvent.Items(8).ToString())
                End With
                ' Single requires that exactly one message box appeared during start-up: the help
                ' text pointing to Edit Vehicles.
                Assert(Messages.Single().Contains("Menu > Edit Vehicles"), "help message: " & String.Join("|", Messages))
                ' The registry starts empty for this test, so a non-empty Run value must have been
                ' written during this start.
                Assert(funGetRegistryKey("SOFTWARE\ObbeVik\CarMaintenanceAndFuelEfficiency", "Run") <> "", "trial start recorded")
            End Sub)
    End Sub

    ''' <summary>
    ''' Adds, edits and deletes one vehicle through the Edit Vehicles dialog, and checks the main
    ''' window's list each time the dialog closes.
    ''' </summary>
    Public Sub EditVehicles()
        Program(
            Sub()
                AddVehicle("2005", "Ford", "Focus")
                ' The first vehicle in a fresh tblVehicle is listed with ID 1 after its padding.
                Assert(Forms.frmMain.cboVehicle.Items.Cast(Of Object).Single().ToString() = "2005 Ford Focus" & Space(100) & "[1]", "added vehicle listed on return")

                ' A change is saved by answering Yes when the dialog closes.
                Modal(Of frmEditVehicles)(AddressOf Forms.frmMain.mnuEditVehicles.PerformClick,
                    Sub()
                        With Forms.frmEditVehicles
                            Assert(.lvwVehicles.Items.Count = 1 AndAlso .lvwVehicles.Items(0).SubItems(1).Text = "Ford", "vehicle listed in the dialog")
                            ' Selecting the row loads its values into the fields, which is what
                            ' the Insert check below must clear.
                            .lvwVehicles.Items(0).Selected = True
                            .mnuInsert.PerformClick()
                            Assert(.txtBrand.Text = "" AndAlso .txtVehicleID.Text = "0", "Insert Empty Entry clears the fields")
                            ' Deselecting and selecting again reloads vehicle 1 into the fields.
                            ' The model typed next therefore edits that vehicle, not the empty
                            ' entry Insert made. The Single check on return confirms no second
                            ' vehicle was added.
                            .lvwVehicles.Items(0).Selected = False
                            .lvwVehicles.Items(0).Selected = True
                            .txtModel.Text = "Fiesta"
                        End With
                        ' This answer is queued inside the steps, before Modal closes the dialog.
                        ' The runner's timer then uses it for the save prompt raised on closing.
                        Answers.Enqueue(DialogResult.Yes)
                    End Sub)
                ' The runner records each box's text when it answers, so the last message is the
                ' prompt shown on closing.
                Assert(Messages.Last() = "Do you want to save?", "closing asks: " & Messages.Last())
                Assert(Forms.frmMain.cboVehicle.Items.Cast(Of Object).Single().ToString().StartsWith("2005 Ford Fiesta "), "changed vehicle listed on return")

                ' Giving the vehicle an entry means the delete below must also remove its rows
                ' from tblEventData.
                AddEntry("2005 Ford Fiesta", "Oil Change", #12/1/2026#, "1000", "0", "40")
                Modal(Of frmEditVehicles)(AddressOf Forms.frmMain.mnuEditVehicles.PerformClick,
                    Sub()
                        With Forms.frmEditVehicles
                            .lvwVehicles.Items(0).Selected = True
                            ' The answers are used in order. This Yes confirms the delete raised
                            ' by mnuDelete, and the No queued after it declines the save prompt on
                            ' closing.
                            Answers.Enqueue(DialogResult.Yes)
                            .mnuDelete.PerformClick()
                            Assert(.lvwVehicles.Items.Count = 0, "vehicle gone from the dialog")
                        End With
                        Answers.Enqueue(DialogResult.No)
                    End Sub)
                Assert(Forms.frmMain.cboVehicle.Items.Count = 0, "vehicle gone from the main list")
                ' Reads the table directly rather than through a form, so a row left behind would
                ' show even if no list displayed it.
                Assert(funExecuteQuerySQLCount("SELECT COUNT(*) FROM tblEventData") = 0, "its entries deleted")
            End Sub)
    End Sub

    ''' <summary>
    ''' Works the entry form on the main window: a failed event pick, field formatting, the
    ''' per-entry MPG, then insert, update, clear and delete of one entry.
    ''' </summary>
    Public Sub Entries()
        Program(
            Sub()
                AddVehicle("2005", "Ford", "Focus")
                With Forms.frmMain
                    ' A vehicle typed, not picked, has no ID: its error leaves the database usable.
                    .cboVehicle.Text = "Ford"
                    ' The error box is raised by picking the event while the vehicle is only typed
                    ' text.
                    Pick(.cboEvent, "Oil Change")
                    Assert(Messages.Last().StartsWith("Error:"), Messages.Last())
                    Pick(.cboVehicle, "2005 Ford Focus")
                    Pick(.cboEvent, "[Gas Top Off]")
                    .mcEventDate.SelectionStart = #12/1/2026#
                    ' TypeInto focuses the field, sets its text and moves focus to the parent.
                    ' Leaving the field is what triggers the two-decimal formatting checked below.
                    TypeInto(.txtMiles, "1234.5")
                    TypeInto(.txtGallons, "10")
                    TypeInto(.txtPrice, "35")
                    Assert(.txtMiles.Text = "1,234.50" AndAlso .txtGallons.Text = "10.00" AndAlso .txtPrice.Text = "35.00", "fields formatted on leaving them")
                    ' 123.45 MPG is 1234.5 miles over 10 gallons, so this label uses this entry's
                    ' own figures.
                    Assert(.lblThisEntry.Text = "This Entry: 123.45 MPG", .lblThisEntry.Text)
                    .mnuSave.PerformClick()
                    Assert(.lvwEvents.Items.Count = 1, "new entry listed")
                    ' The date column shows the picked day as yyyy/MM/dd, and money and miles keep
                    ' the formatting applied on leaving the fields.
                    Assert(.lvwEvents.Items(0).Text = "2026/12/01" AndAlso .lvwEvents.Items(0).SubItems(1).Text = "1,234.50" AndAlso .lvwEvents.Items(0).SubItems(3).Text = "35.00", "entry as saved")

                    ' With the entry selected, Save updates it rather than inserting, so the list
                    ' still holds one row, now showing 300 miles.
                    .lvwEvents.Items(0).Selected = True
                    TypeInto(.txtMiles, "300")
                    .mnuSave.PerformClick()
                    Assert(.lvwEvents.Items.Count = 1 AndAlso .lvwEvents.Items(0).SubItems(1).Text = "300.00", "selected entry updated")

                    ' Insert clears the vehicle as well, so both lists must be picked again before
                    ' the delete below can act on the entry.
                    .mnuInsert.PerformClick()
                    Assert(.cboVehicle.Text = "" AndAlso .txtMiles.Text = "0.00", "Insert Entry clears the fields")

                    Pick(.cboVehicle, "2005 Ford Focus")
                    Pick(.cboEvent, "[Gas Top Off]")
                    .lvwEvents.Items(0).Selected = True
                    ' Yes answers the delete confirmation that mnuDelete raises.
                    Answers.Enqueue(DialogResult.Yes)
                    .mnuDelete.PerformClick()
                    Assert(.lvwEvents.Items.Count = 0, "deleted entry gone from the list")
                    Assert(funExecuteQuerySQLCount("SELECT COUNT(*) FROM tblEventData") = 0, "deleted entry gone from the table")
                End With
                ' Counts error boxes over the whole run: only the typed-vehicle step may have
                ' produced one.
                Assert(Messages.Where(Function(m) m.StartsWith("Error:")).Count() = 1, String.Join("|", Messages))
            End Sub)
    End Sub

    ''' <summary>
    ''' Three entries over two vehicles feed every report. The reports are read first for one picked
    ''' vehicle, then for all vehicles once Insert clears the pick, and then after a failed report.
    ''' </summary>
    Public Sub Reports()
        Program(
            Sub()
                AddVehicle("2005", "Ford", "Focus")
                AddVehicle("2010", "Honda", "Civic")
                AddEntry("2005 Ford Focus", "[Gas Top Off]", #12/1/2026#, "300", "10", "35")
                AddEntry("2005 Ford Focus", "[Gas Top Off]", #2/1/2026#, "250", "10", "30")
                AddEntry("2010 Honda Civic", "Oil Change", #11/3/2025#, "5000", "0", "40")
                With Forms.frmMain
                    Pick(.cboVehicle, "2005 Ford Focus")
                    ' Maintenance lists rows oldest first, as vehicle, event, date and miles.
                    Assert(String.Join(",", Report(.mnuMaintenance)) = "2005 Ford Focus|[Gas Top Off]|2026/02/01|250,2005 Ford Focus|[Gas Top Off]|2026/12/01|300", "Maintenance of one vehicle")
                    ' 27.5 is the mean of 300/10 = 30 and 250/10 = 25 MPG over the Focus's two
                    ' top-offs.
                    Assert(Report(.mnuFuelEconomy).Single() = "2005 Ford Focus|27.5", "Fuel Economy of one vehicle")
                    ' Cost rows carry the amount paid, and the final total row sums them: 30 + 35
                    ' = 65.00.
                    Assert(String.Join(",", Report(.mnuCostOfOwnership)) = "2005 Ford Focus|[Gas Top Off]|2026/02/01|30,2005 Ford Focus|[Gas Top Off]|2026/12/01|35,Total Cost of Ownership|||65.00", "Cost of Ownership of one vehicle")

                    .cboVehicle.Text = "Ford"
                    .mnuMaintenance.PerformClick()
                    Assert(Messages.Last().StartsWith("Error:"), "a typed vehicle gives an error, not a report: " & Messages.Last())

                    .mnuInsert.PerformClick()
                    ' With no vehicle picked, Maintenance covers every vehicle: all three entries.
                    Assert(Report(.mnuMaintenance).Count = 3, "Maintenance of all vehicles")
                    ' The Civic's only entry is an oil change, so it adds no fuel figure and the
                    ' result matches the single-vehicle case.
                    Assert(Report(.mnuFuelEconomy).Single() = "2005 Ford Focus|27.5", "Fuel Economy of all vehicles")
                    ' 105.00 is 30 + 35 + 40 across both vehicles.
                    Assert(Report(.mnuCostOfOwnership).Last() = "Total Cost of Ownership|||105.00", "Cost of Ownership of all vehicles")
                    Dim events As List(Of String) = Report(.mnuAvailableEvents)
                    ' One row per event, each paired with its interval text.
                    Assert(events.Count = 9 AndAlso events.Contains("Oil Change|Every 5,000 miles or 6 months"), "Available Events: " & String.Join(",", events))

                    ' A failed report leaves the database usable for the next one.
                    funExecuteSQL("UPDATE tblEventData SET mnyPaid = NULL WHERE fltMiles = 5000", 0)
                    ' Removing the Civic's amount makes Cost of Ownership show an error box, and
                    ' the report ends with two rows.
                    Assert(Report(.mnuCostOfOwnership).Count = 2 AndAlso Messages.Last().StartsWith("Error:"), "Cost of Ownership with no amount: " & Messages.Last())
                    Assert(Report(.mnuMaintenance).Count = 3, "Maintenance after a failed report")
                End With
            End Sub)
    End Sub

    Public Sub ReportDetail()
        Program(
            Sub()
                AddVehicle("2005", "Ford", "Focus")
                AddEntry("2005 Ford Focus", "Oil Change", #11/3/2025#, "5000", "0", "40")
                Modal(Of frmReports)(AddressOf Forms.frmMain.mnuCostOfOwnership.PerformClick,
                    Sub()
                        With Forms.frmReports
                            .lvwReport.Items(0).Selected = True
                            ' Modal calls nest: the inner one waits for the detail window while
                            ' frmReports stays open, runs the text check, then closes the detail
                            ' window.
                            Modal(Of frmReportItemDetail)(AddressOf .mnuView.PerformClick,
                                Sub() Assert(Forms.frmReportItemDetail.txtMessage.Text = "Vehicle: 2005 Ford Focus" & vbCrLf & vbCrLf & "Event: Oil Change" & vbCrLf & vbCrLf & "When: 2025/11/03" & vbCrLf & vbCrLf & "$: 40", Forms.frmReportItemDetail.txtMessage.Text))
                            ' The Visible check runs inside the steps, before Modal would close
                            ' the form itself, so it tests Exit alone.
                            .mnuExit.PerformClick()
                            Assert(Not .Visible, "Exit closes the report")
                        End With
                    End Sub)
            End Sub)
    End Sub

    ''' <summary>
    ''' Opens Register in a fresh trial and checks the owner and days shown. A wrong numeric code
    ''' must be refused without disabling the main window.
    ''' </summary>
    Public Sub Registration()
        Program(
            Sub()
                Modal(Of frmRegistration)(AddressOf Forms.frmMain.mnuRegister.PerformClick,
                    Sub()
                        With Forms.frmRegistration
                            ' SystemState.OwnerName returns Environment.UserName, so the owner
                            ' shown is the user running the tests.
                            Assert(.lblName.Text = Environment.UserName, "owner: " & .lblName.Text)
                            ' Either count passes, since the trial start was recorded only moments
                            ' before.
                            Assert(.lblTrialDaysLeft.Text = "59 Days left" OrElse .lblTrialDaysLeft.Text = "60 Days left", .lblTrialDaysLeft.Text)
                            .txtRegistrationCode.Text = "12345"
                            .MenuItem1.PerformClick()
                            Assert(Messages.Last() = "Registration code is invalid.", Messages.Last())
                        End With
                    End Sub)
                Assert(Forms.frmMain.pnlMain.Enabled, "still enabled in the trial")
            End Sub)
    End Sub

    Public Sub About()
        Program(
            Sub()
                Modal(Of frmAbout)(AddressOf Forms.frmMain.mnuAbout.PerformClick,
                    Sub()
                        With Forms.frmAbout
                            Assert(.PictureBox1.Image IsNot Nothing, "picture")
                            Assert(.lblAppName.Text = "CarMaintenanceAndFuelEfficiency v1.0.0.0", .lblAppName.Text)
                            Assert(.lblCopy.Text = "© " & Year(Now) & " ObbeVik, Inc.", .lblCopy.Text)
                            Assert(.lblRegistration.Text.StartsWith("CarMaintenanceAndFuelEfficiency: Unregistered."), .lblRegistration.Text)
                            .MenuItem1.PerformClick()
                            Assert(Not .Visible, "Close closes it")
                        End With
                    End Sub)
            End Sub)
    End Sub

End Module
