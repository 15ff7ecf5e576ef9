''' <summary>
''' The lookup of the program: lists the rows of a type in a modal dialog and returns the
''' chosen row's field, "" when cancelled or when the type lists nothing.
''' </summary>
Public Module HelpModule
    ''' <summary>
    ''' Live rows have a null iscancel or one not above zero.
    ''' </summary>
    Private Const LiveRows As String = "(iscancel is null or iscancel<=0)"

    ''' <summary>
    ''' sType picks the query, in any letter case. An unknown type returns "" without a dialog.
    ''' sBranch goes through Val, so "12A" reads as branch 12. sField must name a column of the
    ''' chosen query, since its value is the result.
    ''' </summary>
    Public Function HelpShow(ByVal sType As String, ByVal sFormName As String, ByVal sValue As String, ByVal sField As String, ByVal sBranch As String, ByVal sCond As String) As String
        Dim dt As DataTable
        Select Case UCase(sType)
            Case "VOCHNO"
                ' sValue is used only here, as the voucher type.
                dt = getdata(dsnCompType, dsnCompStr, "select vochno,vochdate,corrcode,corrdesc,iscancel from glmast" & sYearTag & " where brancode=@p0 and vochtype=@p1 order by vochno", Val(sBranch), sValue)
            Case "ACCTCODE"
                dt = getdata(dsnCompType, dsnCompStr, "select acctcode,acctdesc from glaccts" & sYearTag & " where brancode=@p0 order by acctcode", Val(sBranch))
            Case "LOCACODE"
                dt = getdata(dsnCompType, dsnCompStr, "select locacode,locadesc from icloca" & sYearTag & " where brancode=@p0 and " & LiveRows & " and (inactive is null or inactive<=0) order by locacode", Val(sBranch))
            Case "ITEMCODE", "REFITEMCODE"
                ' sType is itself a column name here, so the list is sorted by the code being
                ' looked up.
                dt = getdata(dsnCompType, dsnCompStr, "select itemcode,refitemcode,itemdesc from icitems" & sYearTag & " where " & LiveRows & " and (inactive is null or inactive<=0) order by " & sType)
            Case "BRANCODE"
                dt = getdata(dsnCompType, dsnCompStr, "select brancode,brandesc from adbranches order by brancode")
            Case "WMS_GRNNO", "WMS_INVNO"
                ' WMS_GRNNO lists PRT vouchers and WMS_INVNO lists CSL ones. A blank trimmed sCond
                ' makes @p2='' true, so every corrcode is listed. vochno is renamed refno, so
                ' sField must be refno.
                dt = getdata(dsnCompType, dsnCompStr, "select vochno as refno,vochdate,corrcode,corrdesc from glmast" & sYearTag & " where brancode=@p0 and vochtype=@p1 and " & LiveRows & " and (@p2='' or corrcode=@p2) order by vochno", Val(sBranch), IIf(UCase(sType) = "WMS_GRNNO", "PRT", "CSL"), Trim(sCond))
            Case Else
                Return ""
        End Select

        Using frm As New Form, grid As New DataGridView, cmdOK As New Button, cmdCancel As New Button
            frm.Name = "HelpForm"
            frm.Text = "Select " & sField
            frm.StartPosition = FormStartPosition.CenterParent
            frm.Size = New Size(560, 400)
            grid.Name = "grid"
            grid.Dock = DockStyle.Fill
            grid.ReadOnly = True
            grid.AllowUserToAddRows = False
            grid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            grid.DataSource = dt
            cmdOK.Text = "OK"
            cmdOK.DialogResult = DialogResult.OK
            cmdOK.Dock = DockStyle.Bottom
            cmdCancel.Text = "Cancel"
            cmdCancel.DialogResult = DialogResult.Cancel
            cmdCancel.Dock = DockStyle.Bottom
            ' The Fill grid is added first, so it is docked last and gets only the space above the
            ' two bottom-docked buttons.
            frm.Controls.AddRange(New Control() {grid, cmdOK, cmdCancel})
            frm.AcceptButton = cmdOK
            frm.CancelButton = cmdCancel
            ' Setting DialogResult closes the modal form as OK, with the double-clicked row
            ' current.
            AddHandler grid.CellDoubleClick, Sub() frm.DialogResult = DialogResult.OK
            ' An empty list has no current row, so OK then falls through to "".
            If frm.ShowDialog() = DialogResult.OK AndAlso grid.CurrentRow IsNot Nothing Then
                ' Appending "" turns a null cell into empty text.
                Return grid.CurrentRow.Cells(sField).Value & ""
            End If
        End Using
        Return ""
    End Function
End Module
