''' <summary>
''' Lists vehicles and events from a local SQL Server Compact database in two combo boxes. It shows
''' the fuel entries for the chosen pair in a list view, where they can be edited, added, deleted
''' and saved. Each combo item ends with its record ID, padded by 100 spaces and wrapped in
''' brackets, and handlers that need an ID recover it by taking the rightmost characters of the
''' combo text and stripping the brackets. subLoadDataToForm fills the combos, subLoadEventData
''' fills the list and resets the inputs, and subSaveEventData writes the list back row by row, so
''' the save and delete menus reload the list afterwards. The list's last, zero-width column holds
''' each row's intEventDataID, while txtEventDataID holds the ID of the row being edited, with "0"
''' marking a new row.
''' </summary>
Public Class frmMain

    Public Sub subLoadDataToForm()

        On Error GoTo Err_Handler

        Dim rsrData As IDataReader
        Dim cmCommand As Data.SqlServerCe.SqlCeCommand
        Dim strCurrentVehicle As String
        Dim strCurrentEvent As String

        ' Remembers the current combo text so the choice can be put back after the Items.Clear
        ' calls below empty both combos.
        strCurrentVehicle = ""
        strCurrentEvent = ""
        If cboVehicle.Text <> "" Then strCurrentVehicle = cboVehicle.Text
        If cboEvent.Text <> "" Then strCurrentEvent = cboEvent.Text

        sqlCE.Open()
        cmCommand = sqlCE.CreateCommand
        rsrData = Nothing

        ' Each item reads like "2005 Ford Focus" followed by 100 spaces and "[7]". The ID is at
        ' most 10 digits, so Right(text, 100) in the handlers holds only padding and the bracketed
        ' ID, and Trim then yields "[7]".
        strSQL = "SELECT " & _
                "convert(nvarchar(4), intYear) + ' ' + vchBrand + ' ' + vchModel + Space(100) + " & _
                       "'[' + convert(nvarchar(10), intVehicleID) + ']' " & _
                 "FROM tblVehicle " & _
                 "ORDER BY intYear, vchBrand, vchModel "
        cboVehicle.Items.Clear()
        cmCommand.CommandText = strSQL
        rsrData = cmCommand.ExecuteResultSet(Data.SqlServerCe.ResultSetOptions.Scrollable)
        While rsrData.Read
            cboVehicle.Items.Add(rsrData(0).ToString)
        End While
        rsrData.Close() : rsrData.Dispose()

        ' Events use the same padding and bracketed ID, so the same parsing works on both combos.
        strSQL = "SELECT " & _
                    "vchName + Space(100) + '[' + convert(nvarchar(10), intEventID) + ']' " & _
                "FROM tblEvent " & _
                "ORDER BY vchName "
        cboEvent.Items.Clear()
        cmCommand.CommandText = strSQL
        rsrData = cmCommand.ExecuteResultSet(Data.SqlServerCe.ResultSetOptions.Scrollable)
        While rsrData.Read
            cboEvent.Items.Add(rsrData(0).ToString)
        End While
        rsrData.Close() : rsrData.Dispose()

        sqlCE.Close()

        ' Restores the text captured at the start; it is skipped when nothing was chosen, so an
        ' empty combo stays empty.
        If strCurrentVehicle <> "" Then cboVehicle.Text = strCurrentVehicle
        If strCurrentEvent <> "" Then cboEvent.Text = strCurrentEvent

        Exit Sub
Err_Handler:
        MsgBox("Error:" & vbLf & Err.Description)
    End Sub

    ''' <summary>
    ''' Callers pass the trimmed "[id]" pieces of the combo texts. The brackets are removed here and
    ''' the rest is converted with CInt, so text that is not a whole number raises an error that the
    ''' handler reports.
    ''' </summary>
    Public Sub subLoadEventData(ByVal strVehicle As String, ByVal strEvent As String)

        On Error GoTo Err_Handler

        Dim intWidth As Integer
        Dim i As Integer
        Dim rsrData As IDataReader
        Dim cmCommand As Data.SqlServerCe.SqlCeCommand
        Dim lviAdd As ListViewItem

        strVehicle = Replace(strVehicle, "[", "")
        strVehicle = Replace(strVehicle, "]", "")
        strEvent = Replace(strEvent, "[", "")
        strEvent = Replace(strEvent, "]", "")

        sqlCE.Open()
        cmCommand = sqlCE.CreateCommand
        rsrData = Nothing
        ' Style 111 turns the timestamp into yyyy/mm/dd text, the same shape subSaveEventData
        ' writes into new rows, and CDate reads both back later.
        strSQL = "SELECT " & _
                    "convert(nvarchar(10), dtmTimeStamp, 111) as [Date], " & _
                    "fltMiles as [Miles], " & _
                    "fltGallons as [Gallons], " & _
                    "mnyPaid as [Price], " & _
                    "intEventDataID " & _
                 "FROM tblEventData " & _
                 "WHERE intVehicleID = @intVehicleID AND intEventID = @intEventID " & _
                 "ORDER BY dtmTimeStamp DESC"
        ' The input boxes, date and hidden ID are reset before querying, so a later save starts as
        ' a new entry ("0") rather than editing a row of the previous vehicle or event.
        mcEventDate.SelectionStart = Now()
        txtMiles.Text = "0.00"
        txtGallons.Text = "0.00"
        txtPrice.Text = "0.00"
        txtEventDataID.Text = "0"
        lvwEvents.Items.Clear()
        ' Columns are rebuilt from the first row's field names, so a query with no rows leaves the
        ' list without any columns.
        lvwEvents.Columns.Clear()
        cmCommand.CommandText = strSQL
        cmCommand.Parameters.Add("@intVehicleID", SqlDbType.Int).Value = CInt(strVehicle)
        cmCommand.Parameters.Add("@intEventID", SqlDbType.Int).Value = CInt(strEvent)
        rsrData = cmCommand.ExecuteResultSet(Data.SqlServerCe.ResultSetOptions.Scrollable)
        While rsrData.Read
            If lvwEvents.Columns.Count = 0 Then
                For i = 0 To rsrData.FieldCount - 1
                    ' Widths go by position: Date 80, Miles 50, Gallons 55, Price 40, and the last
                    ' field, intEventDataID, 0, so the ID stays in the row but is hidden. The Else
                    ' branch only sizes fields beyond these five, giving each an equal share of
                    ' the list width with a 25-pixel minimum.
                    If i = rsrData.FieldCount - 1 Then
                        intWidth = 0
                    ElseIf i = 0 Then
                        intWidth = 80
                    ElseIf i = 1 Then
                        intWidth = 50
                    ElseIf i = 2 Then
                        intWidth = 55
                    ElseIf i = 3 Then
                        intWidth = 40
                    Else
                        intWidth = lvwEvents.Width / (rsrData.FieldCount - 1)
                        If intWidth < 25 Then intWidth = 25
                    End If
                    lvwEvents.Columns.Add(rsrData.GetName(i), intWidth, HorizontalAlignment.Left)
                Next
            End If

            lviAdd = New ListViewItem
            lviAdd.Text = rsrData(0).ToString
            For i = 1 To rsrData.FieldCount - 1
                ' Every numeric field, the ID included, gets two decimals and group separators, so
                ' an ID of 12 is stored as "12.00". subSaveEventData compares this text with
                ' txtEventDataID and reads it back with CInt.
                If IsNumeric(rsrData(i).ToString) Then
                    lviAdd.SubItems.Add(Format(CDbl(rsrData(i).ToString), "#,##0.00"))
                Else
                    lviAdd.SubItems.Add(rsrData(i).ToString)
                End If
            Next
            lvwEvents.Items.Add(lviAdd)
            lviAdd = Nothing
        End While

        rsrData.Close() : rsrData.Dispose()
        sqlCE.Close()

        Exit Sub
