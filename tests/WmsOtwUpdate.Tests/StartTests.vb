''' <summary>
''' Opening with no arguments on the bare seed must show browse mode with only New usable. The
''' header defaults come from branch 1 and the first stock type, and both combo boxes list the
''' seed's two rows.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub TheStartOpensTheScreenInBrowseMode()
        ResetDb()
        Using form As WmsOtwUpdateForm = OpenForm()
            Assert.StartsWith("Warehouse Stock Outward @ Demo Company (admin)", form.Text)
            Assert.True(form.cmdNew.Enabled)
            Assert.False(form.cmdSav.Enabled)
            Assert.False(form.cmdEdt.Enabled)
            Assert.Equal("WOT", form.vochtype.Text)
            Assert.Equal("1 - Main Warehouse", form.cmdSwBranch.Text)
            Assert.Equal(2, form.stocktypedesc.Items.Count)
            Assert.Equal("Good Stock", form.stocktypedesc.Text)
            Assert.Equal(2, form.refbrancode.Items.Count)
            Assert.Equal("Main Warehouse", form.refbrancode.Text)
            form.cmdNew.PerformClick()
            form.BAdd.PerformClick()
            ' A line added to a new voucher is expected to get store 2, even though store 1 exists
            ' for branch 1.
            Assert.Equal("2", form.DataGridView1.Rows(0).Cells("locacode").Value & "")
            Assert.Empty(Shown)
        End Using
    End Sub
End Class
