''' <summary>
''' Checks that Pick copies a reference document into a new outward voucher. A GRN is picked for
''' PURCHASE RETURNS and an invoice for SALES, and the voucher gets that document's uncancelled
''' ictran lines and its party from glmast. Each test seeds the database with ResetDb, opens the
''' form with OpenForm, and calls Answer before every click that may open dialogs. Answer clears
''' Shown and replaces the queued replies, so each assertion on Shown only sees the dialogs raised
''' since the last Answer call.
''' </summary>
Public Class PickTests
    ''' <summary>
    ''' Callers must seed ThreeLines first so that voucher 000001 of branch 1 exists. The form opens
    ''' in browse mode, where Pick stays disabled until New is clicked.
    ''' </summary>
    Private Function NewVoucherAfterAnExistingOne() As WmsOtwUpdateForm
        Dim form As WmsOtwUpdateForm = OpenForm("1", "000001")
        Assert.False(form.cmdPick.Enabled)
        form.cmdNew.PerformClick()
        Assert.True(form.cmdPick.Enabled)
        Return form
    End Function

    <Fact>
    Public Sub PickOfAGrnLoadsItsLiveLinesAndParty()
        ResetDb(ThreeLines.Concat(Documents).ToArray())
        Using form As WmsOtwUpdateForm = NewVoucherAfterAnExistingOne()
            form.trantype.Text = "PURCHASE RETURNS"
            ' Answer is given no replies, so Pick with an empty refno is expected to show no
            ' dialog and load no lines.
            Answer()
            form.cmdPick.PerformClick()
            Assert.Empty(Shown)
            Assert.Equal(0, form.DataGridView1.Rows.Count)
            form.refno.Text = "G001"
            ' The reference number is set but the branch selection is cleared, so Pick must refuse
            ' with a message, which the queued "OK" dismisses.
            form.refbrancode.SelectedIndex = -1
            Answer("OK")
            form.cmdPick.PerformClick()
            Assert.Equal({"Invalid Branch Selection!"}, Shown)
            form.refbrancode.SelectedValue = 1.0
            Answer("Yes")
            form.cmdPick.PerformClick()
            Assert.Equal({"Pick GRN / Purchase ?"}, Shown)
            ' G001 has 10 of IT01 with flag 0, 5 of IT02 with flag 1 and 7 of IT02 with a null
            ' flag. Only the flag-1 line is dropped, so a null flag counts as live, and the total
            ' is 10 + 7 = 17.
            Assert.Equal({"IT01 10/0", "IT02 7/0"}, GridLines(form))
            Assert.Equal({"Steel Bolt", "Copper Wire"}, form.DataGridView1.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("itemdesc").Value)).ToArray())
            Assert.Equal({"V001", "Acme Supplies", "17"}, {form.corrcode.Text, form.corrdesc.Text, form.TotalQty.Text})
        End Using
    End Sub

    <Fact>
    Public Sub PickOfAnInvoiceLoadsItsLiveLinesAndParty()
        ResetDb(ThreeLines.Concat(Documents).ToArray())
        Using form As WmsOtwUpdateForm = NewVoucherAfterAnExistingOne()
            form.trantype.Text = "SALES"
            form.refno.Text = "I001"
            Answer("Yes")
            form.cmdPick.PerformClick()
            Assert.Equal({"Pick Invoice ?"}, Shown)
            ' I001's header flag is null and it is still picked. Its flag-1 line (4 of IT01) is
            ' dropped, leaving only 3 of IT02.
            Assert.Equal({"IT02 3/0"}, GridLines(form))
            Assert.Equal({"C001", "Best Buyer", "3"}, {form.corrcode.Text, form.corrdesc.Text, form.TotalQty.Text})
        End Using
    End Sub

    <Fact>
    Public Sub WithAYearTagPickAndSaveUseThatYearsTables()
        ResetDb(Documents)
        ' Each table is copied to a "_y" twin, and then the plain glmast is emptied. Finding
        ' G001's party afterwards therefore proves that Pick reads the tagged tables.
        For Each table As String In {"glmast", "wmstran", "ictran", "glaccts", "icitems"}
            Sql("drop table if exists " & table & "_y")
            Sql("create table " & table & "_y as select * from " & table)
        Next
        Sql("delete from glmast")
        Using form As WmsOtwUpdateForm = OpenForm()
            ' The tag is set after the form opens and before New, so only the later Pick and Save
            ' see it.
            DLLModule.sYearTag = "_y"
            form.cmdNew.PerformClick()
            form.refno.Text = "G001"
            Answer("Yes")
            form.cmdPick.PerformClick()
            Assert.Equal({"V001", "Acme Supplies"}, {form.corrcode.Text, form.corrdesc.Text})
            Answer()
            form.cmdSav.PerformClick()
            Assert.Empty(Shown)
            Assert.Equal({"000001", "V001", "17"}, {form.vochno.Text, form.corrcode.Text, form.TotalQty.Text})
            ' The saved voucher's two lines must land in wmstran_y.
            Assert.Equal("2", Rows("select count(*) from wmstran_y where vochno='000001'").Rows(0)(0) & "")
        End Using
    End Sub

    <Fact>
    Public Sub AllHoldHoldsEveryLineThroughSave()
        ResetDb(Documents)
        Using form As WmsOtwUpdateForm = OpenForm()
            form.cmdNew.PerformClick()
            form.refno.Text = "G001"
            Answer("Yes")
            form.cmdPick.PerformClick()
            ' Hold sets each line's hold to its full quantity, so the hold total is 10 + 7 = 17.
            ' Save must then store 10/10 and 7/7 and keep G001 as the header's refno.
            form.cmdHold.PerformClick()
            Assert.Equal("17", form.tholdqty.Text)
            Answer()
            form.cmdSav.PerformClick()
            Assert.Empty(Shown)
            Assert.Equal({"IT01 10/10", "IT02 7/7"}, StoredLines("000001"))
            Assert.Equal("G001", Rows("select refno from glmast where vochtype='WOT'").Rows(0)(0))
        End Using
    End Sub
End Class
