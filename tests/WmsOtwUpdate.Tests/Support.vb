<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Resets the test database, opens the screen as Sub Main does and answers its modal dialogs.
''' </summary>
Friend Module Support
    Friend ReadOnly Shown As New List(Of String)
    Private ReadOnly Replies As New Queue(Of String)
    Private Answerer As Timer

    Private ReadOnly Seed() As String = {
        "insert into adbranches values (1,'Main Warehouse'),(2,'City Store')",
        "insert into icstocktypes values (1,'Good Stock'),(2,'Damaged')",
        "insert into adsetup values (1,2,null),(2,null,null)",
        "insert into glaccts values (1,'V001','Acme Supplies','GST-01'),(1,'C001','Best Buyer',null),(1,'T001','Fast Transport',null),(2,'V002','City Vendor',null)",
        "insert into icitems values ('IT01','R-01','Steel Bolt','100','BOX',null,0,0),('IT02','R-02','Copper Wire','1','ROLL',null,0,0),('IT09','R-09','Old Item','1','PC',null,0,1)",
        "insert into icloca values (1,1,'Store 1',0,0),(1,2,'Store 2',0,0),(1,3,'Closed Store',1,0),(2,1,'City Store 1',0,0)"}

    ''' <summary>
    ''' Empties every table, loads the master rows and then the given statements.
    ''' </summary>
    Friend Sub ResetDb(ParamArray extra() As String)
        StartModule.ReadSettings(New String() {})
        For Each table As String In {"glmast", "wmstran", "ictran", "glaccts", "icitems", "icloca", "icitembrands", "adsetup", "adbranches", "icstocktypes"}
            Sql("delete from " & table)
        Next
        For Each statement As String In Seed.Concat(extra)
            Sql(statement)
        Next
    End Sub

    Friend Sub Sql(ByVal statement As String)
        Assert.Equal("", DBFunctions.exec_sql(DBFunctions.dsnCompType, DBFunctions.dsnCompStr, statement))
    End Sub

    Friend Function Rows(ByVal query As String) As DataTable
        Return DBFunctions.getdata(DBFunctions.dsnCompType, DBFunctions.dsnCompStr, query)
    End Function

    ''' <summary>
    ''' Sets the settings as Sub Main does (with the given command line) and shows the screen.
    ''' </summary>
    Friend Function OpenForm(ParamArray args() As String) As WmsOtwUpdateForm
        DLLModule.sLinkDoc = ""
        StartModule.ReadSettings(args)
        Dim form As New WmsOtwUpdateForm
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>
    ''' Answers the modal dialogs that open next, in order: a message box by its button text
    ''' ("Yes", "No", "OK"), the lookup by "row N" or "Cancel", a file dialog by a file path.
    ''' A dialog with no reply left is closed and recorded as unexpected.
    ''' </summary>
    Friend Sub Answer(ParamArray answers() As String)
        Shown.Clear()
        Replies.Clear()
        For Each reply As String In answers
            Replies.Enqueue(reply)
        Next
        If Answerer IsNot Nothing Then Answerer.Dispose()
        Answerer = New Timer With {.Interval = 100}
        AddHandler Answerer.Tick, AddressOf AnswerDialog
        Answerer.Start()
    End Sub

    Private Sub AnswerDialog(ByVal sender As Object, ByVal e As EventArgs)
        Dim dialog As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
        If dialog Is Nothing Then Return
        Dim reply As String = If(Replies.Count > 0, Replies.Dequeue(), Nothing)
        If dialog.GetType().Name = "MessageBoxForm" Then
            Shown.Add(dialog.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(dialog))
            Dim buttons As List(Of Button) = dialog.Controls.OfType(Of Button)().ToList()
            Dim chosen As Button = buttons.FirstOrDefault(Function(b) b.Text.Replace("&", "") = reply)
            If chosen Is Nothing Then
                Shown.Add("UNEXPECTED")
                chosen = buttons.Last()
            End If
            chosen.PerformClick()
        ElseIf dialog.Name = "HelpForm" Then
            Dim grid As DataGridView = dialog.Controls("grid")
            Shown.Add(dialog.Text & ": " & grid.Rows.Count & " rows")
            If reply IsNot Nothing AndAlso reply.StartsWith("row ") Then
                grid.CurrentCell = grid.Rows(CInt(reply.Substring(4))).Cells(0)
                dialog.AcceptButton.PerformClick()
            Else
                dialog.CancelButton.PerformClick()
            End If
        ElseIf TypeOf dialog Is ShowHTMLRpt Then
            Shown.Add(dialog.Text)
            dialog.Close()
        Else
            Shown.Add(dialog.Text)
            Dim fileBox As Control = AllControls(dialog).First(Function(c) TypeOf c Is ComboBox AndAlso c.Name <> "")
            fileBox.Text = reply
            AllControls(dialog).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "Save").PerformClick()
        End If
    End Sub

    Private Function AllControls(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    ''' <summary>
    ''' Types a value into a grid cell as a user does: the cell becomes current, is edited and the
    ''' edit ends.
    ''' </summary>
    Friend Sub TypeCell(ByVal form As WmsOtwUpdateForm, ByVal row As Integer, ByVal column As String, ByVal value As String)
        With form.DataGridView1
            .CurrentCell = .Rows(row).Cells(column)
            .BeginEdit(True)
            .EditingControl.Text = value
            .EndEdit()
        End With
        Application.DoEvents()
    End Sub
End Module
