' Adds one equipment row: the new button checks the Mac and phone fields, confirms a database
' connection and that the Mac is not already a key, then builds an INSERT, runs it through
' DBHandle and reports the result in a message box. On load the Mac box starts with a fixed
' prefix, and keys typed into it are upper-cased.
Imports System.Data.SQLite
Imports System.Data.OleDb
Public Class fenriraEquipSetFrm
    Private SQLAdapter As OleDbDataAdapter
    Private dSet As DataSet
    Private comStr As String = ""

    Private Sub NewBtn_Click(sender As System.Object, e As System.EventArgs) Handles NewBtn.Click
        ' The Mac must be exactly 12 characters, so the 6-character prefix from load is rejected
        ' on its own.
        If MacTxt.TextLength = 0 Or MacTxt.TextLength <> 12 Then
            MsgBox("請輸入正確[Fenrira Mac]!", MsgBoxStyle.Critical, "訊息")
            Exit Sub
        End If

        If PhoneNumberTxt.TextLength = 0 Then
            MsgBox("請輸入[Phone Number(全碼)]!", MsgBoxStyle.Critical, "訊息")
            Exit Sub
        End If

        If Not DBHandle.getSqlConnectState Then
            Exit Sub
        End If

        If DBHandle.SQL_CheckPrimaryKeyExist("Mac", MacTxt.Text, "mr_fenrira_equipment") Then
            MsgBox("[Fenrira Mac]=" & MacTxt.Text & " 已存在!", MsgBoxStyle.Critical, "訊息")
            Exit Sub
        End If

        Try
            comStr = ""
            comStr = "INSERT INTO mr_fenrira_equipment"
            comStr += " (Mac, PhoneNumber, LocationName) VALUES"
            ' Each single quote is doubled so the value stays inside its SQL literal, for example
            ' O'Neil becomes O''Neil.
            comStr &= " ('" & Replace(MacTxt.Text, "'", "''") & "','" & Replace(PhoneNumberTxt.Text, "'", "''") & "','" & Replace(LocationNameTxt.Text, "'", "''") & "')"

            If DBHandle.SQLNonQueryCommand(comStr) = True Then
                MsgBox("新增成功!", MsgBoxStyle.Information, "訊息")
            Else
                MsgBox("新增失敗!", MsgBoxStyle.Critical, "訊息")
                Exit Sub
            End If

        Catch ex As Exception
            ' Exceptions are only logged, and no message box is shown.
            GeneralService.MR_WriteMessageTxt(ex.Message)
        End Try

    End Sub

    Private Sub ExitBtn_Click(sender As System.Object, e As System.EventArgs) Handles ExitBtn.Click
        Me.Close()
    End Sub

    Private Sub fenriraEquipSetFrm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        MacTxt.Text = "000362"
        PhoneNumberTxt.Clear()
        LocationNameTxt.Clear()
    End Sub

    Private Sub MacTxt_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles MacTxt.KeyPress
        ' Each typed key is converted to upper case before the box receives it.
        e.KeyChar = UCase(e.KeyChar)
    End Sub
End Class