Err_Handler:
        MsgBox("Error:" & vbLf & Err.Description)
        ' Closes the connection here as well, because the error may have been raised while it was
        ' open.
        sqlCE.Close()
    End Sub

    ''' <summary>
    ''' Applies the input boxes to the list view, then writes every list row to tblEventData under
    ''' the vehicle and event now selected. A row whose ID is found in the table is updated and any
    ''' other row is inserted. Nothing is saved unless a vehicle, an event and a date are present,
    ''' and each missing one gets its own message.
    ''' </summary>
    Public Sub subSaveEventData()

        On Error GoTo Err_Handler

        Dim intEventDataID As Integer
        Dim blnFound As Boolean
        Dim dblMiles As Double
        Dim dblGallons As Double
        Dim dblPrice As Double
        Dim dtmDate As Date
        Dim intCount As Integer
        Dim intVehicle As Integer
        Dim intEvent As Integer
        Dim lviAdd As ListViewItem
        Dim blnResult As Boolean
        Dim intRows As Integer

        blnFound = False
        If cboVehicle.Text <> "" Then
            If cboEvent.Text <> "" Then

                If mcEventDate.SelectionStart.ToString <> "" Then

                    ' Assigning to an Integer converts the stripped text implicitly: "…   [7]"
                    ' becomes "[7]", then "7", then 7.
                    intVehicle = Replace(Replace(Trim(Microsoft.VisualBasic.Right(cboVehicle.Text, 100)), "[", ""), "]", "")
                    intEvent = Replace(Replace(Trim(Microsoft.VisualBasic.Right(cboEvent.Text, 100)), "[", ""), "]", "")
                    ' Finds the row being edited by matching the hidden ID column against
                    ' txtEventDataID. lvwEvents_SelectedIndexChanged copies that box from the same
                    ' column, so both hold the same "12.00"-style text.
                    For intCount = 0 To lvwEvents.Items.Count - 1
                        If lvwEvents.Items(intCount).SubItems(4).Text = txtEventDataID.Text Then
                            blnFound = True
                            lvwEvents.Items(intCount).Text = Format(mcEventDate.SelectionStart, "yyyy/MM/dd")
                            lvwEvents.Items(intCount).SubItems(1).Text = txtMiles.Text
                            lvwEvents.Items(intCount).SubItems(2).Text = txtGallons.Text
                            lvwEvents.Items(intCount).SubItems(3).Text = txtPrice.Text
                            lvwEvents.Items(intCount).SubItems(4).Text = txtEventDataID.Text
                        End If
                    Next
                    ' With no match, the entry is appended as a new row with ID "0", which the
                    ' loop below inserts when the count query finds no record with that ID.
                    If blnFound = False Then
                        txtEventDataID.Text = "0"
                        lviAdd = New ListViewItem
                        lviAdd.Text = Format(mcEventDate.SelectionStart, "yyyy/MM/dd")
                        lviAdd.SubItems.Add(txtMiles.Text)
                        lviAdd.SubItems.Add(txtGallons.Text)
                        lviAdd.SubItems.Add(txtPrice.Text)
                        lviAdd.SubItems.Add(txtEventDataID.Text)
                        lvwEvents.Items.Add(lviAdd)
                        lviAdd = Nothing
                    End If

                    ' Every row in the list is written back, not only the edited one, and each is
                    ' stamped with the vehicle and event currently chosen in the combos.
                    For intCount = 0 To lvwEvents.Items.Count - 1
                        dtmDate = CDate(lvwEvents.Items(intCount).Text)
                        dblMiles = CDbl(lvwEvents.Items(intCount).SubItems(1).Text)
                        dblGallons = CDbl(lvwEvents.Items(intCount).SubItems(2).Text)
                        dblPrice = CDbl(lvwEvents.Items(intCount).SubItems(3).Text)
                        intEventDataID = CInt(lvwEvents.Items(intCount).SubItems(4).Text)
                        ' The count of records with this ID picks the statement: above zero gives
                        ' UPDATE, anything else INSERT.
                        If funExecuteQuerySQLCount("SELECT COUNT(intEventDataID) FROM tblEventData WHERE intEventDataID = " & intEventDataID.ToString) > 0 Then
                            blnResult = funExecuteSQL("UPDATE tblEventData SET intVehicleID=" & intVehicle.ToString & ", intEventID=" & intEvent.ToString & ", dtmTimeStamp='" & dtmDate.ToString & "', fltMiles=" & dblMiles.ToString & ", fltGallons=" & dblGallons.ToString & ", mnyPaid=" & dblPrice.ToString & " WHERE inteventdataID=" & intEventDataID.ToString, intRows)
                        Else
                            blnResult = funExecuteSQL("INSERT INTO tblEventData (intVehicleID, intEventID, dtmTimeStamp, fltMiles, fltGallons, mnyPaid) VALUES (" & intVehicle.ToString & ", " & intEvent.ToString & ", '" & dtmDate.ToString & "', " & dblMiles.ToString & ", " & dblGallons.ToString & ", " & dblPrice.ToString & ")", intRows)
                        End If
                    Next
                Else
                    MsgBox("Save cancelled. Please select a date", MsgBoxStyle.Critical)
                End If
            Else
                MsgBox("Save cancelled. Please select an event", MsgBoxStyle.Critical)
            End If
        Else
            MsgBox("Save cancelled. Please select a vehicle", MsgBoxStyle.Critical)
        End If

        Exit Sub
