' Holds the one shared database connection and the shared query text, plus three helpers that run
' SQL on that connection. Each helper opens sqlCE, runs its command, closes it again and shows any
' error in a message box, so callers must not call one while the connection is open. funExecuteSQL
' returns success and the affected row count, funExecuteQuerySQL copies a whole result into a
' two-dimensional array, and funExecuteQuerySQLCount returns a single integer.
Imports System.Data.SqlServerCe

''' <summary>
''' sqlCE points to CMAFE.sdf in the folder of the running executable. The module path is cut just
''' before the first occurrence of frmMain's assembly name plus .exe. For example, a module at
''' \Apps\Car\Car.exe gives Data Source = '\Apps\Car\CMAFE.sdf'.
''' </summary>
Module modData
    '-- Database connection.

    Public sqlCE As New SqlCeConnection(("Data Source = '" & Left$(System.Reflection.Assembly.GetExecutingAssembly.GetModules()(0).FullyQualifiedName, InStr(System.Reflection.Assembly.GetExecutingAssembly.GetModules()(0).FullyQualifiedName, (frmMain.GetType.Assembly.GetName.Name & ".exe")) - 1) & "CMAFE.sdf';"))
    ''' <summary>
    ''' Query text that callers such as subLoadReport set before running it; it keeps the last value
    ''' written.
    ''' </summary>
    Public strSQL As String


    Public Function funExecuteSQL(ByVal strSQLLocal As String, ByRef intRowsAffected As Integer) As Boolean
        '-- Execute a SQL (non-Select) command.

        On Error GoTo Err_Handler

        Dim sqlCMD As SqlCeCommand

        sqlCE.Open()

        sqlCMD = sqlCE.CreateCommand
        sqlCMD.CommandText = strSQLLocal

        ' intRowsAffected is set only when the command succeeds; on error it keeps the caller's
        ' value.
        intRowsAffected = sqlCMD.ExecuteNonQuery
        sqlCE.Close()
        funExecuteSQL = True

        Exit Function

Err_Handler:
        MsgBox("Error:" + vbLf + Err.Description)
        sqlCE.Close()
        funExecuteSQL = False

    End Function


    ''' <summary>
    ''' On success, varRS holds column names in row 0 and the values of result row k in row k, and
    ''' intRowsAffected holds the row count.
    ''' </summary>
    Public Function funExecuteQuerySQL(ByVal strSQLLocal As String, ByRef intRowsAffected As Integer, ByRef varRS(,) As Object) As Boolean
        '-- Execute a SQL Select command.

        On Error GoTo Err_Handler

        Dim sqlCEcmd As SqlCeCommand
        Dim rs As IDataReader
        Dim intCount As Integer
        Dim intCol As Integer
        Dim varOld(,) As Object


        sqlCE.Open()

        sqlCEcmd = sqlCE.CreateCommand
        rs = Nothing

        sqlCEcmd.CommandText = strSQLLocal
        rs = sqlCEcmd.ExecuteResultSet(ResultSetOptions.Scrollable)

        ' An empty result leaves varRS as a single Nothing element and the count as 0.
        ReDim varRS(0, 0)

        intCount = 0

        Do While rs.Read()


            intCount = intCount + 1
            ' The rows read so far are copied over: the row count is the first dimension, which
            ' ReDim Preserve cannot change.
            varOld = varRS
            ' Bounds are inclusive, so the array is (rows + 1) by (FieldCount + 1), with one spare
            ' column. The flat copy keeps each element at the same row and column because the row
            ' width stays FieldCount + 1 after the first row. For example, with 2 fields and 2
            ' rows, varRS is 3 by 3 with the names in row 0.
            ReDim varRS(intCount, rs.FieldCount)
            Array.Copy(varOld, varRS, varOld.Length)

            If intCount = 1 Then
                For intCol = 0 To (rs.FieldCount - 1)
                    varRS(0, intCol) = rs.GetName(intCol)
                Next
            End If

            For intCol = 0 To (rs.FieldCount - 1)
                varRS(intCount, intCol) = rs(intCol)
            Next
        Loop

        intRowsAffected = intCount

        rs.Close()
        sqlCE.Close()
        funExecuteQuerySQL = True

        Exit Function

Err_Handler:
        MsgBox("Error:" + vbLf + Err.Description)
        If Not rs Is Nothing Then rs.Close()
        sqlCE.Close()
        funExecuteQuerySQL = False

    End Function

    Public Function funExecuteQuerySQLCount(ByVal strSQLLocal As String) As Integer
        '-- Execute a SQL Select command and return a single value.

        On Error GoTo Err_Handler

        Dim sqlCEcmd As SqlCeCommand
        Dim rs As IDataReader
        Dim intValue As Integer

        sqlCE.Open()

        sqlCEcmd = sqlCE.CreateCommand
        rs = Nothing

        sqlCEcmd.CommandText = strSQLLocal
        rs = sqlCEcmd.ExecuteResultSet(ResultSetOptions.None)


        intValue = 0

        ' Keeps the first column of the last row read; no rows gives 0.
        Do While rs.Read()
            intValue = CInt(rs(0))
        Loop

        rs.Close()
        sqlCE.Close()

' Reached both after success and through GoTo from the handler. An error therefore returns
' whatever intValue last held, 0 if no row was converted.
Err_Exit:
        funExecuteQuerySQLCount = intValue

        Exit Function

Err_Handler:
        MsgBox("Error:" + vbLf + Err.Description)
        If Not rs Is Nothing Then rs.Close()
        sqlCE.Close()
        GoTo Err_Exit
    End Function

End Module
