''' <summary>
''' Drives the outward voucher screen through its button clicks and checks the grid, the header and
''' the stored glmast and wmstran rows. The tests cover new entry and totals, save numbering, save
''' refusals, editing, undo, cancellation, posted-period limits, Find/Prev/Next, branch switching,
''' opening by command line, and exit. Every dialog reply is queued with Answer before the click
''' that raises it.
''' </summary>
Public Class VoucherTests
    ''' <summary>
    ''' The helper builds a new voucher for party V001 with one line of 7 IT02. Focus leaves
    ''' corrcode the way a user's would, and the saved header then expects the party's name in
    ''' corrdesc.
    ''' </summary>
    Private Function NewVoucherWithOneLine() As WmsOtwUpdateForm
        Dim form As WmsOtwUpdateForm = OpenForm()
        form.cmdNew.PerformClick()
        form.corrcode.Focus()
        form.corrcode.Text = "V001"
        form.remarks.Focus()
        form.BAdd.PerformClick()
        TypeCell(form, 0, "itemcode", "IT02")
        TypeCell(form, 0, "qty", "7")
        Return form
    End Function

    <Fact>
    Public Sub NewTakesTheDefaultsAndTheTotalsFollowTheRows()
        ResetDb()
        Using form As WmsOtwUpdateForm = OpenForm()
            form.cmdNew.PerformClick()
            Assert.Equal("**NEW**", form.vochno.Text)
            Assert.Equal(Today, form.vochdate.Value.Date)
            Assert.Equal(1, CInt(form.refbrancode.SelectedValue))
            Assert.True(form.cmdSav.Enabled)
            Assert.False(form.cmdNew.Enabled)
            form.BAdd.PerformClick()
            form.BAdd.PerformClick()
            ' Added lines are numbered 1, 2 in the order they are added.
            Assert.Equal({"1", "2"}, form.DataGridView1.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells("tranno").Value & "").ToArray())
            TypeCell(form, 0, "qty", "4")
            TypeCell(form, 1, "qty", "6")
            TypeCell(form, 1, "holdqty", "2")
            ' The totals follow the typed cells: 4 + 6 = 10, with 2 held. Deleting the current row
            ' 1 leaves a total of 4 and a hold of 0.
            Assert.Equal("10", form.TotalQty.Text)
            Assert.Equal("2", form.tholdqty.Text)
            form.DataGridView1.CurrentCell = form.DataGridView1.Rows(1).Cells("qty")
            form.BDel.PerformClick()
            Assert.Equal(1, form.DataGridView1.Rows.Count)
            Assert.Equal("4", form.TotalQty.Text)
            Assert.Equal("0", form.tholdqty.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SaveNumbersANewVoucherAndStoresItsLines()
        ResetDb(ThreeLines)
        Using form As WmsOtwUpdateForm = NewVoucherWithOneLine()
            Answer()
            form.cmdSav.PerformClick()
            Assert.Empty(Shown)
            ' The new number follows the existing 000001.
            Assert.Equal("000002", form.vochno.Text)
            Assert.True(form.cmdEdt.Enabled)
            Assert.False(form.cmdSav.Enabled)
            Dim head As DataRow = Rows("select * from glmast where vochno='000002'").Rows(0)
            ' Defaults expected on an untouched header are PURCHASE RETURNS, stock type 1, branch
            ' 1, not cancelled and the signed-in user.
            Assert.Equal({"V001", "Acme Supplies", "PURCHASE RETURNS", "1", "1", "0", "admin"},
                         {head("corrcode"), head("corrdesc"), head("trantype"), head("stocktypecode"), head("refbrancode"), head("iscancel"), head("entruser")}.Select(Function(v) v & "").ToArray())
            Assert.Equal({"IT02 7/0"}, StoredLines("000002"))
            Assert.Equal("2", Rows("select locacode from wmstran where vochno='000002'").Rows(0)(0) & "")
            Assert.Equal({"IT02 7/0"}, GridLines(form))
        End Using
    End Sub

    <Theory>
    <InlineData("no lines", "No Child Transactions exist, save will not process further")>
    <InlineData("no party", "Invalid Party Code, Document cannot be Saved!")>
    <InlineData("no type", "Invalid Inward Type, Document cannot be Saved!")>
    <InlineData("no stock type", "Invalid Stock Type, Document cannot be Saved!")>
    <InlineData("reference without branch", "Invalid Document Branch Selected, Document cannot be Saved!")>
    <InlineData("hold above quantity", "Hold Quantity cannot be exceed to Actual Quantity, Document cannot be Saved!")>
    <InlineData("posted period", "Invalid Date")>
    Public Sub SaveRefusesAnIncompleteVoucher(ByVal fault As String, ByVal message As String)
        ResetDb()
        Using form As WmsOtwUpdateForm = NewVoucherWithOneLine()
            ' Each case breaks exactly one rule of the otherwise valid voucher. The matching
            ' message must appear, glmast must stay empty and Save must remain enabled.
            Select Case fault
                Case "no lines" : form.BDel.PerformClick()
                Case "no party" : form.corrcode.Text = ""
                Case "no type" : form.trantype.Text = ""
                Case "no stock type" : form.stocktypedesc.SelectedIndex = -1
                Case "reference without branch" : form.refno.Text = "G001" : form.refbrancode.SelectedIndex = -1
                ' A hold of 8 exceeds the line's quantity of 7.
                Case "hold above quantity" : TypeCell(form, 0, "holdqty", "8")
                ' postdate is moved to today, which is the new voucher's default date.
                Case "posted period" : Sql("update adsetup set postdate=curdate()")
            End Select
            Answer("OK")
            form.cmdSav.PerformClick()
            Assert.Equal({message}, Shown)
            Assert.Equal(0, Rows("select * from glmast").Rows.Count)
            Assert.True(form.cmdSav.Enabled)
        End Using
    End Sub

    ''' <summary>
    ''' Rows start as 5 IT01, 3 IT02 and 2 IT01. The test deletes the IT02 row, adds 9 IT02 at index
    ''' 2 and changes row 0 to 8. Storage must then hold exactly 8, 2 and 9, with the deleted line
    ''' gone.
    ''' </summary>
    <Fact>
    Public Sub EditedLinesAreExactlyTheGridsLinesAfterSave()
        ResetDb(ThreeLines)
        Using form As WmsOtwUpdateForm = OpenForm("1", "000001")
            form.cmdEdt.PerformClick()
            form.DataGridView1.CurrentCell = form.DataGridView1.Rows(1).Cells("qty")
            form.BDel.PerformClick()
            form.BAdd.PerformClick()
            TypeCell(form, 2, "itemcode", "IT02")
            TypeCell(form, 2, "qty", "9")
            TypeCell(form, 0, "qty", "8")
            Answer()
            form.cmdSav.PerformClick()
            Assert.Empty(Shown)
            Assert.Equal({"IT01 8/0", "IT01 2/0", "IT02 9/0"}, StoredLines("000001"))
            Assert.Equal(StoredLines("000001"), GridLines(form))
        End Using
    End Sub

    <Fact>
    Public Sub UndoDropsUnsavedChanges()
        ResetDb(ThreeLines)
        Using form As WmsOtwUpdateForm = OpenForm("1", "000001")
            form.cmdEdt.PerformClick()
            form.remarks.Text = "changed"
            ' Delete removes the current row, and Undo must restore all three rows and the
            ' remarks.
            form.BDel.PerformClick()
            form.cmdRev.PerformClick()
            Assert.Equal("first", form.remarks.Text)
            Assert.Equal(3, form.DataGridView1.Rows.Count)
            Assert.True(form.cmdEdt.Enabled)
            Assert.False(form.cmdSav.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub DeleteCancelsTheVoucherAndItsLines()
        ResetDb(ThreeLines)
        Using form As WmsOtwUpdateForm = OpenForm("1", "000001")
            ' The two replies answer the confirmation and then the success message.
            Answer("Yes", "OK")
            form.cmdDel.PerformClick()
            Assert.Equal({"Are You Sure, Cancel this document ?", "Document Deletion/Cancelled Seccessfully!"}, Shown)
            Assert.Equal("", form.vochno.Text)
            Assert.Equal(0, form.DataGridView1.Rows.Count)
        End Using
        ' After cancelling, the header must carry iscancel 1 and the cancelling user, and every
        ' line must have iscancel 1.
        Assert.Equal("1 admin", Rows("select concat(iscancel,' ',cancuser) from glmast").Rows(0)(0))
        Assert.Equal("1", Rows("select group_concat(distinct iscancel) from wmstran").Rows(0)(0) & "")
        ' When reopened, the cancelled voucher shows its marker and disables Edit, Delete and
        ' Print.
        Using form As WmsOtwUpdateForm = OpenForm("1", "000001")
            Assert.True(form.isCancel.Visible)
            Assert.False(form.cmdEdt.Enabled Or form.cmdDel.Enabled Or form.cmdPrnt.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub DeleteIsRefusedInAPostedPeriodOnly()
        ' postdate falls between the two vouchers' dates, so only 000001 lies in the posted period
        ' and only 000002 may be cancelled.
        ResetDb(ThreeLines.Concat({Master & "(1,'WOT','000002','2026-12-10','SALES','C001',1,1,'',0)", "update adsetup set postdate='2026-12-05'"}).ToArray())
        Using form As WmsOtwUpdateForm = OpenForm("1", "000001")
            Answer("OK")
            form.cmdDel.PerformClick()
            Assert.Equal({"Cannot delete transactions in Posted Period"}, Shown)
            form.cmdNext.PerformClick()
            Answer("Yes", "OK")
            form.cmdDel.PerformClick()
            Assert.Equal(2, Shown.Count)
        End Using
        Assert.Equal({"000001 0", "000002 1"}, Rows("select concat(vochno,' ',iscancel) from glmast order by vochno").Rows.Cast(Of DataRow)().Select(Function(r) r(0)).ToArray())
    End Sub

    <Fact>
    Public Sub FindPreviousAndNextLoadVouchersInNumberOrder()
        ' Vouchers 000001 to 000003 belong to branch 1, with 000001 dated years earlier. 000004
        ' belongs to branch 2, so Find lists three rows, and "row 1" chooses 000002.
        ResetDb(Master & "(1,'WOT','000001','2020-01-01','SALES','C001',1,1,'',0),(1,'WOT','000002',curdate(),'SALES','V001',1,1,'',0),(1,'WOT','000003',curdate(),'SALES','C001',1,1,'',null),(2,'WOT','000004',curdate(),'SALES','C001',1,1,'',0)")
        Using form As WmsOtwUpdateForm = OpenForm()
            Answer("row 1")
            form.cmdFind.PerformClick()
            Assert.Equal({"Select vochno: 3 rows"}, Shown)
            Assert.Equal("000002", form.vochno.Text)
            Assert.Equal("Acme Supplies", form.corrdesc.Text)
            form.cmdNext.PerformClick()
            Assert.Equal("000003", form.vochno.Text)
            Assert.True(form.cmdEdt.Enabled)
            ' Next stops on the last number. A null cancel flag on 000003 still allows Edit.
            form.cmdNext.PerformClick()
            Assert.Equal("000003", form.vochno.Text)
            form.cmdPrev.PerformClick()
            form.cmdPrev.PerformClick()
            Assert.Equal("000001", form.vochno.Text)
            form.cmdNext.PerformClick()
            ' With a 30-day report limit, Prev from 000002 must not reach the older 000001.
            DLLModule.sReportLimitDays = 30
            form.cmdPrev.PerformClick()
            Assert.Equal("000002", form.vochno.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SwitchBranchReloadsTheScreenForThatBranch()
        ResetDb(Master & "(2,'WOT','000001','2026-12-01','SALES','V002',1,2,'',0)")
        Using form As WmsOtwUpdateForm = OpenForm()
            ' "row 1" chooses branch 2, and Next from the empty screen must load that branch's
            ' 000001.
            Answer("row 1")
            form.cmdSwBranch.PerformClick()
            Assert.Equal({"Select brancode: 2 rows"}, Shown)
            Assert.Equal("2 - City Store", form.cmdSwBranch.Text)
            form.cmdNext.PerformClick()
            Assert.Equal("000001", form.vochno.Text)
            Assert.Equal("City Vendor", form.corrdesc.Text)
        End Using
    End Sub

    <Fact>
    Public Sub StartedWithABranchAndANumberTheFormShowsThatVoucher()
        ResetDb(ThreeLines)
        Using form As WmsOtwUpdateForm = OpenForm("1", "000001")
            ' For SALES the reference label is expected to read "Inv Number". The totals are 5 + 3
            ' + 2 = 10 with 1 held.
            Assert.Equal({"000001", "C001", "Best Buyer", "SALES", "Inv Number", "10", "1"},
                         {form.vochno.Text, form.corrcode.Text, form.corrdesc.Text, form.trantype.Text, form.RefNoLabel.Text, form.TotalQty.Text, form.tholdqty.Text})
            Assert.Equal({"IT01 5/0", "IT02 3/1", "IT01 2/0"}, GridLines(form))
            Assert.True(form.cmdEdt.Enabled)
        End Using
    End Sub

    <Theory>
    <InlineData("cmdExt")>
    <InlineData("ExitToolStripMenuItem")>
    <InlineData("ExitToolStripMenuItem2")>
    Public Sub ExitClosesTheForm(ByVal item As String)
        ResetDb()
        Dim form As WmsOtwUpdateForm = OpenForm()
        ' Each exit item is read through a non-public instance property and clicked. The form is
        ' not in a Using block because closing it must dispose it.
        CType(form.GetType().GetProperty(item, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form), ToolStripItem).PerformClick()
        Application.DoEvents()
        Assert.True(form.IsDisposed)
    End Sub
End Class
