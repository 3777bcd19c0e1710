''' <summary>
''' On load, shows the software name and version strings in two labels.
''' </summary>
Public Class aboutFrm

    Private Sub aboutFrm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label1.Text = "軟體名稱： " & projectStr
        Label2.Text = "軟體版本： " & versionStr
    End Sub
End Class
