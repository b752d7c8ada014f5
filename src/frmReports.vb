' Fills a list view with one of several read-only reports from the local SQL Server Compact
' database and shows the selected row's fields in a detail dialog. subLoadReport picks a query by
' report name and stores it in the shared strSQL. It then opens the shared sqlCE connection and
' turns each result row into a list item, adding a total row for the cost report. The View menu
' reads the selected item back column by column, so it depends on the columns that subLoadReport
' created. The connection is opened and closed within each load, so it must be closed when a load
' starts.
Option Explicit On
Option Strict On

Imports System.Data.SqlServerCe


Public Class frmReports

    ''' <summary>
    ''' strReportName selects the query and becomes the form caption. An intVehicle of 0 means all
    ''' vehicles; any other value limits the rows to that vehicle ID. A name outside the four cases
    ''' leaves strSQL as it was last set, so that earlier query runs instead.
    ''' </summary>
    Sub subLoadReport(ByVal strReportName As String, Optional ByVal intVehicle As Integer = 0)
        On Error GoTo Err_Handler

        Dim dblTotal As Double
        Dim intTotalCol As Integer

        Dim lviTotal As ListViewItem

        Dim intColumn As Integer
        Dim intWidth As Integer

        ' Open raises an error if the shared connection is already open, and control then goes to
        ' Err_Handler; both exit paths close it again.
        sqlCE.Open()

        Dim sqlCEcmd As SqlCeCommand
        sqlCEcmd = sqlCE.CreateCommand

        Dim rs As IDataReader
        rs = Nothing

        Me.Text = strReportName

        Select Case strReportName
            Case "Available Events"
                strSQL = "SELECT vchName as [Event], " & _
                                 "vchRecommended as [Recommended] " & _
                            "FROM tblEvent " & _
                           "ORDER BY vchName "

            Case "Maintenance"

                ' Both branches build the same four columns and the same ordering; the second only
                ' adds the vehicle ID filter. Style 111 turns the timestamp into yyyy/mm/dd text
                ' for the When column, while ordering still uses the real timestamp.
                If intVehicle = 0 Then
                    strSQL = "SELECT" & vbTab & _
                                    "Convert(nvarchar(8), V.intYear) + ' ' + " & _
                                    "V.vchBrand + ' ' + V.vchModel as [Vehicle], " & _
                                "         E.vchName as [Event], " & _
                                "         Convert(nvarchar(10), ED.dtmTimeStamp, 111) as [When], " & _
                                "         ED.fltMiles as [Miles] " & _
                            "FROM tblEventData ED, " & vbTab & vbTab & "tblVehicle V, " & _
                            "     tblEvent E " & _
                          "WHERE ED.intVehicleID = V.intVehicleID AND" & vbTab & vbTab & _
                                "E.intEventID = ED.intEventID " & _
                          "ORDER BY Convert(nvarchar(8), V.intYear) + ' ' + " & _
                                "V.vchBrand + ' ' + V.vchModel, " & _
                              "ED.dtmTimeStamp, " & _
                              "E.vchName "

                Else
                    strSQL = "SELECT" & vbTab & _
                                    "Convert(nvarchar(8), V.intYear) + ' ' + " & _
                                    "V.vchBrand + ' ' + V.vchModel as [Vehicle], " & _
                                "         E.vchName as [Event], " & _
                                "         Convert(nvarchar(10), ED.dtmTimeStamp, 111) as [When], " & _
                                "         ED.fltMiles as [Miles] " & _
                            "FROM tblEventData ED, " & vbTab & vbTab & "tblVehicle V, " & _
                            "     tblEvent E " & _
                          "WHERE ED.intVehicleID = V.intVehicleID AND" & vbTab & vbTab & _
                                "E.intEventID = ED.intEventID AND" & vbTab & vbTab & _
                                "V.intVehicleID = " & intVehicle & " " & _
                          "ORDER BY Convert(nvarchar(8), V.intYear) + ' ' + " & _
                                "V.vchBrand + ' ' + V.vchModel, " & _
                              "ED.dtmTimeStamp, " & _
                              "E.vchName "

                End If

            Case "Fuel Economy"
                ' Averages miles divided by gallons for each vehicle label. Only events whose name
                ' exactly equals the quoted text, brackets included, are counted. Rows are grouped
                ' and ordered by the label built from year, brand and model, so there is one row
                ' per distinct label.
                If intVehicle = 0 Then
                    strSQL = "SELECT" & vbTab & _
                                    "Convert(nvarchar(8), V.intYear) + ' ' + " & _
                                    "V.vchBrand + ' ' + V.vchModel as [Vehicle], " & _
                                "         AVG((ED.fltMiles/ED.fltGallons)) " & _
                                "as [Recorded MPG] " & _
                            "FROM" & vbTab & _
                                "tblEventData ED, " & vbTab & vbTab & "tblVehicle V, " & _
                            "     tblEvent E " & _
                          "WHERE    ED.intVehicleID = V.intVehicleID AND" & vbTab & vbTab & _
                                "E.intEventID = ED.intEventID AND" & vbTab & vbTab & _
                                "E.vchName = '[Gas Top Off]' " & _
                          "GROUP BY Convert(nvarchar(8), V.intYear) + ' ' + " & _
                                "V.vchBrand + ' ' + V.vchModel " & _
                          "ORDER BY Convert(nvarchar(8), V.intYear) + ' ' + " & _
                                "V.vchBrand + ' ' + V.vchModel "

                Else
                    strSQL = "SELECT" & vbTab & _
                                    "Convert(nvarchar(8), V.intYear) + ' ' + " & _
                                    "V.vchBrand + ' ' + V.vchModel as [Vehicle], " & _
                                "         AVG((ED.fltMiles/ED.fltGallons)) " & _
                                "as [Recorded MPG] " & _
                            "FROM" & vbTab & _
                                "tblEventData ED, " & vbTab & vbTab & "tblVehicle V, " & _
                            "     tblEvent E " & _
                          "WHERE    ED.intVehicleID = V.intVehicleID AND" & vbTab & vbTab & _
                                "E.intEventID = ED.intEventID AND" & vbTab & vbTab & _
                                "E.vchName = '[Gas Top Off]' AND" & vbTab & vbTab & _
                                "V.intVehicleID = " & intVehicle & " " & _
                          "GROUP BY Convert(nvarchar(8), V.intYear) + ' ' + " & _
                                "V.vchBrand + ' ' + V.vchModel " & _
                          "ORDER BY Convert(nvarchar(8), V.intYear) + ' ' + " & _
                                "V.vchBrand + ' ' + V.vchModel "

                End If
            Case "Cost of Ownership"
                ' Same shape as the maintenance report, but the last column is the amount paid;
                ' the row loop relies on it being the last column when it sums the total.
                If intVehicle = 0 Then
                    strSQL = "SELECT" & vbTab & _
                                    "Convert(nvarchar(8), V.intYear) + ' ' + " & _
                                    "V.vchBrand + ' ' + V.vchModel as [Vehicle], " & _
                                "         E.vchName as [Event], " & _
                                "         Convert(nvarchar(10), ED.dtmTimeStamp, 111) as [When], " & _
                                "         ED.mnyPaid as [$] " & _
                            "FROM tblEventData ED, " & vbTab & vbTab & "tblVehicle V, " & _
                            "     tblEvent E " & _
                          "WHERE ED.intVehicleID = V.intVehicleID AND" & vbTab & vbTab & _
                                "E.intEventID = ED.intEventID " & _
                          "ORDER BY Convert(nvarchar(8), V.intYear) + ' ' + " & _
                                "V.vchBrand + ' ' + V.vchModel, " & _
                              "ED.dtmTimeStamp, " & _
                              "E.vchName "

                Else
                    strSQL = "SELECT" & vbTab & _
                                    "Convert(nvarchar(8), V.intYear) + ' ' + " & _
                                    "V.vchBrand + ' ' + V.vchModel as [Vehicle], " & _
                                "         E.vchName as [Event], " & _
                                "         Convert(nvarchar(10), ED.dtmTimeStamp, 111) as [When], " & _
                                "         ED.mnyPaid as [$] " & _
                            "FROM tblEventData ED, " & vbTab & vbTab & "tblVehicle V, " & _
                            "     tblEvent E " & _
                          "WHERE ED.intVehicleID = V.intVehicleID AND" & vbTab & vbTab & _
                                "E.intEventID = ED.intEventID AND" & vbTab & vbTab & _
                                "V.intVehicleID = " & intVehicle & " " & _
                          "ORDER BY Convert(nvarchar(8), V.intYear) + ' ' + " & _
                                "V.vchBrand + ' ' + V.vchModel, " & _
                              "ED.dtmTimeStamp, " & _
                              "E.vchName "

                End If
        End Select

        dblTotal = 0

        ' Items and columns are cleared before the query runs, so a failed query leaves an empty
        ' list rather than the previous report.
        lvwReport.Items.Clear()
        lvwReport.Columns.Clear()

        sqlCEcmd.CommandText = strSQL

        rs = sqlCEcmd.ExecuteResultSet(ResultSetOptions.Scrollable)

        Do While rs.Read()
            ' Columns are built from the first row's field names, so a query that returns no rows
            ' leaves the list with no columns.
            If lvwReport.Columns.Count = 0 Then
                For intColumn = 0 To rs.FieldCount - 1
                    If intColumn = 0 Then
                        ' Each column gets an equal share of the list width, the first one 20
                        ' pixels less, and none goes below 25. For example, a width of 240 with 4
                        ' fields gives 40 for the first column and 60 for each of the others.
                        intWidth = CInt((lvwReport.Width / rs.FieldCount) - 20)
                        If intWidth < 25 Then intWidth = 25
                    Else
                        intWidth = CInt(lvwReport.Width / rs.FieldCount)
                        If intWidth < 25 Then intWidth = 25
                    End If
                    lvwReport.Columns.Add(rs.GetName(intColumn), intWidth, HorizontalAlignment.Left)
                Next
            End If


            lviTotal = New ListViewItem

            ' Field 0 becomes the item text and later fields become subitems, so SubItems(n) lines
            ' up with column n.
            lviTotal.Text = rs(0).ToString

            For intColumn = 1 To rs.FieldCount - 1
                lviTotal.SubItems.Add(rs(intColumn).ToString)
            Next


            If strReportName = "Cost of Ownership" Then
                ' After the For loop, intColumn is one past its last value, that is FieldCount.
                ' This therefore picks the last column index, the $ column; with the four cost
                ' columns it is 3.
                intTotalCol = intColumn - 1

                ' The amount is parsed back from its displayed text. A NULL paid value becomes an
                ' empty string, the conversion fails and Err_Handler runs.
                dblTotal = dblTotal + CType(lviTotal.SubItems(intTotalCol).Text, Double)

            End If


            lvwReport.Items.Add(lviTotal)
            lviTotal = Nothing

        Loop

        ' The total row puts its label in column 0, blanks in columns 1 to intTotalCol - 1, and
        ' the sum under the $ column. With 4 columns that means two blanks and then the total in
        ' column 3; 1234.5 shows as 1,234.50. With no rows, intTotalCol stays 0, so no blanks are
        ' added and the total lands in column 1.
        If strReportName = "Cost of Ownership" Then

            lviTotal = New ListViewItem
            lviTotal.Text = "Total Cost of Ownership"

            For intColumn = 1 To intTotalCol - 1
                lviTotal.SubItems.Add("")
            Next

            lviTotal.SubItems.Add(Format(dblTotal, "#,##0.00"))

            lvwReport.Items.Add(lviTotal)
            lviTotal = Nothing

        End If

        rs.Close()

        rs.Dispose()
        sqlCEcmd.Dispose()

        sqlCE.Close()

        Exit Sub

' Any runtime error jumps here. The message is shown, the reader is closed if it was opened, and
' the connection is closed so the next load can open it again. Items added before the error stay
' in the list.
Err_Handler:
        MsgBox("Error:" + vbLf + Err.Description)
        If Not rs Is Nothing Then rs.Close()
        sqlCE.Close()

    End Sub


    Private Sub mnuView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuView.Click
        '-- Show vehicle history information.

        On Error GoTo Err_Handler


        Dim strDetail As String
        Dim intCol As Integer

        strDetail = ""

        ' Builds one "Column: value" line per column, separated by blank lines, from the first
        ' selected item. With nothing selected, SelectedIndices(0) raises an error that the
        ' handler reports.
        For intCol = 0 To lvwReport.Columns.Count - 1
            If intCol = 0 Then
                strDetail = lvwReport.Columns(intCol).Text & ": " & _
                            lvwReport.Items(lvwReport.SelectedIndices(0)).Text
            Else
                strDetail = strDetail + vbCrLf & vbCrLf & _
                lvwReport.Columns(intCol).Text & ": " & _
                  lvwReport.Items(lvwReport.SelectedIndices(0)).SubItems(intCol).Text
            End If
        Next
        '-- Place formatted string in new form's textbox.
        frmReportItemDetail.txtMessage.Text = strDetail

        '-- Show the detail message form.
        frmReportItemDetail.ShowDialog()

        Exit Sub

Err_Handler:
        MsgBox("Error:" + vbLf + Err.Description)

    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

End Class
