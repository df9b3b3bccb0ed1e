' Mono only, compiled into TellaNor off Windows beside the serial-port stand-in. Under Mono a dialog
' that ends ShowDialog by hiding itself (CommPortDialog, DataLog, StripChart, SaveAll and Sensor
' do) leaves its owner disabled, where Windows enables it again. When such a dialog has gone, this
' enables TellaNor's forms again as Windows would.
Partial Public Class Form1
    Private ShownDialog As Form

    Private Sub Form1_WatchDialogs(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddHandler Application.Idle, AddressOf EnableAfterHiddenDialog
    End Sub

    Private Sub EnableAfterHiddenDialog(ByVal sender As Object, ByVal e As System.EventArgs)
        For Each f As Form In Application.OpenForms
            If f.Modal AndAlso f.Visible AndAlso f IsNot Me AndAlso f.GetType().Assembly Is GetType(Form1).Assembly Then ShownDialog = f
        Next
        If ShownDialog Is Nothing OrElse ShownDialog.Visible Then Exit Sub
        ShownDialog = Nothing
        For Each f As Form In Application.OpenForms
            If f.GetType().Assembly Is GetType(Form1).Assembly Then f.Enabled = True
        Next
    End Sub
End Class
