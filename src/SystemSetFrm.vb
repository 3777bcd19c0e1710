Imports System
Imports System.IO.Path
Imports System.IO.File
Imports System.Net.Sockets
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports DES
''' <summary>
''' Settings dialog that loads the "System" section of the INI file named by sysIniFile into its
''' controls. On save it checks the values, writes them back and updates the shared Sys_ globals
''' that the rest of the program reads.
''' </summary>
Public Class SystemSetFrm
    Dim comStr As String

    ''' <summary>
    ''' Fills the list with the host's IPv4 addresses, then reads each setting from the "System"
    ''' section, falling back to the matching Sys_ default when a value is absent.
    ''' </summary>
    Private Sub SystemSetFrm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim MyIniFile As New Inifile(sysIniFile)
        Dim strHostName As String
        Dim aryIpAddress As System.Net.IPAddress()
        Dim tmp As String


        strHostName = System.Net.Dns.GetHostName()
        'get all addresses of a host by host name
        aryIpAddress = System.Net.Dns.GetHostAddresses(strHostName)
        MyIPListBox.Items.Clear()
        For i = 0 To UBound(aryIpAddress)
            ' Only InterNetwork (IPv4) addresses are listed, so IPv6 addresses of the host are
            ' skipped.
            If (aryIpAddress(i).AddressFamily = System.Net.Sockets.AddressFamily.InterNetwork) Then
                MyIPListBox.Items.Add(aryIpAddress(i).ToString)
            End If
        Next

        ListenPortTxt.Text = MyIniFile.ReadValue("System", "LocalListenPort")
        ' In VB, comparing a string to Nothing with = is also true for an empty string, so an
        ' empty INI value takes the default just like a missing one.
        If ListenPortTxt.Text = Nothing Then
            ListenPortTxt.Text = Sys_ListenPort
        End If

        RootPathTxt.Text = MyIniFile.ReadValue("System", "RootPath")
        If RootPathTxt.Text = Nothing Then
            RootPathTxt.Text = Sys_RootDir
        End If

        DbUserNameTxt.Text = MyIniFile.ReadValue("System", "DBAccount")
        If DbUserNameTxt.Text = Nothing Then
            DbUserNameTxt.Text = Sys_DB_UserName
        End If

        DbPasswordTxt.Text = MyIniFile.ReadValue("System", "DBPassword")
        If DbPasswordTxt.Text = Nothing Then
            ' A missing DB password stays blank, while a missing login password below falls back
            ' to Sys_Login_Password.
            DbPasswordTxt.Text = ""
        Else
            ' Stored passwords are encrypted text; Decrypt must be given the same key literal that
            ' SaveBtn_Click passes to Encrypt, or the stored value will not read back.
            DbPasswordTxt.Text = DesSecurity.Decrypt(DbPasswordTxt.Text, "<db-key>")
        End If

        LoginUserNameTxt.Text = MyIniFile.ReadValue("System", "UserName")
        If LoginUserNameTxt.Text = Nothing Then
            LoginUserNameTxt.Text = Sys_Login_UserName
        End If

        LoginPasswordTxt.Text = MyIniFile.ReadValue("System", "Password")
        If LoginPasswordTxt.Text = Nothing Then
            LoginPasswordTxt.Text = Sys_Login_Password
        Else
            LoginPasswordTxt.Text = DesSecurity.Decrypt(LoginPasswordTxt.Text, "<lg-key>")
        End If


        DelDayTxt.Text = MyIniFile.ReadValue("System", "DeleteDay")
        If DelDayTxt.Text = Nothing Then
            DelDayTxt.Text = Sys_Delete_Day
        End If

        ' Sys_Delete_Day is updated as soon as the form loads, not only on save; Val turns
        ' non-numeric text into 0.
        Sys_Delete_Day = Val(DelDayTxt.Text)

        tmp = MyIniFile.ReadValue("System", "DeleteDataChk1")
        ' A missing key or the value "1" checks the box, so the default is checked; for example
        ' "0" leaves it unchecked.
        If tmp = Nothing Or Val(tmp) = 1 Then
            DelDataChk1.Checked = True
        Else
            DelDataChk1.Checked = False
        End If
        Sys_Delete_Chk1 = DelDataChk1.Checked

        tmp = MyIniFile.ReadValue("System", "DeleteDataChk2")
        If tmp = Nothing Or Val(tmp) = 1 Then
            DelDataChk2.Checked = True
        Else
            DelDataChk2.Checked = False
        End If
        Sys_Delete_Chk2 = DelDataChk2.Checked

        tmp = MyIniFile.ReadValue("System", "DeleteDataChk3")
        If tmp = Nothing Or Val(tmp) = 1 Then
            DelDataChk3.Checked = True
        Else
            DelDataChk3.Checked = False
        End If
        Sys_Delete_Chk3 = DelDataChk3.Checked

        MyIniFile = Nothing
    End Sub

    Private Sub SaveBtn_Click(sender As Object, e As EventArgs) Handles SaveBtn.Click
        Dim Myinifile As New Inifile(sysIniFile)

        ' The accepted range is 10 to 1200 inclusive; "9" or non-numeric text (Val gives 0) is
        ' rejected and nothing is written.
        If Val(DelDayTxt.Text) < 10 Or Val(DelDayTxt.Text) > 1200 Then
            MsgBox("刪除天數須大於10天, 小於1200天", MsgBoxStyle.Information, "訊息")
            Exit Sub
        End If

        ' An empty port is replaced with 5555 before the check below, so a blank field is saved as
        ' 5555.
        If ListenPortTxt.TextLength = 0 Then
            ListenPortTxt.Text = 5555
        End If
        ' IsNumeric rejects text such as "abc"; the range test rejects, for example, "0" or
        ' "70000".
        If Not IsNumeric(ListenPortTxt.Text) Or Val(ListenPortTxt.Text) < 1 Or Val(ListenPortTxt.Text) > 65535 Then
            MsgBox("接收埠須為 1 ~ 65535 的數字", MsgBoxStyle.Information, "訊息")
            Exit Sub
        End If

        ' The globals are updated before the INI is written, and the data folders are derived from
        ' the root, e.g. root "D:\Rec" gives "D:\Rec\RawData", "D:\Rec\WavData" and "D:\Rec\Log".
        Sys_ListenPort = CInt(ListenPortTxt.Text)
        Sys_RootDir = RootPathTxt.Text
        Sys_RawDataDir = Sys_RootDir & "\RawData"
        Sys_WavFileDir = Sys_RootDir & "\WavData"
        Sys_LogFileDir = Sys_RootDir & "\Log"

        Myinifile.WriteValue("System", "LocalListenPort", ListenPortTxt.Text)

        Myinifile.WriteValue("System", "RootPath", RootPathTxt.Text)

        Myinifile.WriteValue("System", "DBAccount", DbUserNameTxt.Text)
        Myinifile.WriteValue("System", "DBPassword", DES.DesSecurity.Encrypt(DbPasswordTxt.Text, "<db-key>"))

        Myinifile.WriteValue("System", "UserName", LoginUserNameTxt.Text)
        Myinifile.WriteValue("System", "Password", DES.DesSecurity.Encrypt(LoginPasswordTxt.Text, "<lg-key>"))

        Myinifile.WriteValue("System", "DeleteDay", DelDayTxt.Text)


        ' CStr of a CheckState gives its numeric value, "1" for Checked and "0" for Unchecked,
        ' which matches the Val(tmp) = 1 test in the load handler.
        Myinifile.WriteValue("System", "DeleteDataChk1", CStr(DelDataChk1.CheckState))
        Myinifile.WriteValue("System", "DeleteDataChk2", CStr(DelDataChk2.CheckState))
        Myinifile.WriteValue("System", "DeleteDataChk3", CStr(DelDataChk3.CheckState))

        Myinifile = Nothing

        ' Returning OK tells the caller that the settings were written.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub SelectFolderBtn_Click(sender As Object, e As EventArgs) Handles SelectFolderBtn.Click
        If FolderBrowserDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            RootPathTxt.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub
    ''' <summary>
    ''' Builds a connection string from the given host, user and password, then issues two commands
    ''' on the same OleDb command object: first creating the fixed-name database, then creating the
    ''' mr_system_info table inside it. Any exception is shown in a message box, and the connection
    ''' is closed either way.
    ''' </summary>
    Private Sub CreateMysqlDatabase(sIPAddr As String, userName As String, password As String)
        Dim strSQL As String
        Dim dbName As String
        Dim ConnectionInfo As String

        ConnectionInfo = "Server=" & sIPAddr & ";"
        ConnectionInfo = ConnectionInfo & "User Id=" & userName & ";"
        ConnectionInfo = ConnectionInfo & "Password=" & password & ";"


        dbName = "abcabcabc2"


        Dim cnStr As String = ConnectionInfo
        Dim cn As OleDbConnection

        cn = New OleDbConnection(cnStr)
        Try
            Dim cmd As OleDbCommand
            cmd = cn.CreateCommand()

            strSQL = "CREATE DATABASE " & dbName
            cmd.CommandText = strSQL
            cmd.ExecuteNonQuery()

            ' The table name is qualified with dbName so that the table is created in the new
            ' database.
            strSQL = "CREATE TABLE " & dbName & ". mr_system_info " & _
                    "(LocalListenPort INT(11), " & _
                    " RawFilePath  VARCHAR(255), " & _
                    " WavFilePath VARCHAR(255), " & _
                    " DBAccount VARCHAR(255), " & _
                    " DBPassword   VARCHAR(50) ) "
            cmd.CommandText = strSQL
            cmd.ExecuteNonQuery()


        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        cn.Close()
        cn = Nothing
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Uses the shared Sys_DB_HostIP with the credentials currently typed in the form, which
        ' may not have been saved yet.
        CreateMysqlDatabase(Sys_DB_HostIP, DbUserNameTxt.Text, DbPasswordTxt.Text)
    End Sub

    Private Sub CancelBtn_Click(sender As Object, e As EventArgs) Handles CancelBtn.Click
        ' Closes without writing the INI file, but the Sys_Delete_Day and Sys_Delete_Chk values
        ' set during load remain in effect.
        Me.Close()
    End Sub
End Class