Err_Handler: MsgBox("Error:" & vbLf & Err.Description)
    End Sub

    ''' <summary>
    ''' Runs on every activation, including the explicit OnActivated calls after the edit and
    ''' registration dialogs, so the combos pick up changes made there.
    ''' </summary>
    Private Sub frmMain_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Cursor.Current = Cursors.WaitCursor
        subInitSecurity()
        subLoadDataToForm()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Cursor.Current = Cursors.WaitCursor
        ' Uses the executing assembly's name as the window title.
        Me.Text = Reflection.Assembly.GetExecutingAssembly.GetName.Name
        subInitSecurity()
        subLoadDataToForm()
        ' An empty vehicle combo after loading means tblVehicle returned no rows, so the user is
        ' pointed to the vehicle editor.
        If cboVehicle.Items.Count = 0 Then
            MsgBox("There are no vehicles in the database. Please enter your vehicle(s) to be able to record their maintenance and fuel economy." & vbCr & "To enter vehicles, please go to Menu > Edit Vehicles", MsgBoxStyle.MsgBoxHelp)
        End If
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub mnuEditVehicles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditVehicles.Click
        frmEditVehicles.ShowDialog()
        ' Raising Activated reruns security setup and the combo reload once the dialog has closed.
        OnActivated(EventArgs.Empty)
    End Sub

    Private Sub mnuAvailableEvents_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAvailableEvents.Click
        ' Passes vehicle 0 here, whereas the other report menus pass the selected vehicle's ID, or
        ' 0 when none is chosen.
        frmReports.subLoadReport("Available Events", 0)
        frmReports.ShowDialog()
    End Sub

    Private Sub mnuSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSave.Click
        Cursor.Current = Cursors.WaitCursor
        subSaveEventData()
        ' Reloading after the save replaces the list with database rows, so rows just inserted
        ' show their real IDs instead of "0", and a second save updates them rather than inserting
        ' again.
        subLoadEventData(Trim(Microsoft.VisualBasic.Right(cboVehicle.Text, 100)), Trim(Microsoft.VisualBasic.Right(cboEvent.Text, 100)))
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub cboEvent_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEvent.SelectedIndexChanged
        Cursor.Current = Cursors.WaitCursor
        ' Both selections are needed because subLoadEventData converts both IDs; with either one
        ' missing, the list is only emptied.
        If (cboVehicle.Text <> "") And (cboEvent.Text <> "") Then
            subLoadEventData(Trim(Microsoft.VisualBasic.Right(cboVehicle.Text, 100)), Trim(Microsoft.VisualBasic.Right(cboEvent.Text, 100)))
            txtMiles.Text = "0.00"
            txtGallons.Text = "0.00"
            txtPrice.Text = "0.00"
        Else
            lvwEvents.Items.Clear()
            txtMiles.Text = "0.00"
            txtGallons.Text = "0.00"
            txtPrice.Text = "0.00"
        End If
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Mirrors the event combo handler, so changing either selection reloads the entries for the
    ''' pair.
    ''' </summary>
    Private Sub cboVehicle_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboVehicle.SelectedIndexChanged
        Cursor.Current = Cursors.WaitCursor
        If (cboVehicle.Text <> "") And (cboEvent.Text <> "") Then
            subLoadEventData(Trim(Microsoft.VisualBasic.Right(cboVehicle.Text, 100)), Trim(Microsoft.VisualBasic.Right(cboEvent.Text, 100)))
            txtMiles.Text = "0.00"
            txtGallons.Text = "0.00"
            txtPrice.Text = "0.00"
        Else
            lvwEvents.Items.Clear()
            txtMiles.Text = "0.00"
            txtGallons.Text = "0.00"
            txtPrice.Text = "0.00"
        End If
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Normalises the box when it loses focus: empty text becomes 0, numeric text is reformatted
    ''' ("1234.5" becomes "1,234.50"), and anything else becomes "0.00".
    ''' </summary>
    Private Sub txtMiles_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiles.LostFocus
        If txtMiles.Text = "" Then txtMiles.Text = "0"
        If IsNumeric(txtMiles.Text) Then
            txtMiles.Text = Format(CDbl(txtMiles.Text), "#,##0.00")
        Else
            txtMiles.Text = "0.00"
        End If
    End Sub

    Private Sub txtMiles_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiles.TextChanged
        ' Recomputes the per-entry MPG label as miles divided by gallons whenever both are
        ' numeric. Writing "0.00" into a non-numeric box raises TextChanged again, and that second
        ' pass finds numeric text.
        If IsNumeric(txtMiles.Text) And IsNumeric(txtGallons.Text) Then
            lblThisEntry.Text = "This Entry: " & Format(CDbl(txtMiles.Text) / CDbl(txtGallons.Text), "#,##0.00") & " MPG"
        ElseIf IsNumeric(txtMiles.Text) = False Then
            txtMiles.Text = "0.00"
        End If
    End Sub

    Private Sub txtGallons_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGallons.LostFocus
        If txtGallons.Text = "" Then txtGallons.Text = "0"
        If IsNumeric(txtGallons.Text) Then
            txtGallons.Text = Format(CDbl(txtGallons.Text), "#,##0.00")
        Else
            txtGallons.Text = "0.00"
        End If
    End Sub

    Private Sub txtGallons_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGallons.TextChanged
        If IsNumeric(txtMiles.Text) And IsNumeric(txtGallons.Text) Then
            lblThisEntry.Text = "This Entry: " & Format(CDbl(txtMiles.Text) / CDbl(txtGallons.Text), "#,##0.00") & " MPG"
        ElseIf IsNumeric(txtGallons.Text) = False Then
            txtGallons.Text = "0.00"
        End If
    End Sub

    Private Sub txtPrice_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPrice.LostFocus
        If txtPrice.Text = "" Then txtPrice.Text = "0"
        If IsNumeric(txtPrice.Text) Then
            txtPrice.Text = Format(CDbl(txtPrice.Text), "#,##0.00")
        Else
            txtPrice.Text = "0.00"
        End If
    End Sub

    ''' <summary>
    ''' Price plays no part in the MPG figure; this handler repeats the calculation and only guards
    ''' the price box itself.
    ''' </summary>
    Private Sub txtPrice_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPrice.TextChanged
        If IsNumeric(txtMiles.Text) And IsNumeric(txtGallons.Text) Then
            lblThisEntry.Text = "This Entry: " & Format(CDbl(txtMiles.Text) / CDbl(txtGallons.Text), "#,##0.00") & " MPG"
        ElseIf IsNumeric(txtPrice.Text) = False Then
            txtPrice.Text = "0.00"
        End If
    End Sub

    ''' <summary>
    ''' Clearing the combos and setting the hidden ID to "0" means the next save, once a vehicle and
    ''' event are chosen again, appends a new row instead of editing the selected one.
    ''' </summary>
    Private Sub mnuInsert_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuInsert.Click

        On Error GoTo Err_Handler

        cboVehicle.Text = ""
        cboEvent.Text = ""
        txtMiles.Text = "0.00"
        txtGallons.Text = "0.00"
        txtPrice.Text = "0.00"
        txtEventDataID.Text = "0"

        Exit Sub
