' Event handlers for a voucher form. They keep running quantity totals for the lines grid, switch
' the working branch, look up a reference number, and pick lines from a posted voucher into the
' grid. They also export the grid to CSV and print the saved voucher as an HTML report. The shared
' AddMode value gates the work: picking and reference lookup need AddMode of 1 or more, while a
' branch switch needs 0 or less. Every query is built in the shared mQuery string against tables
' named with the sYearTag suffix. Picking clears the grid, calls SetupGridView, adds the fetched
' lines and then calls RefrTotal, so the totals always follow the last fill.
Imports System.IO.StringReader
Imports System.Object
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Imports MySql.Data
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Data.DataTable
Imports System.Data.SqlTypes
Partial Public Class WmsOtwUpdateForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Walks every grid row once, adding each row's absolute qty into TotalQty and its signed
    ''' holdqty into tholdqty, and counting rows in mtranno. For example, qty values -3 and 5 give
    ''' 8, and holdqty values 2 and -1 give 1. A DBNull cell is jumped over by its GoTo, and Val
    ''' turns other non-numeric text into 0. Because of On Error Resume Next, a failing statement is
    ''' skipped and the loop carries on.
    ''' </summary>
    Private Sub RefrTotal()
        On Error Resume Next
        VarInitial()

        ' Both totals start at 0 because each row adds to the current text through Val, so
        ' leftover text would be summed in.
        TotalQty.Text = 0
        tholdqty.Text = 0
        mtranno = 0
        For cnt As Integer = 0 To DataGridView1.Rows.Count - 1
            mtranno = mtranno + 1
            If IsDBNull(DataGridView1.Rows(cnt).Cells("qty").Value) Then GoTo line1
            ' Math.Abs makes returned or negative quantities count as positive here, while holdqty
            ' below keeps its sign.
            TotalQty.Text = Val(TotalQty.Text) + Math.Abs(Val(DataGridView1.Rows(cnt).Cells("qty").Value))
line1:
            If IsDBNull(DataGridView1.Rows(cnt).Cells("holdqty").Value) Then GoTo line2
            tholdqty.Text = Val(tholdqty.Text) + Val(DataGridView1.Rows(cnt).Cells("holdqty").Value)
line2:

        Next
        ' Restores normal error raising so later code in the caller is not silently skipped.
        On Error GoTo 0

    End Sub

    Private Sub WmsOtwUpdateForm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    Private Sub cmdext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExt.Click
        Me.Close()
    End Sub

    Private Sub ExportToExcelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportToExcelToolStripMenuItem.Click
        ' Writes the grid's lines to a CSV file: the header texts, then one line per row, with the
        ' lookup button columns left out.
        Dim dlg As New SaveFileDialog
        dlg.Filter = "CSV files (*.csv)|*.csv"
        ' The suggested name joins the trimmed voucher type and number, so "ABC" and "17" give
        ' "ABC-17.csv".
        dlg.FileName = Trim(vochtype.Text) & "-" & Trim(vochno.Text) & ".csv"
        ' Cancelling the dialog leaves the disk untouched.
        If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub

        ' Columns are kept in collection order, not display order, and each one's Index is used to
        ' read the matching cell in every row.
        Dim cols = DataGridView1.Columns.Cast(Of DataGridViewColumn).Where(Function(c) Not TypeOf c Is DataGridViewButtonColumn).ToList
        Dim lines As New List(Of String)
        lines.Add(String.Join(",", cols.Select(Function(c) CsvField(c.HeaderText))))
        For Each row As DataGridViewRow In DataGridView1.Rows
            ' Concatenating with an empty string turns a Nothing cell into an empty field instead
            ' of failing.
            lines.Add(String.Join(",", cols.Select(Function(c) CsvField(row.Cells(c.Index).Value & ""))))
        Next
        ' An existing file at the chosen path is overwritten.
        IO.File.WriteAllLines(dlg.FileName, lines)
    End Sub

    ''' <summary>
    ''' Every field is quoted and inner quotes are doubled, so ab"c becomes "ab""c" and any commas
    ''' inside stay in one field.
    ''' </summary>
    Private Shared Function CsvField(ByVal value As String) As String
        Return """" & Replace(value, """", """""") & """"
    End Function

    Private Sub ExitToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem2.Click
        Me.Close()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub cmdSwBranch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSwBranch.Click
        Dim dbbranch As String
        Dim dtbr As DataTable
        Dim bc As Integer
        Dim bn As String

        ' Switching is refused while AddMode is above zero, so a record being entered cannot move
        ' to another branch.
        If AddMode <= 0 Then
            dbbranch = HelpShow("brancode", Me.Name, brancode.Text, "brancode", Val(brancode.Text), "")
            ' An empty result from HelpShow means nothing was chosen, and everything is left as it
            ' was.
            If Len(Trim(dbbranch)) > 0 Then
                brancode.Text = dbbranch
                bc = Val(brancode.Text)
                bn = ""
                dtbr = GetADBranches(brancode.Text)
                ' If the branch is not found or has no description, the caption shows only the
                ' code, as in "3 - ".
                If dtbr.Rows.Count > 0 Then
                    If Not IsDBNull(dtbr.Rows(0)("brandesc")) Then
                        bn = Trim(dtbr.Rows(0)("brandesc"))
                    End If
                End If
                cmdSwBranch.Text = bc & " - " & bn
                ' AddMode and CurRec are reset to VariantType.Empty, which is 0, before InitReco
                ' reloads the form for the new branch.
                AddMode = VariantType.Empty
                CurRec = VariantType.Empty
                InitReco()
            End If
        End If
    End Sub

    Private Sub cartamnt_TextChanged(sender As Object, e As EventArgs)
        ' Totals are recomputed only while AddMode is 1 or more.
        If AddMode >= 1 Then
            RefrTotal()
        End If
    End Sub

    Private Sub trantype_SelectedIndexChanged(sender As Object, e As EventArgs) Handles trantype.SelectedIndexChanged
    End Sub

    Private Sub trantype_TextChanged(sender As Object, e As EventArgs) Handles trantype.TextChanged
        If AddMode >= 1 Then
            ' UCase makes the match ignore case, and any other transaction type leaves both
            ' captions unchanged.
            Select Case UCase(trantype.Text)
                Case "PURCHASE RETURNS"
                    RefNoLabel.Text = "GRN Number"
                    txtcorrcode.Text = "Vendor Id"
                Case "SALES"
                    RefNoLabel.Text = "Inv Number"
                    txtcorrcode.Text = "Customer Id"
                Case "OTHERS"
                    RefNoLabel.Text = "Ref Number"
                    txtcorrcode.Text = "Ref Id"
            End Select
        End If
    End Sub

    Private Sub h_refno_Click(sender As Object, e As EventArgs) Handles h_refno.Click
        ' Purchase returns search the GRN list and every other type searches the invoice list,
        ' filtered by the selected reference branch and the current party code.
        If AddMode >= 1 Then
            If trantype.Text = "PURCHASE RETURNS" Then
                refno.Text = HelpShow("WMS_GRNNO", Me.Name, vochtype.Text, "refno", Val(refbrancode.SelectedValue), corrcode.Text)
                refno.Focus()
            Else
                refno.Text = HelpShow("WMS_INVNO", Me.Name, vochtype.Text, "refno", Val(refbrancode.SelectedValue), corrcode.Text)
                refno.Focus()
            End If
        End If
    End Sub


    Private Sub cmdPick_Click(sender As Object, e As EventArgs) Handles cmdPick.Click
        Dim rcode
        Dim dbacct As DataTable
        Dim dbitem As DataTable
        Dim dbgrn As DataTable
        Dim l_row As Integer
        Dim dbinv As DataTable
        Dim dbitem1 As DataTable
        Dim dbacct1 As DataTable
        Dim l_row1 As Integer

        ' Each guard jumps to the closing label, so nothing is queried without add mode, a
        ' reference number and a branch value above zero.
        If AddMode < 1 Then GoTo line1
        If Len(Trim(refno.Text)) = 0 Then GoTo line1
        If Val(refbrancode.SelectedValue) <= 0 Then MsgBox("Invalid Branch Selection!") : refbrancode.Focus() : GoTo line1
        ' Purchase returns read vouchers of type 'PRT' and every other type reads 'CSL'. Both
        ' branches then run the same steps: header, party name, grid reset, lines and totals.
        If trantype.Text = "PURCHASE RETURNS" Then
            rcode = MsgBox("Pick GRN / Purchase ?", MsgBoxStyle.YesNo, "Question")
            If rcode = MsgBoxResult.Yes Then
                mQuery = "select a.* "
                mQuery = mQuery & "from glmast" & sYearTag & " a "
                mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) "
                mQuery = mQuery & "and a.brancode=" & Val(refbrancode.SelectedValue) & " "
                ' Single quotes in the reference number are doubled so the value stays inside the
                ' SQL string literal.
                mQuery = mQuery & "and a.vochtype='PRT' and a.vochno='" & Replace(Trim(refno.Text), "'", "''") & "' "
                mQuery = mQuery & "order by a.brancode,a.vochtype,a.vochno "
                dbgrn = getdata(dsnCompType, dsnCompStr, mQuery)
                If dbgrn.Rows.Count >= 1 Then
                    ' If no header matches, corrcode keeps its earlier value, and the name below
                    ' is still looked up for it.
                    corrcode.Text = IIf(IsDBNull(dbgrn.Rows(0)("corrcode")), "", dbgrn.Rows(0)("corrcode"))
                End If
                corrdesc.Text = ""
                mQuery = "Select acctdesc from glaccts" & sYearTag & " where brancode=" & Val(refbrancode.SelectedValue) & " and acctcode='" & Replace(corrcode.Text, "'", "''") & "' "
                dbacct = getdata(dsnCompType, dsnCompStr, mQuery)
                If dbacct.Rows.Count >= 1 Then
                    corrdesc.Text = IIf(IsDBNull(dbacct.Rows(0)("acctdesc")), "", dbacct.Rows(0)("acctdesc"))
                End If

                ' Rows are cleared before SetupGridView, so the grid is rebuilt empty before any
                ' picked line is added.
                DataGridView1.Rows.Clear()
                SetupGridView()
                mQuery = "Select b.tranno,b.locacode,b.itemcode,c.refitemcode,c.itemdesc,b.pkngunit,b.qty "
                mQuery = mQuery & "From (ictran" & sYearTag & " b "
                mQuery = mQuery & "left join icitems" & sYearTag & " c on c.itemcode=b.itemcode) "
                mQuery = mQuery & "where ifnull(b.iscancel,0)<=0 "
                mQuery = mQuery & "and b.vochtype='PRT' and b.brancode=" & Val(refbrancode.SelectedValue) & " "
                mQuery = mQuery & "and b.vochno='" & Replace(Trim(refno.Text), "'", "''") & "' "
                mQuery = mQuery & "order by b.tranno "
                dbitem = getdata(dsnCompType, dsnCompStr, mQuery)
                For l_row = 0 To dbitem.Rows.Count - 1
                    If Not IsDBNull(dbitem.Rows(l_row)("itemcode")) Then
                        Dim istr As String()
                        ' Array positions must match the grid's column order: tranno, locacode, an
                        ' empty slot, itemcode, an empty slot, refitemcode, an empty slot,
                        ' itemdesc, qty, and a final 0. Null text fields become a single space,
                        ' and null numbers become 0.
                        istr = {IIf(IsDBNull(dbitem.Rows(l_row)("tranno")), 0, dbitem.Rows(l_row)("tranno")), _
                        IIf(IsDBNull(dbitem.Rows(l_row)("locacode")), " ", dbitem.Rows(l_row)("locacode")), _
                        "", _
                        IIf(IsDBNull(dbitem.Rows(l_row)("itemcode")), " ", dbitem.Rows(l_row)("itemcode")), _
                        "", _
                        IIf(IsDBNull(dbitem.Rows(l_row)("refitemcode")), " ", dbitem.Rows(l_row)("refitemcode")), _
                        "", _
                        IIf(IsDBNull(dbitem.Rows(l_row)("itemdesc")), " ", dbitem.Rows(l_row)("itemdesc")), _
                        IIf(IsDBNull(dbitem.Rows(l_row)("qty")), 0, dbitem.Rows(l_row)("qty")), 0}
                        DataGridView1.Rows.Add(istr)
                    End If
                Next

                ' Totals are refreshed only after every picked line has been added.
                RefrTotal()
            End If
        Else
            ' Mirrors the purchase-return path, with 'CSL' in both the header and line queries.
            rcode = MsgBox("Pick Invoice ?", MsgBoxStyle.YesNo, "Question")
            If rcode = MsgBoxResult.Yes Then
                mQuery = "select a.* "
                mQuery = mQuery & "from glmast" & sYearTag & " a "
                mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) "
                mQuery = mQuery & "and a.brancode=" & Val(refbrancode.SelectedValue) & " "
                mQuery = mQuery & "and a.vochtype='CSL' and a.vochno='" & Replace(Trim(refno.Text), "'", "''") & "' "
                mQuery = mQuery & "order by a.brancode,a.vochtype,a.vochno "
                dbinv = getdata(dsnCompType, dsnCompStr, mQuery)
                If dbinv.Rows.Count >= 1 Then
                    corrcode.Text = IIf(IsDBNull(dbinv.Rows(0)("corrcode")), "", dbinv.Rows(0)("corrcode"))
                End If
                corrdesc.Text = ""
                mQuery = "Select acctdesc from glaccts" & sYearTag & " where brancode=" & Val(refbrancode.SelectedValue) & " and acctcode='" & Replace(corrcode.Text, "'", "''") & "' "
                dbacct1 = getdata(dsnCompType, dsnCompStr, mQuery)
                If dbacct1.Rows.Count >= 1 Then
                    corrdesc.Text = IIf(IsDBNull(dbacct1.Rows(0)("acctdesc")), "", dbacct1.Rows(0)("acctdesc"))
                End If

                DataGridView1.Rows.Clear()
                SetupGridView()
                mQuery = "Select b.tranno,b.locacode,b.itemcode,c.refitemcode,c.itemdesc,b.pkngunit,b.qty "
                mQuery = mQuery & "From (ictran" & sYearTag & " b "
                mQuery = mQuery & "left join icitems" & sYearTag & " c on c.itemcode=b.itemcode) "
                mQuery = mQuery & "where ifnull(b.iscancel,0)<=0 "
                mQuery = mQuery & "and b.vochtype='CSL' and b.brancode=" & Val(refbrancode.SelectedValue) & " "
                mQuery = mQuery & "and b.vochno='" & Replace(Trim(refno.Text), "'", "''") & "' "
                mQuery = mQuery & "order by b.tranno "
                dbitem1 = getdata(dsnCompType, dsnCompStr, mQuery)
                For l_row1 = 0 To dbitem1.Rows.Count - 1
                    If Not IsDBNull(dbitem1.Rows(l_row1)("itemcode")) Then
                        Dim istr1 As String()
                        istr1 = {IIf(IsDBNull(dbitem1.Rows(l_row1)("tranno")), 0, dbitem1.Rows(l_row1)("tranno")), _
                        IIf(IsDBNull(dbitem1.Rows(l_row1)("locacode")), " ", dbitem1.Rows(l_row1)("locacode")), _
                        "", _
                        IIf(IsDBNull(dbitem1.Rows(l_row1)("itemcode")), " ", dbitem1.Rows(l_row1)("itemcode")), _
                        "", _
                        IIf(IsDBNull(dbitem1.Rows(l_row1)("refitemcode")), " ", dbitem1.Rows(l_row1)("refitemcode")), _
                        "", _
                        IIf(IsDBNull(dbitem1.Rows(l_row1)("itemdesc")), " ", dbitem1.Rows(l_row1)("itemdesc")), _
                        IIf(IsDBNull(dbitem1.Rows(l_row1)("qty")), 0, dbitem1.Rows(l_row1)("qty")), 0}
                        DataGridView1.Rows.Add(istr1)
                    End If
                Next

                RefrTotal()
            End If
        End If
' Every guard failure and every "No" answer ends here.
line1:
    End Sub

    ''' <summary>
    ''' Prints the voucher shown in brancode, vochtype and vochno. The glmast header is joined to
    ''' its wmstran lines, the party account, the item master and the item brand, so each line gives
    ''' one row with the header fields repeated on every row. Because of the left join, a header
    ''' without lines still gives one row whose line fields are null. ConvertToHtml turns the table
    ''' into the page for the modal viewer.
    ''' </summary>
    Private Sub cmdPrnt_Click(sender As Object, e As EventArgs) Handles cmdPrnt.Click
        TabControl1.SelectedTab = TabPage1

        ' The busy cursor is reset on both the empty-result path and the success path.
        Me.Cursor = Cursors.AppStarting
        mQuery = "select a.brancode,a.vochtype,a.vochno,a.vochdate,a.refbrancode,a.refno,a.refdate,a.remarks,a.trantype,"
        mQuery = mQuery & "a.corrcode as PrtyCode,c.acctdesc as PrtyName,"
        mQuery = mQuery & "a.address as PrtyAddr,a.telno as PrtyTel,c.strno as PrtyGST,"
        mQuery = mQuery & "a.footer1,a.footer2,"
        mQuery = mQuery & "b.tranno,b.locacode,b.itemcode,d.refitemcode,d.itemdesc,d.packsize,d.pkngunit,"
        mQuery = mQuery & "g.branddesc as itembrand,"
        mQuery = mQuery & "b.qty,b.freeqty,b.rate,b.amount,b.discpct,b.discamnt,b.staxpct,b.staxamnt,b.netamnt "
        mQuery = mQuery & "from (((((glmast" & sYearTag & " a "
        mQuery = mQuery & "left join wmstran" & sYearTag & " b on b.brancode=a.brancode and b.vochtype=a.vochtype and b.vochno=a.vochno) "
        ' The party account is matched under the reference branch, not under the voucher's own
        ' branch.
        mQuery = mQuery & "left join glaccts" & sYearTag & " c on c.brancode=a.refbrancode and c.acctcode=a.corrcode) "
        mQuery = mQuery & "left join icitems" & sYearTag & " d on d.itemcode=b.itemcode) "
        mQuery = mQuery & "left join glaccts" & sYearTag & " e on e.brancode=a.refbrancode and e.acctcode=a.spercode) "
        mQuery = mQuery & "left join icitembrands g on g.brandcode=d.brandcode) "
        mQuery = mQuery & "where a.brancode=" & Val(brancode.Text) & " "
        mQuery = mQuery & "and a.vochtype='" & Replace(vochtype.Text, "'", "''") & "' "
        mQuery = mQuery & "and a.vochno='" & Replace(vochno.Text, "'", "''") & "' "
        Dim dt As DataTable = getdata(dsnCompType, dsnCompStr, mQuery)
        ' An empty result means no glmast header matches the branch, type and number.
        If dt.Rows.Count <= 0 Then
            Me.Cursor = Cursors.Default
            MsgBox("Data not exist for selected criteria")
            Return
        Else

            Me.Cursor = Cursors.Default
            Dim sHTML As String = ConvertToHtml(dt)
            Dim rpt As New ShowHTMLRpt
            With rpt
                .WebBrowser1.DocumentText = sHTML
                .ShowDialog()
                ' Dispose is called after ShowDialog returns, because a form shown modally is only
                ' hidden when it closes.
                .Dispose()
            End With
        End If
    End Sub

End Class
