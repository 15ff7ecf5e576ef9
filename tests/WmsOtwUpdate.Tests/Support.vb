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
    ''' Sets the settings as Sub Main does (with the given command line) and shows the screen; a
    ''' dialog it did not expect is closed and recorded.
    ''' </summary>
    Friend Function OpenForm(ParamArray args() As String) As WmsOtwUpdateForm
        Answer()
        DLLModule.sLinkDoc = ""
        StartModule.ReadSettings(args)
        Dim form As New WmsOtwUpdateForm
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>
    ''' Answers the modal dialogs that open next, in order: a message box by its button text
    ''' ("Yes", "No", "OK"), the lookup by "row N" or "Cancel", the CSV file dialog by a file path.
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
        Dim dialog As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso Not TypeOf f Is WmsOtwUpdateForm)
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
            Dim fileBox As ComboBox = AllControls(dialog).OfType(Of ComboBox)().First(Function(c) c.Text.EndsWith(".csv"))
            Shown.Add(fileBox.Text)
            fileBox.Text = reply
            AllControls(dialog).OfType(Of Button)().First(Function(b) b.Text = "Save").PerformClick()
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

''' <summary>
''' Vouchers and documents the tests start from.
''' </summary>
Friend Module Data
    Friend Const Master As String = "insert into glmast (brancode,vochtype,vochno,vochdate,trantype,corrcode,stocktypecode,refbrancode,remarks,iscancel) values "
    Friend Const Lines As String = "insert into wmstran (brancode,vochtype,vochno,tranno,locacode,itemcode,itemdesc,qty,holdqty,iscancel) values "

    ''' <summary>
    ''' Voucher WOT 000001 of branch 1: three lines, 10 in all, 1 held.
    ''' </summary>
    Friend ReadOnly ThreeLines() As String = {
        Master & "(1,'WOT','000001','2026-12-01','SALES','C001',1,1,'first',0)",
        Lines & "(1,'WOT','000001',1,1,'IT01','Steel Bolt',5,0,0),(1,'WOT','000001',2,1,'IT02','Copper Wire',3,1,0),(1,'WOT','000001',3,2,'IT01','Steel Bolt',2,0,0)"}

    ''' <summary>
    ''' GRNs G001 (of V001: a live line, a cancelled one, one with no flag), G002 (of another
    ''' vendor), G003 (cancelled), and invoice I001 of C001 with a live and a cancelled line.
    ''' </summary>
    Friend ReadOnly Documents() As String = {
        Master & "(1,'PRT','G001','2026-11-01','','V001',1,1,'',0),(1,'PRT','G002','2026-11-02','','V009',1,1,'',0),(1,'PRT','G003','2026-11-03','','V001',1,1,'',1),(1,'CSL','I001','2026-11-04','','C001',1,1,'',null)",
        "insert into ictran values (1,'PRT','G001',1,1,'IT01','BOX',10,0),(1,'PRT','G001',2,1,'IT02','ROLL',5,1),(1,'PRT','G001',3,2,'IT02','ROLL',7,null),(1,'CSL','I001',1,1,'IT02','ROLL',3,0),(1,'CSL','I001',2,1,'IT01','BOX',4,1)"}

    Friend Function StoredLines(ByVal vochno As String) As String()
        Return Rows("select itemcode,qty,holdqty from wmstran where vochtype='WOT' and vochno='" & vochno & "' order by tranno").Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0) & " " & CDec(r(1)).ToString("0.##") & "/" & CDec(r(2)).ToString("0.##"))).ToArray()
    End Function

    Friend Function GridLines(ByVal form As WmsOtwUpdateForm) As String()
        Return form.DataGridView1.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("itemcode").Value & " " & Val(r.Cells("qty").Value) & "/" & Val(r.Cells("holdqty").Value))).ToArray()
    End Function

    ''' <summary>
    ''' Raises a protected event method of a control, as a mouse click or key press does.
    ''' </summary>
    Friend Sub Raise(ByVal target As Control, ByVal method As String, ByVal args As EventArgs)
        target.GetType().GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {args.GetType()}, Nothing).Invoke(target, {args})
        Application.DoEvents()
    End Sub

    Friend Sub ClickCell(ByVal form As WmsOtwUpdateForm, ByVal row As Integer, ByVal column As String)
        form.DataGridView1.CurrentCell = form.DataGridView1.Rows(row).Cells(column)
        Raise(form.DataGridView1, "OnCellClick", New DataGridViewCellEventArgs(form.DataGridView1.Columns(column).Index, row))
    End Sub
End Module
