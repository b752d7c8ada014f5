''' <summary>
''' Maintains vehicle records (year, brand and model) stored in tblVehicle through the shared SQL
''' Server CE connection sqlCE. Loading fills the list view from the table, and a hidden fourth
''' column carries each vehicle's ID. Selecting a row copies its values into the edit controls.
''' Saving first writes the edit controls into the list, either changing the matching row or
''' appending one with ID 0. It then writes every list row back to the table, updating rows whose ID
''' exists there and inserting the rest. Deleting removes the vehicle's rows in tblEventData before
''' the vehicle itself, then reloads the list.
''' </summary>
Public Class frmEditVehicles

#Region "subLoadVehiclesToListView - Sub: Load Vehicle Data to ListView"
    ''' <summary>
    ''' Rebuilds the list from the table and resets the edit controls to a blank entry with ID "0".
    ''' Columns are created from the reader's field names only when a first row is read. An empty
    ''' table therefore leaves the list with no columns, which is why subSaveVehicles adds them
    ''' itself when the list is empty.
    ''' </summary>
    Sub subLoadVehiclesToListView()
        On Error GoTo myError

        Dim intWidth As Integer, i As Integer
        Dim myReader As IDataReader
        Dim myCMD As SqlServerCe.SqlCeCommand
        myReader = Nothing
        Dim myitem As ListViewItem

        sqlCE.Open()
        myCMD = sqlCE.CreateCommand

        strSQL = "SELECT intYear as [Year], vchBrand as [Brand], vchModel as [Model], intVehicleID FROM tblVehicle " & _
            "ORDER BY intYear, vchBrand, vchModel "
        cboYear.Text = ""
        txtBrand.Text = ""
        txtModel.Text = ""
        txtVehicleID.Text = "0"

        lvwVehicles.Items.Clear()
        lvwVehicles.Columns.Clear()

        myCMD.CommandText = strSQL
        myReader = myCMD.ExecuteResultSet(SqlServerCe.ResultSetOptions.Scrollable)

        Do While myReader.Read = True
            ' The last field, intVehicleID, gets width 0 so it stays hidden. The other columns
            ' share the list width; for example, a width of 240 with 4 fields gives 240/3 = 80,
            ' the first column gets 80 - 20 = 60, and no column is narrower than 25.
            If lvwVehicles.Columns.Count = 0 Then 'I want to add the columns my self
                For i = 0 To myReader.FieldCount - 1
                    If i = myReader.FieldCount - 1 Then
                        intWidth = 0
                    ElseIf i = 0 Then
                        intWidth = (lvwVehicles.Width / (myReader.FieldCount - 1)) - 20
                        If intWidth < 25 Then intWidth = 25
                    Else
                        intWidth = (lvwVehicles.Width / (myReader.FieldCount - 1))
                        If intWidth < 25 Then intWidth = 25
                    End If
                    lvwVehicles.Columns.Add(myReader.GetName(i), intWidth, HorizontalAlignment.Left)
                Next i
            End If
            myitem = New ListViewItem
            ' Year becomes the item text and the remaining fields become SubItems(1) to
            ' SubItems(3): Brand, Model and ID. Saving and selecting both rely on these indexes.
            myitem.Text = myReader.Item(0).ToString

            For i = 1 To myReader.FieldCount - 1
                myitem.SubItems.Add(myReader.Item(i).ToString)
            Next i

            lvwVehicles.Items.Add(myitem)
            myitem = Nothing
        Loop

        myReader.Close()
        myReader.Dispose()
        sqlCE.Close()
        Exit Sub

myError:
        MsgBox("Error:" & vbLf & Err.Description)
    End Sub
#End Region

#Region "subSaveVehicles - Sub: Save Data from ListView"
    ''' <summary>
    ''' Validates the edit controls, merges them into the list, then pushes the whole list to
    ''' tblVehicle. Callers check whether brand and model were cleared to tell a completed save from
    ''' a cancelled one.
    ''' </summary>
    Sub subSaveVehicles()
        On Error GoTo myError
        Dim m As Integer, n As Integer, intRows As Integer
        Dim intVehicleID As Integer, intYear As Integer
        Dim strBrand As String, strModel As String, blnExists As Boolean
        Dim blnOutput As Boolean
        Dim myitem As ListViewItem

        blnExists = False

        'data validation
        If cboYear.Text = "" Then
            MsgBox("Save cancelled. Please select a vehicle year", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If txtBrand.Text = "" Then
            MsgBox("Save cancelled. Please enter a vehicle brand", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If txtModel.Text = "" Then
            MsgBox("Save cancelled. Please enter a vehicle model.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' Every row whose hidden ID equals the edit ID receives the edited values, so an edit made
        ' after selecting a row changes that row in place.
        For m = 0 To lvwVehicles.Items.Count - 1
            If lvwVehicles.Items(m).SubItems(3).Text = txtVehicleID.Text Then
                blnExists = True
                lvwVehicles.Items(m).Text = cboYear.Text
                lvwVehicles.Items(m).SubItems(1).Text = txtBrand.Text
                lvwVehicles.Items(m).SubItems(2).Text = txtModel.Text
                lvwVehicles.Items(m).SubItems(3).Text = txtVehicleID.Text

            End If
        Next

        ' With no matching row, the entry is appended with ID "0". The four columns are added
        ' first if the list is empty, because a load from an empty table builds none.
        If blnExists = False Then
            If lvwVehicles.Items.Count = 0 Then
                lvwVehicles.Columns.Add("Year", 75, HorizontalAlignment.Left)
                lvwVehicles.Columns.Add("Brand", 75, HorizontalAlignment.Left)
                lvwVehicles.Columns.Add("Model", 75, HorizontalAlignment.Left)
                lvwVehicles.Columns.Add("intVehicleID", 0, HorizontalAlignment.Left)
            End If

            txtVehicleID.Text = "0"
            myitem = New ListViewItem
            myitem.Text = cboYear.Text
            myitem.SubItems.Add(txtBrand.Text)
            myitem.SubItems.Add(txtModel.Text)
            myitem.SubItems.Add(txtVehicleID.Text)
            lvwVehicles.Items.Add(myitem)
            myitem = Nothing
        End If

        ' All rows are written, not only the edited one. An ID already in the table leads to an
        ' UPDATE; any other ID, such as the 0 of a new row, leads to an INSERT, and the new row's
        ' ID is not put back into the list. Single quotes are doubled inside the SQL string
        ' literals. CInt on non-numeric text raises an error and sends control to myError.
        For n = 0 To lvwVehicles.Items.Count - 1
            intYear = CInt(lvwVehicles.Items(n).Text)
            strBrand = lvwVehicles.Items(n).SubItems(1).Text
            strModel = lvwVehicles.Items(n).SubItems(2).Text
            intVehicleID = CInt(lvwVehicles.Items(n).SubItems(3).Text)

            'Update the record in the table.
            If funExecuteQuerySQLCount("SELECT COUNT(intVehicleID) FROM tblVehicle WHERE intVehicleID = " & intVehicleID.ToString) > 0 Then
                blnOutput = funExecuteSQL("UPDATE tblVehicle " & _
                    "SET intYear=" & intYear.ToString & ", vchBrand='" & Replace(strBrand, "'", "''") & "', vchModel='" & Replace(strModel, "'", "''") & "' " & _
                    "WHERE intVehicleID=" & intVehicleID.ToString, intRows)
            Else
                blnOutput = funExecuteSQL("INSERT INTO tblVehicle (intYear, vchBrand, vchModel) " & _
                    "VALUES (" & intYear.ToString & ", '" & Replace(strBrand, "'", "''") & "', " & "'" & Replace(strModel, "'", "''") & "')", intRows)
            End If

        Next n
        ' Clearing brand and model marks the save as complete; mnuSave_Click reloads only in that
        ' case.
        cboYear.Text = Year(Now)
        txtBrand.Text = ""
        txtModel.Text = ""
        txtVehicleID.Text = "0"

        Exit Sub
myError:
        MsgBox("Error:" & vbLf & Err.Description)
    End Sub
#End Region

#Region "Form Events"
    ''' <summary>
    ''' The list reloads on activation only while brand and model are both empty, so text typed
    ''' before switching away is not cleared.
    ''' </summary>
    Private Sub frmEditVehicles_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If txtBrand.Text = "" And txtModel.Text = "" Then
            Cursor.Current = Cursors.WaitCursor
            subLoadVehiclesToListView()
            Cursor.Current = Cursors.Default
        End If
    End Sub

    Private Sub frmEditVehicles_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' Saving on close goes through the same validation, so blank fields cancel the save with a
        ' message.
        If MsgBox("Do you want to save?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            Cursor.Current = Cursors.WaitCursor
            subSaveVehicles()
            Cursor.Current = Cursors.Default
        End If
    End Sub

    Private Sub frmEditVehicles_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo myError
        Dim i As Integer
        Cursor.Current = Cursors.WaitCursor

        'Load the year cbo
        For i = Year(Now) + 2 To 1900 Step -1
            cboYear.Items.Add(i.ToString)
        Next
        cboYear.Text = Year(Now).ToString

        'Load the existing verhicles into the listview
        subLoadVehiclesToListView()

        Cursor.Current = Cursors.Default
        Exit Sub
myError:
        MsgBox("Error:" & vbLf & Err.Description)
    End Sub
#End Region

#Region "Menu Events"
    Private Sub mnuSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSave.Click
        Cursor.Current = Cursors.WaitCursor
        subSaveVehicles()
        ' The reload picks up IDs for newly inserted rows, so a later save updates those rows
        ' instead of inserting them again. A save cancelled with a brand or model typed is not
        ' reloaded, so that typing stays.
        If txtBrand.Text = "" And txtModel.Text = "" Then subLoadVehiclesToListView()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub mnuInsert_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuInsert.Click
        On Error GoTo myError
        ' Resetting the ID to "0" means the next save matches no loaded row and appends a new
        ' vehicle.
        txtVehicleID.Text = "0"
        cboYear.Text = Year(Now)
        txtBrand.Text = ""
        txtModel.Text = ""
        Exit Sub
myError:
        MsgBox("Error:" & vbLf & Err.Description)
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        On Error GoTo myError
        Dim intRows As Integer
        Dim blnOutput As Boolean

        ' The ID to delete comes from txtVehicleID, which the selection handler fills from the
        ' hidden column. Event data is deleted before the vehicle row, and the reload then resets
        ' the edit controls.
        If lvwVehicles.Items.Count > 0 And lvwVehicles.SelectedIndices.Count > 0 Then
            Dim intVehicleID As Integer = CInt(txtVehicleID.Text)
            If MsgBox("This action will remove all records entered for this vehicle. Continue with delete?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                Cursor.Current = Cursors.WaitCursor
                blnOutput = funExecuteSQL("DELETE FROM tblEventData WHERE intVehicleID=" & intVehicleID.ToString, intRows)
                blnOutput = funExecuteSQL("DELETE FROM tblVehicle WHERE intVehicleID=" & intVehicleID.ToString, intRows)
                subLoadVehiclesToListView()
                Cursor.Current = Cursors.Default
            End If
        End If

        Exit Sub
myError:
        MsgBox("Error:" & vbLf & Err.Description)
    End Sub
#End Region

#Region "ListView Events"
    ''' <summary>
    ''' Copies the first selected row into the edit controls, including its hidden ID, so that the
    ''' next save updates that row.
    ''' </summary>
    Private Sub lvwVehicles_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwVehicles.SelectedIndexChanged
        If lvwVehicles.Items.Count > 0 And lvwVehicles.SelectedIndices.Count > 0 Then
            cboYear.Text = lvwVehicles.Items(lvwVehicles.SelectedIndices(0)).Text
            txtBrand.Text = lvwVehicles.Items(lvwVehicles.SelectedIndices(0)).SubItems(1).Text
            txtModel.Text = lvwVehicles.Items(lvwVehicles.SelectedIndices(0)).SubItems(2).Text
            txtVehicleID.Text = lvwVehicles.Items(lvwVehicles.SelectedIndices(0)).SubItems(3).Text
        End If
    End Sub

#End Region

#Region "Text Box Events"
    ''' <summary>
    ''' Trims the brand, removes single and double quotes, and turns square brackets into
    ''' parentheses. The model box gets the same treatment when it loses focus.
    ''' </summary>
    Private Sub txtBrand_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBrand.LostFocus
        txtBrand.Text = Trim(txtBrand.Text)
        txtBrand.Text = Replace(txtBrand.Text, "'", "")
        txtBrand.Text = Replace(txtBrand.Text, """", "")
        txtBrand.Text = Replace(txtBrand.Text, "[", "(")
        txtBrand.Text = Replace(txtBrand.Text, "]", ")")
    End Sub

    Private Sub txtModel_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtModel.LostFocus
        txtModel.Text = Trim(txtModel.Text)
        txtModel.Text = Replace(txtModel.Text, "'", "")
        txtModel.Text = Replace(txtModel.Text, """", "")
        txtModel.Text = Replace(txtModel.Text, "[", "(")
        txtModel.Text = Replace(txtModel.Text, "]", ")")
    End Sub
#End Region

End Class
