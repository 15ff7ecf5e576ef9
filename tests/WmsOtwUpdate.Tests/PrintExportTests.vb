''' <summary>
''' Checks Print and CSV export of voucher 000001, which is loaded from branch and number arguments.
''' Print queues no replies, so the report viewer is closed and recorded by its title. The
''' non-public ConvertToHtml is then invoked by reflection on a joined line table, and the test
''' looks for header, line and total fragments. Export replies to the save dialog with a temp path;
''' Shown holds the file name the dialog proposed.
''' </summary>
Public Class PrintExportTests
    <Fact>
    Public Sub PrintRunsTheReportAndOpensTheNote()
        ResetDb(ThreeLines)
        Using form As WmsOtwUpdateForm = OpenForm("1", "000001")
            Answer()
            form.cmdPrnt.PerformClick()
            Assert.Equal({"Report"}, Shown)
            ' The query supplies the columns that ConvertToHtml is given here: tranno, code,
            ' description, unit and quantity, ordered by tranno.
            Dim lines As DataTable = Rows("select b.tranno,b.itemcode,d.itemdesc,d.pkngunit,b.qty from wmstran b left join icitems d on d.itemcode=b.itemcode order by b.tranno")
            Dim html As String = form.GetType().GetMethod("ConvertToHtml", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form, {lines})
            ' Each line cell has a blue border and shows quantities to four decimals. The total of
            ' 5 + 3 + 2 = 10 is expected in a black-bordered cell.
            For Each part As String In {"<h1>DEMO COMPANY", "WOT - 000001", "01-Dec-2026", "SALES", "Good Stock", "C001 Best Buyer", "first",
                                         ">1</td><td align='left' valign='top' style='border: solid 1px blue;'>IT01</td><td align='left' valign='top' style='border: solid 1px blue;'>Steel Bolt</td><td align='left' valign='top' style='border: solid 1px blue;'>BOX</td><td align='right' valign='top' style='border: solid 1px blue;'>5.0000<",
                                         "Copper Wire", "solid 1px black;'>10</td>"}
                Assert.Contains(part, html)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub ExportWritesTheGridsLinesToACsvFile()
        ResetDb(ThreeLines)
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "wot-export-test.csv")
        ' Any earlier file is removed, so the lines read later come from this export.
        IO.File.Delete(file)
        Using form As WmsOtwUpdateForm = OpenForm("1", "000001")
            Answer(file)
            form.ExportToExcelToolStripMenuItem.PerformClick()
            ' The proposed name is built from the voucher type and number.
            Assert.Equal({"WOT-000001.csv"}, Shown)
        End Using
        ' The file is read only after the form is disposed. Every value is quoted and quantities
        ' have four decimals; the Store column is locacode and Ref ItemCode comes from icitems.
        Assert.Equal({"""#."",""Store"",""ItemCode"",""Ref ItemCode"",""Description"",""Quantity"",""Hold-Qty""",
                      """1"",""1"",""IT01"",""R-01"",""Steel Bolt"",""5.0000"",""0.0000""",
                      """2"",""1"",""IT02"",""R-02"",""Copper Wire"",""3.0000"",""1.0000""",
                      """3"",""2"",""IT01"",""R-01"",""Steel Bolt"",""2.0000"",""0.0000"""}, IO.File.ReadAllLines(file))
    End Sub
End Class
