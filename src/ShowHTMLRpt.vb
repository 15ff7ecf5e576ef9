''' <summary>
''' Shows a report's HTML in a browser filling the dialog.
''' </summary>
Public Class ShowHTMLRpt
    Inherits Form

    Friend WithEvents WebBrowser1 As New WebBrowser

    Public Sub New()
        Text = "Report"
        Size = New Size(800, 600)
        StartPosition = FormStartPosition.CenterParent
        WebBrowser1.Dock = DockStyle.Fill
        Controls.Add(WebBrowser1)
    End Sub
End Class
