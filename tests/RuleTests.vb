' The rules, branches and error paths that the jobs rest on.
Module RuleTests

    ''' <summary>
    ''' Save must refuse each missing field, on the main window and in Edit Vehicles, and no refused
    ''' save may write a row.
    ''' </summary>
    Public Sub SaveRefusedWithoutVehicleEventYearBrandOrModel()
        Program(
            Sub()
                With Forms.frmMain
                    ' With nothing picked, the vehicle is the first field checked.
                    .mnuSave.PerformClick()
                    Assert(Messages.Last() = "Save cancelled. Please select a vehicle", Messages.Last())
                End With

                AddVehicle("2005", "Ford", "Focus")
                With Forms.frmMain
                    .mnuInsert.PerformClick()
                    ' Once a vehicle is picked, the missing event is the next refusal.
                    Pick(.cboVehicle, "2005 Ford Focus")
                    .mnuSave.PerformClick()
                    Assert(Messages.Last() = "Save cancelled. Please select an event", Messages.Last())
                End With

                Modal(Of frmEditVehicles)(AddressOf Forms.frmMain.mnuEditVehicles.PerformClick,
                    Sub()
                        With Forms.frmEditVehicles
                            ' Each pass starts an empty entry, fills brand and model, then blanks
                            ' one control. Save is therefore refused once per control, and the
                            ' refusals are read back in pass order below.
                            For Each blank As Control In New Control() {.cboYear, .txtBrand, .txtModel}
                                .mnuInsert.PerformClick()
                                .txtBrand.Text = "Honda"
                                .txtModel.Text = "Civic"
                                blank.Text = ""
                                .mnuSave.PerformClick()
                            Next
                        End With
                        Answers.Enqueue(DialogResult.No)
                    End Sub)
                ' The last message is the save prompt on closing, answered No, so the three before
                ' it are the refusals for year, brand and model.
                Assert(String.Join("|", Messages.Skip(Messages.Count - 4).Take(3)) = "Save cancelled. Please select a vehicle year|Save cancelled. Please enter a vehicle brand|Save cancelled. Please enter a vehicle model.", String.Join("|", Messages))
                ' The one vehicle is AddVehicle's, so none of the refused saves added a vehicle or
                ' an entry.
                Assert(funExecuteQuerySQLCount("SELECT COUNT(*) FROM tblVehicle") = 1 AndAlso funExecuteQuerySQLCount("SELECT COUNT(*) FROM tblEventData") = 0, "nothing saved")
            End Sub)
    End Sub

    ''' <summary>
    ''' A brand and model typed with an apostrophe, double quotes, square brackets and outer spaces
    ''' are listed without the quotes. The brackets become parentheses and the spaces are trimmed.
    ''' </summary>
    Public Sub BrandAndModelLoseQuotesAndBrackets()
        Program(
            Sub()
                Modal(Of frmEditVehicles)(AddressOf Forms.frmMain.mnuEditVehicles.PerformClick,
                    Sub()
                        With Forms.frmEditVehicles
                            .cboYear.Text = "2012"
                            TypeInto(.txtBrand, " Mc'Laren ")
                            TypeInto(.txtModel, "MP4 ""12C"" [Spider]")
                            .mnuSave.PerformClick()
                        End With
                        Answers.Enqueue(DialogResult.No)
                    End Sub)
                Assert(Forms.frmMain.cboVehicle.Items(0).ToString().StartsWith("2012 McLaren MP4 12C (Spider) "), Forms.frmMain.cboVehicle.Items(0).ToString())
            End Sub)
    End Sub

    ''' <summary>
    ''' Fuel economy is the mean of each top-off's own MPG: 300/10 = 30 and 100/5 = 20 give 25.
    ''' Counting the oil change's 1000 miles over 1 gallon would change that result.
    ''' </summary>
    Public Sub FuelEconomyAveragesEachTopOffOnly()
        Program(
            Sub()
                AddVehicle("2005", "Ford", "Focus")
                AddEntry("2005 Ford Focus", "[Gas Top Off]", #12/1/2026#, "300", "10", "0")
                AddEntry("2005 Ford Focus", "[Gas Top Off]", #12/5/2026#, "100", "5", "0")
                AddEntry("2005 Ford Focus", "Oil Change", #12/6/2026#, "1000", "1", "0")
                Assert(Report(Forms.frmMain.mnuFuelEconomy).Single() = "2005 Ford Focus|25", "mean of 30 and 20 MPG, oil change left out")
            End Sub)
    End Sub

    ''' <summary>
    ''' Entries are added out of order across two years. Newest-first on the main window and
    ''' oldest-first in Maintenance only hold if dates sort as dates. SqlDialect stores DATETIME
    ''' literals as yyyy-MM-dd HH:mm:ss, which sorts by date.
    ''' </summary>
    Public Sub EntriesListNewestFirstAcrossMonthsAndYears()
        Program(
            Sub()
                AddVehicle("2005", "Ford", "Focus")
                AddEntry("2005 Ford Focus", "Oil Change", #2/1/2026#, "2", "0", "0")
                AddEntry("2005 Ford Focus", "Oil Change", #11/3/2025#, "1", "0", "0")
                AddEntry("2005 Ford Focus", "Oil Change", #12/1/2026#, "3", "0", "0")
                Assert(String.Join(",", Forms.frmMain.lvwEvents.Items.Cast(Of ListViewItem).Select(Function(row) row.Text)) = "2026/12/01,2026/02/01,2025/11/03", "newest first on the main window")
                Assert(String.Join(",", Report(Forms.frmMain.mnuMaintenance).Select(Function(row) row.Split("|"c)(2))) = "2025/11/03,2026/02/01,2026/12/01", "oldest first in Maintenance")
            End Sub)
    End Sub

    ''' <summary>
    ''' View with no report row selected must give an error box whose text starts with Error: and a
    ''' line feed, and must open no detail window.
    ''' </summary>
    Public Sub ViewWithNoRowSelectedShowsError()
        Program(
            Sub()
                Modal(Of frmReports)(AddressOf Forms.frmMain.mnuAvailableEvents.PerformClick,
                    Sub()
                        Forms.frmReports.mnuView.PerformClick()
                        Assert(Messages.Last().StartsWith("Error:" & vbLf), Messages.Last())
                        ' Reading the default instance creates it if needed, so Visible is false
                        ' unless View showed the form.
                        Assert(Not Forms.frmReportItemDetail.Visible, "no Details window")
                    End Sub)
            End Sub)
    End Sub

    ''' <summary>
    ''' Empty and non-numeric codes each get their own message. Typing that is not numeric is
    ''' cleared as it is entered.
    ''' </summary>
    Public Sub RegistrationCodeEmptyOrNotNumeric()
        Program(
            Sub()
                Modal(Of frmRegistration)(AddressOf Forms.frmMain.mnuRegister.PerformClick,
                    Sub()
                        With Forms.frmRegistration
                            .MenuItem1.PerformClick()
                            Assert(Messages.Last() = "Registration code cannot be empty!", Messages.Last())
                            .txtRegistrationCode.Text = "12a"
                            ' Setting Text runs the form's change handling at once, which empties
                            ' a value containing a letter.
                            Assert(.txtRegistrationCode.Text = "", "non-numeric typing cleared")
                            ' A single space stays in the box but fails the numeric check on
                            ' submit, giving the second message.
                            .txtRegistrationCode.Text = " "
                            .MenuItem1.PerformClick()
                            Assert(Messages.Last() = "Registration code has to be a numeric value!", Messages.Last())
                        End With
                    End Sub)
            End Sub)
    End Sub

    ''' <summary>
    ''' Backdating the recorded first run expires the trial. Register then shows it, the main panel
    ''' is disabled on return, and About reports it in red.
    ''' </summary>
    Public Sub TrialOver60DaysOldIsExpired()
        Program(
            Sub()
                Assert(Forms.frmMain.pnlMain.Enabled, "enabled in the trial")
                ' The first run, recorded 61 days ago as modSecurity records it.
                subUpdateRegistryKeyValue("SOFTWARE\ObbeVik\CarMaintenanceAndFuelEfficiency", "Run", funEncrypt(Format(Now.AddDays(-61), "yyyy/MM/dd HH:mm:ss"), keyEncryptionKey))
                Modal(Of frmRegistration)(AddressOf Forms.frmMain.mnuRegister.PerformClick,
                    Sub() Assert(Forms.frmRegistration.lblTrialDaysLeft.Text = "Expired! Please register to continue using.", Forms.frmRegistration.lblTrialDaysLeft.Text))
                ' The expiry reaches the main panel by the time Register returns.
                Assert(Not Forms.frmMain.pnlMain.Enabled, "main panel disabled on return from Register")
                Modal(Of frmAbout)(AddressOf Forms.frmMain.mnuAbout.PerformClick,
                    Sub()
                        Assert(Forms.frmAbout.lblRegistration.Text.StartsWith("CarMaintenanceAndFuelEfficiency: Expired."), Forms.frmAbout.lblRegistration.Text)
                        Assert(Forms.frmAbout.lblRegistration.ForeColor = Drawing.Color.Red, "shown in red")
                    End Sub)
            End Sub)
    End Sub

    ''' <summary>
    ''' Checks the result layout of funExecuteQuerySQL. Also checks that a failing statement, count
    ''' or query each report failure and leave later statements working.
    ''' </summary>
    Public Sub QueriesKeepEveryRowAndFailedStatementsLeaveTheDatabaseUsable()
        Program(
            Sub()
                Dim rows As Integer
                Dim rs(,) As Object = Nothing
                ' rows counts the nine data rows, while rs also carries a header row.
                Assert(funExecuteQuerySQL("SELECT vchName, intEventID FROM tblEvent ORDER BY intEventID", rows, rs) AndAlso rows = 9, "query of every event")
                ' rs is indexed by row, then column, with row 0 holding the column names. The
                ' ninth event therefore sits at row 9, and its ID is 9.
                Assert(rs(0, 0).ToString() = "vchName" AndAlso rs(1, 0).ToString() = "[Gas Top Off]" AndAlso rs(9, 0).ToString() = "Wiper Blades" AndAlso CInt(rs(9, 1)) = 9, "header and every row kept")

                ' A vehicle with only a year fails a constraint, and funExecuteSQL returns False
                ' instead of throwing.
                Assert(Not funExecuteSQL("INSERT INTO tblVehicle (intYear) VALUES (2005)", rows), "statement failing a constraint")
                Assert(funExecuteQuerySQLCount("SELECT COUNT(*) FROM tblEvent") = 9, "usable after a failed statement")
                ' A count against a missing table comes back as 0 rather than an exception.
                Assert(funExecuteQuerySQLCount("SELECT COUNT(*) FROM tblNone") = 0, "failed count")
                Assert(funExecuteSQL("DELETE FROM tblVehicle", rows), "usable after a failed count")
                ' A query against a missing table returns False.
                Assert(Not funExecuteQuerySQL("SELECT * FROM tblNone", rows, rs), "failed query")
                Assert(funExecuteQuerySQLCount("SELECT COUNT(*) FROM tblEvent") = 9, "usable after a failed query")
            End Sub)
    End Sub

    ''' <summary>
    ''' Deleting the selected newest entry and then saving must not bring back its 2-mile row.
    ''' </summary>
    Public Sub DeletedEntryNotWrittenBackBySave()
        Program(
            Sub()
                AddVehicle("2005", "Ford", "Focus")
                AddEntry("2005 Ford Focus", "Oil Change", #11/3/2025#, "1", "0", "0")
                AddEntry("2005 Ford Focus", "Oil Change", #12/1/2026#, "2", "0", "0")
                With Forms.frmMain
                    ' The main list is newest first, so row 0 is the 2-mile entry.
                    .lvwEvents.Items(0).Selected = True
                    Answers.Enqueue(DialogResult.Yes)
                    .mnuDelete.PerformClick()
                    ' The delete confirmation was answered Yes from Answers.
                    Assert(Messages.Last() = "This action will remove the current record. Continue with delete?", Messages.Last())
                    .mnuSave.PerformClick()
                    ' After Save the list holds two rows again, yet tblEventData has no 2-mile
                    ' row, so the save did not write the deleted entry back.
                    Assert(.lvwEvents.Items.Count = 2 AndAlso funExecuteQuerySQLCount("SELECT COUNT(*) FROM tblEventData WHERE fltMiles = 2") = 0, "deleted entry stays deleted")
                End With
            End Sub)
    End Sub

End Module
