''' <summary>
''' Date-picking dialog: OK stores the date in DLLModule.sPickDate and sets SelectPickDate.
''' </summary>
Public Class ADPickDate
    Inherits Form

    ''' <summary>
    ''' Its value is copied to DLLModule.sPickDate only when OK is clicked.
    ''' </summary>
    Friend WithEvents PickDate As New DateTimePicker
    Friend WithEvents cmdOK As New Button

    Public Sub New()
        Text = "Pick Date"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(220, 70)
        PickDate.Location = New Point(10, 10)
        cmdOK.Text = "OK"
        cmdOK.Location = New Point(10, 38)
        Controls.AddRange(New Control() {PickDate, cmdOK})
        ' Enter also clicks OK, so it stores the date too. Closing the form any other way leaves
        ' SelectPickDate as the caller set it.
        AcceptButton = cmdOK
    End Sub

    ''' <summary>
    ''' Callers clear SelectPickDate before ShowDialog and read sPickDate only once it is True
    ''' again.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        DLLModule.sPickDate = PickDate.Value
        DLLModule.SelectPickDate = True
        Close()
    End Sub
End Class