Err_Handler:
        MsgBox("Error:" & vbLf & Err.Description)
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDelete.Click

        On Error GoTo Err_Handler

        Dim intEventDataID As Integer
        Dim blnResult As Boolean
        Dim strEvent As String
        Dim strVehicle As String
        Dim intRows As Integer

        ' A selected row is required because the ID to delete comes from txtEventDataID, which is
        ' filled when a row is selected.
        If (lvwEvents.Items.Count > 0) And (lvwEvents.SelectedIndices.Count > 0) Then
            intEventDataID = CInt(txtEventDataID.Text)
            strEvent = cboEvent.Text
            strVehicle = cboVehicle.Text
            If MsgBox("This action will remove the current record. Continue with delete?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                Cursor.Current = Cursors.WaitCursor
                blnResult = funExecuteSQL("DELETE FROM tblEventData WHERE intEventDataID=" & intEventDataID.ToString, intRows)
                ' Puts back the combo texts copied before the prompt, then rebuilds the list for
                ' the same vehicle and event.
                cboEvent.Text = strEvent
                cboVehicle.Text = strVehicle
                subLoadEventData(Trim(Microsoft.VisualBasic.Right(cboVehicle.Text, 100)), Trim(Microsoft.VisualBasic.Right(cboEvent.Text, 100)))
                Cursor.Current = Cursors.Default
            End If
        End If
        Exit Sub
Err_Handler:
        MsgBox("Error:" & vbLf & Err.Description)
    End Sub

    Private Sub lvwEvents_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvwEvents.SelectedIndexChanged
        If (lvwEvents.Items.Count > 0) And (lvwEvents.SelectedIndices.Count > 0) Then
            ' Copies the first selected row into the inputs. Column 0 is parsed as a date, columns
            ' 1 to 3 are reformatted with two decimals, and the hidden ID is copied as text.
            mcEventDate.SelectionStart = CDate(lvwEvents.Items(lvwEvents.SelectedIndices(0)).Text)
            txtMiles.Text = Format(CDbl(lvwEvents.Items(lvwEvents.SelectedIndices(0)).SubItems(1).Text), "#,##0.00")
            txtGallons.Text = Format(CDbl(lvwEvents.Items(lvwEvents.SelectedIndices(0)).SubItems(2).Text), "#,##0.00")
            txtPrice.Text = Format(CDbl(lvwEvents.Items(lvwEvents.SelectedIndices(0)).SubItems(3).Text), "#,##0.00")
            txtEventDataID.Text = lvwEvents.Items(lvwEvents.SelectedIndices(0)).SubItems(4).Text
        End If
    End Sub

    Private Sub mnuMaintenance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMaintenance.Click
        On Error GoTo Err_Handler

        Dim intVehicle As Integer
        Dim strVehicle As String

        If cboVehicle.Text = "" Then
            intVehicle = 0
        Else
            ' Takes the last 10 characters, which trim to the bracketed ID, and Mid then drops the
            ' first and last character: "[7]" has length 3, so Mid("[7]", 2, 1) gives "7".
            strVehicle = Trim(Microsoft.VisualBasic.Right(cboVehicle.Text, 10))
            intVehicle = CInt(Mid(strVehicle, 2, Len(strVehicle) - 2))
        End If
        frmReports.subLoadReport("Maintenance", intVehicle)
        frmReports.ShowDialog()
        Exit Sub
Err_Handler:
        MsgBox("Error:" & vbLf & Err.Description)
    End Sub

    Private Sub mnuFuelEconomy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFuelEconomy.Click
        On Error GoTo Err_Handler

        Dim intVehicle As Integer
        Dim strVehicle As String

        If cboVehicle.Text = "" Then
            intVehicle = 0
        Else
            ' Same ID parsing as the maintenance report, giving 0 when no vehicle is chosen.
            strVehicle = Trim(Microsoft.VisualBasic.Right(cboVehicle.Text, 10))
            intVehicle = CInt(Mid(strVehicle, 2, Len(strVehicle) - 2))
        End If
        frmReports.subLoadReport("Fuel Economy", intVehicle)
        frmReports.ShowDialog()
        Exit Sub
Err_Handler:
        MsgBox("Error:" & vbLf & Err.Description)
    End Sub

    Private Sub mnuCostOfOwnership_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCostOfOwnership.Click
        On Error GoTo Err_Handler

        Dim intVehicle As Integer
        Dim strVehicle As String

        If cboVehicle.Text = "" Then
            intVehicle = 0
        Else
            ' Same ID parsing as the maintenance report, giving 0 when no vehicle is chosen.
            strVehicle = Trim(Microsoft.VisualBasic.Right(cboVehicle.Text, 10))
            intVehicle = CInt(Mid(strVehicle, 2, Len(strVehicle) - 2))
        End If
        frmReports.subLoadReport("Cost of Ownership", intVehicle)
        frmReports.ShowDialog()
        Exit Sub
Err_Handler:
        MsgBox("Error:" & vbLf & Err.Description)
    End Sub

    Private Sub mnuRegister_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRegister.Click
        frmRegistration.ShowDialog()
        ' Raises Activated after the registration dialog, so security setup and the combos are
        ' refreshed.
        OnActivated(EventArgs.Empty)
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        frmAbout.ShowDialog()
    End Sub
End Class
