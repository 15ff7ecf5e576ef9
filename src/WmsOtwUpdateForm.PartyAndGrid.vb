' Handles a ledger account lookup field and the line-item grid of a warehouse transaction form.
' The account code opens the shared help picker from a button or F2, and on leaving the field its
' description is read from the year-suffixed glaccts table. PopulateDataGridView clears the rows
' and rebuilds the columns through SetupGridView, then loads the current voucher's lines from
' wmstran joined to icitems. While AddMode is at least 1, grid clicks, finished edits and F2 all
' go to Datagridupdate1. Deleting a row refreshes the totals through RefrTotal.
Imports System.Data.DataSet
Imports System.Data.Odbc
Imports MySql.Data.MySqlClient
Imports System.ComponentModel
Imports System.Data.Common


Partial Public Class WmsOtwUpdateForm
    Inherits System.Windows.Forms.Form

    Private Sub h_corrcode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles h_corrcode.Click
        ' The picker is offered only in add or edit mode (AddMode >= 1). It gets the current text
        ' and the branch chosen in refbrancode, and its return value replaces the text.
        If AddMode >= 1 Then
            corrcode.Text = HelpModule.HelpShow("acctcode", Me.Name, corrcode.Text, "acctcode", Val(refbrancode.selectedvalue), "")
            corrcode.Focus()
        End If
    End Sub
    Private Sub corrcode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles corrcode.KeyDown
        If AddMode >= 1 Then
            ' F2 does the same as the help button, so keyboard users need not click.
            If e.KeyCode = Keys.F2 Then
                corrcode.Text = HelpModule.HelpShow("acctcode", Me.Name, corrcode.Text, "acctcode", Val(refbrancode.selectedvalue), "")
                corrcode.Focus()
            End If
        End If
    End Sub
    Private Sub corrcode_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles corrcode.LostFocus
        Dim cdt As DataTable
        ' The description is cleared first, so a blank or unknown code never leaves a stale
        ' description behind.
        corrdesc.Text = ""

        ' The length is used as a Boolean: any nonzero length counts as true, so a blank or
        ' all-space code skips the lookup.
        If Len(Trim(corrcode.Text)) Then
            ' Backslashes and single quotes are doubled before the code is placed inside the
            ' quoted literal. The table name takes the sYearTag suffix, and the branch comes from
            ' refbrancode.
            mQuery = "Select * from glaccts" & sYearTag & " where brancode=" & Val(refbrancode.selectedvalue) & " and acctcode='" & Replace(Replace(corrcode.Text, "\", "\\"), "'", "''") & "' "
            cdt = getdata(dsnCompType, dsnCompStr, mQuery)
            ' A null acctdesc shows as empty. If no row is found, only add or edit mode warns and
            ' returns focus; in view mode an unknown code just leaves the description blank.
            If cdt.Rows.Count >= 1 Then
                corrdesc.Text = IIf(IsDBNull(cdt.Rows(0)("acctdesc")) = True, "", cdt.Rows(0)("acctdesc"))
            ElseIf AddMode >= 1 Then
                MsgBox("Invalid Code, Please re-enter correct one!")
                corrcode.Focus()
            End If
        End If
    End Sub
    Private Sub BAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BAdd.Click
        On Error Resume Next
        With DataGridView1
            ' Only the first cell is supplied, so the new row's tranno is the row count plus one
            ' as a Double. For example, with 3 rows the new line is numbered 4. The other cells
            ' start empty.
            .Rows.Add(New Object() {DataGridView1.Rows.Count + 1.0})
            ' The new line's store defaults to mlocacode_defa. Under Resume Next, a failure here,
            ' such as ToString on a null default, leaves the store cell empty without an error.
            .Rows(DataGridView1.Rows.Count - 1).Cells("locacode").Value = mlocacode_defa.ToString
        End With
        On Error GoTo 0
        DataGridView1.Focus()
    End Sub
    Private Sub BDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BDel.Click
        On Error Resume Next
        ' The placeholder new row is never removed. With no current row, the error is skipped by
        ' Resume Next. The remaining rows keep their tranno values.
        If Not DataGridView1.CurrentRow.IsNewRow Then
            DataGridView1.Rows.Remove(DataGridView1.CurrentRow)
        End If
        On Error GoTo 0
        ' Totals are recalculated whether or not a row was actually removed.
        RefrTotal()
    End Sub
    ''' <summary>
    ''' The column order must match the ten positional values that PopulateDataGridView puts in each
    ''' row. Adding, removing or reordering a column here needs the same change there. Each button
    ''' column sits right after the code it looks up.
    ''' </summary>
    Private Sub SetupGridView()

        Dim tranno As New DataGridViewTextBoxColumn
        With tranno
            .HeaderText = "#."
            .Name = "tranno"
            .DataPropertyName = "tranno"
            .Width = 35
            ' A Double type matches the Count + 1.0 value that BAdd writes. The column is
            ' read-only, so line numbers change only in code.
            .ValueType = GetType(Double)
            .ReadOnly = True
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        End With

        Dim locacode As New DataGridViewTextBoxColumn
        With locacode
            .HeaderText = "Store"
            .Name = "locacode"
            .DataPropertyName = "locacode"
            .ValueType = GetType(String)
            .Width = 75
            .ReadOnly = False
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Visible = True
        End With

        Dim locahelp As New DataGridViewButtonColumn
        With locahelp
            .HeaderText = ">"
            .Text = ">"
            .Name = "h_locacode"
            .DataPropertyName = "h_locacode"
            .Width = 20
            .ReadOnly = True
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .ValueType = GetType(String)
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Visible = True
        End With

        Dim itemcode As New DataGridViewTextBoxColumn
        With itemcode
            .HeaderText = "ItemCode"
            .Name = "itemcode"
            .DataPropertyName = "itemcode"
            .ValueType = GetType(String)
            .Width = 75

            .ReadOnly = False
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With

        Dim itemhelp As New DataGridViewButtonColumn
        With itemhelp
            .HeaderText = ">"
            .Text = ">"
            .Width = 20
            .Name = "h_itemcode"
            .DataPropertyName = "h_itemcode"
            .ReadOnly = True
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .ValueType = GetType(String)
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With

        Dim refitemcode As New DataGridViewTextBoxColumn
        With refitemcode
            .HeaderText = "Ref ItemCode"
            .ValueType = GetType(String)
            .Name = "refitemcode"
            .DataPropertyName = "refitemcode"
            .Width = 75
            .ReadOnly = False
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .DefaultCellStyle.BackColor = Color.White
        End With

        Dim refitemhelp As New DataGridViewButtonColumn
        With refitemhelp
            .HeaderText = ">"
            .Text = ">"
            .Name = "h_refitemcode"
            .DataPropertyName = "h_refitemcode"
            .Width = 20
            .ReadOnly = True
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .ValueType = GetType(String)
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With

        Dim itemdesc As New DataGridViewTextBoxColumn
        With itemdesc
            .HeaderText = "Description"
            .Name = "itemdesc"
            .DataPropertyName = "itemdesc"
            .ValueType = GetType(String)
            .Width = 250
            .ReadOnly = True
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With
        ' Quantities accept decimals, up to 15 typed characters, and display with four decimals.
        ' For example, 1234.5 shows as 1,234.5000.
        Dim qty As New DataGridViewNumericTextBoxColumn
        With qty
            .HeaderText = "Quantity"
            .Name = "qty"
            .DataPropertyName = "qty"
            .AllowDecimal = True
            .Width = 75
            .ReadOnly = False
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .ValueType = GetType(Decimal)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .MaxInputLength = 15
            .DefaultCellStyle.Format = "#,##0.0000"
        End With
        Dim holdqty As New DataGridViewNumericTextBoxColumn
        With holdqty
            .HeaderText = "Hold-Qty"
            .Name = "holdqty"
            .DataPropertyName = "holdqty"
            .AllowDecimal = True
            .Width = 75
            .ReadOnly = False
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .ValueType = GetType(Decimal)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .MaxInputLength = 15
            .DefaultCellStyle.Format = "#,##0.0000"
        End With

        With DataGridView1
            ' With user adding and deleting turned off, rows are added and removed only through
            ' BAdd and BDel.
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToResizeColumns = True

            ' Columns are cleared first so that repeated calls from PopulateDataGridView do not
            ' stack duplicate columns.
            .Columns.Clear()
            .Columns.Add(tranno)
            .Columns.Add(locacode)
            .Columns.Add(locahelp)
            .Columns.Add(itemcode)
            .Columns.Add(itemhelp)
            .Columns.Add(refitemcode)
            .Columns.Add(refitemhelp)
            .Columns.Add(itemdesc)
            .Columns.Add(qty)
            .Columns.Add(holdqty)

            .Refresh()
            ' When Inv_Itembase is "ITEMCODE", itemcode and its help button are the entry fields.
            ' Any other value makes refitemcode the entry field. The editable column is white and
            ' the locked one lavender.
            If Inv_Itembase = "ITEMCODE" Then
                .Columns("itemcode").ReadOnly = False
                .Columns("h_itemcode").ReadOnly = False
                .Columns("refitemcode").ReadOnly = True
                .Columns("h_refitemcode").ReadOnly = True
                .Columns("itemcode").DefaultCellStyle.BackColor = Color.White
                .Columns("refitemcode").DefaultCellStyle.BackColor = Color.Lavender
            Else
                .Columns("itemcode").ReadOnly = True
                .Columns("h_itemcode").ReadOnly = True
                .Columns("refitemcode").ReadOnly = False
                .Columns("h_refitemcode").ReadOnly = False
                .Columns("itemcode").DefaultCellStyle.BackColor = Color.Lavender
                .Columns("refitemcode").DefaultCellStyle.BackColor = Color.White
            End If
        End With
    End Sub
    Private Sub PopulateDataGridView()
        Dim idt As DataTable
        ' Rows are cleared before SetupGridView runs. The grid is emptied even when no voucher
        ' number is set.
        DataGridView1.Rows.Clear()
        SetupGridView()

        ' Lines load only when vochno is not blank. The query filters on brancode.Text, not
        ' refbrancode, plus the escaped vochtype and vochno, ordered by tranno.
        If Len(Trim(vochno.Text)) Then
            mQuery = "Select b.tranno,b.locacode,b.itemcode,c.refitemcode,c.itemdesc,b.qty,b.holdqty "
            mQuery &= "From (wmstran" & sYearTag & " b "
            ' The left join keeps lines whose item is missing from icitems. Those lines show a
            ' blank reference code and description.
            mQuery &= "left join icitems" & sYearTag & " c on c.itemcode=b.itemcode) "
            mQuery &= "where b.brancode=" & Val(brancode.Text) & " "
            mQuery &= "and b.vochtype='" & Replace(Replace(vochtype.Text, "\", "\\"), "'", "''") & "' and b.vochno='" & Replace(Replace(vochno.Text, "\", "\\"), "'", "''") & "' "
            mQuery &= "order by b.tranno "

            idt = DBFunctions.getdata(DBFunctions.dsnCompType, DBFunctions.dsnCompStr, mQuery)

            For id = 0 To idt.Rows.Count - 1
                If IsDBNull(idt.Rows(id).Item("itemcode")) = False Then
                    ' Every value goes into a String array. Null text fields become a single
                    ' space, null quantities become 0, and the three button columns get empty
                    ' strings. The grid converts each value to its column's ValueType.
                    Dim row As String() = New String() {id + 1, _
                    IIf(IsDBNull(idt.Rows(id).Item("locacode")) = True, " ", idt.Rows(id).Item("locacode")), _
                    "", _
                    IIf(IsDBNull(idt.Rows(id).Item("itemcode")) = True, " ", idt.Rows(id).Item("itemcode")), _
                    "", _
                    IIf(IsDBNull(idt.Rows(id).Item("refitemcode")) = True, " ", idt.Rows(id).Item("refitemcode")), _
                    "", _
                    IIf(IsDBNull(idt.Rows(id).Item("itemdesc")) = True, " ", idt.Rows(id).Item("itemdesc")), _
                    IIf(IsDBNull(idt.Rows(id).Item("qty")) = True, 0, idt.Rows(id).Item("qty")), _
                    IIf(IsDBNull(idt.Rows(id).Item("holdqty")) = True, 0, idt.Rows(id).Item("holdqty"))}
                    DataGridView1.Rows.Add(row)
                End If
            Next
        End If
    End Sub

    Private Sub DataGridView1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.Click
        On Error Resume Next
        If AddMode >= 1 Then
            ' The current row's store, item code and description are copied into the form's text
            ' boxes. A missing row or a null cell is ignored under Resume Next.
            locacode.Text = DataGridView1.CurrentRow.Cells("locacode").Value
            itemcode.Text = DataGridView1.CurrentRow.Cells("itemcode").Value
            itemdesc.Text = DataGridView1.CurrentRow.Cells("itemdesc").Value
        End If
        On Error GoTo 0
    End Sub
    Private Sub DataGridView1_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError
        ' Cancelling stops the grid's default error dialog when a cell value cannot be converted,
        ' such as letters typed into a quantity.
        e.Cancel = True
    End Sub
    Private Sub DataGridView1_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If AddMode >= 1 Then
            ' A click passes the clicked row with both flags False. A finished edit, below, passes
            ' True as the third argument.
            Datagridupdate1(e.RowIndex, False, False)
        End If
    End Sub
    Private Sub DataGridView1_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        If AddMode >= 1 Then
            Datagridupdate1(e.RowIndex, False, True)
        End If
    End Sub
    Private Sub DataGridView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown
        If AddMode >= 1 Then
            Select Case e.KeyCode
                Case Keys.F2
                    ' F2 passes row index 0, not the current row, with both flags True.
                    Datagridupdate1(0, True, True)
            End Select
        End If
    End Sub
    Private Sub DataGridView1_UserDeletedRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles DataGridView1.UserDeletedRow
        ' Totals are recalculated after the grid removes a row.
        RefrTotal()
    End Sub
End Class
