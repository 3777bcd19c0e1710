Imports System
Imports System.Data
Imports System.Windows.Forms
Imports System.Data.SQLite

''' <summary>
''' Callers check getSqlConnectState before issuing text SQL through SQLQueryCommand or
''' SQLNonQueryCommand, and must close any reader they get back.
''' </summary>
Public Class DBClass

    Private SQLConnection As New System.Data.SQLite.SQLiteConnection
    Private ServerString As String

    Sub Close()

        If IsNothing(SQLConnection) Then Exit Sub
        ' Closing also swaps in a fresh connection object, so the next SQLConnect starts from an
        ' unconfigured instance. A connection that is already closed is left as it is.
        If SQLConnection.State <> ConnectionState.Closed Then
            SQLConnection.Close()
            SQLConnection = New System.Data.SQLite.SQLiteConnection
        End If

    End Sub

    ReadOnly Property getSqlConnectionHandle() As SQLiteConnection
        Get
            Return SQLConnection
        End Get
    End Property

    ''' <summary>
    ''' Returns True at once when the connection is open. Otherwise it closes the connection and
    ''' calls SQLConnect with the Sys_DB_ values; if the connection is still not open, it logs a
    ''' message and returns False. Reading this property can therefore reopen the database as a side
    ''' effect.
    ''' </summary>
    ReadOnly Property getSqlConnectState() As Boolean

        Get
            If IsNothing(SQLConnection) Then Return False

            If SQLConnection.State = ConnectionState.Open Then Return True

            'reconnect first
            SQLConnection.Close()
            SQLConnect(Sys_DB_HostIP, Sys_DB_UserName, Sys_DB_Password, Sys_DB_DbName)
            If Not IsNothing(SQLConnection) AndAlso SQLConnection.State = ConnectionState.Open Then Return True

            GeneralService.MR_WriteMessageTxt("資訊庫(DB)連線錯誤")
            Return False
        End Get
    End Property

    Sub SQLConnect(sIPAddr As String, userName As String, password As String, dbName As String)

        ' Please modify the connection string to your own location of system
        ServerString = "Data Source=" + Application.StartupPath + "\zalronor.db;Version=3;"

        SQLConnection.ConnectionString = ServerString
        Try

            ' Opens only from the Closed state; any other state is closed and logged instead, so
            ' calling SQLConnect on an open connection leaves it closed.
            If SQLConnection.State = ConnectionState.Closed Then
                SQLConnection.Open()
            Else
                SQLConnection.Close()
                GeneralService.MR_WriteMessageTxt("SQLConnect-Connection is Closed")
            End If

        Catch SQLException As Exception
            GeneralService.MR_WriteMessageTxt("SQLConnect-" + SQLException.Message)
            ' After a failed open, the connection is replaced with a new empty object that reports
            ' Closed, which is how getSqlConnectState detects the failure.
            SQLConnection.Close()
            SQLConnection = New System.Data.SQLite.SQLiteConnection

        End Try


    End Sub


    Function SQLQueryCommand(ByRef SQLStatement As String) As SQLiteDataReader

        Dim SQLdataReader As SQLiteDataReader = Nothing
        Dim SQLcommand As SQLiteCommand = New SQLiteCommand
        Dim RetryCnt As Integer

        RetryCnt = 0

        Try
            ' The loop ends as soon as a reader is returned. An exception from ExecuteReader jumps
            ' past the loop to the Catch, so it is logged and Nothing is returned without another
            ' attempt.
            While IsNothing(SQLdataReader) And RetryCnt < 3

                RetryCnt = RetryCnt + 1

                With SQLcommand
                    .CommandText = SQLStatement
                    .CommandType = CommandType.Text
                    .Connection = SQLConnection
                    SQLdataReader = .ExecuteReader()
                End With

            End While
        Catch SQLException As Exception
            GeneralService.MR_WriteMessageTxt("SQLQueryCommand-" + SQLException.Message)

        End Try

        SQLcommand = Nothing
        ' The caller owns the returned reader and must close it; Nothing means the query failed.
        Return SQLdataReader

    End Function

    Function SQLNonQueryCommand(ByRef SQLStatement As String) As Boolean

        Dim SQLcommand As New SQLiteCommand
        Dim resultRowCnt As Integer
        resultRowCnt = -1
        Try
            With SQLcommand
                .CommandText = SQLStatement
                .CommandType = CommandType.Text
                .Connection = SQLConnection
                resultRowCnt = .ExecuteNonQuery()
            End With
        Catch SQLException As Exception
            GeneralService.MR_WriteMessageTxt("SQLNonQueryCommand-" + SQLException.Message)
        End Try
        SQLcommand = Nothing
        ' Only a positive affected-row count gives True, so a statement that changes no rows
        ' returns False, just as a failed one does.
        If (resultRowCnt > 0) Then
            Return True
        End If
        Return False
    End Function

    Function SQL_CheckPrimaryKeyExist(ByVal PrimaryKey As String, ByVal PrimaryValue As String, ByVal TableName As String) As Boolean
        Dim SQLCmdString As String
        Dim datareader1 As SQLiteDataReader
        Dim retValue As Boolean = False

        ' Works through DBHandle rather than this instance, and returns False when that connection
        ' cannot be opened.
        If DBHandle.getSqlConnectState = False Then Return retValue

        ' Only the value is quoted, by doubling single quotes, so O'Neil becomes 'O''Neil'. The
        ' key and table names are inserted as given.
        SQLCmdString = "select " + PrimaryKey + " from " + TableName + " where " + PrimaryKey + "='" + Replace(PrimaryValue, "'", "''") + "'"
        datareader1 = DBHandle.SQLQueryCommand(SQLCmdString)
        If IsNothing(datareader1) Then Return retValue

        ' Any matching row means the key exists; the reader is closed before returning in either
        ' case.
        If datareader1.HasRows = True Then
            retValue = True
        End If
        datareader1.Close()
        Return retValue
    End Function
End Class
