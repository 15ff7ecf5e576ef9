' Switches the voucher form between browse mode (AddMode 0) and add/edit mode (AddMode 1) and
' handles the New, Edit and cancel-document buttons. The handlers change AddMode and CurRec.
' ActiForm applies them to the input controls, then calls ButtRefr to set the toolbar buttons to
' match. Cancelling a document does not remove rows. It sets an iscancel flag in the year-tagged
' wmstran and glmast tables.
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Partial Public Class WmsOtwUpdateForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Makes every input control editable or visible when AddMode is 1 or more and read-only or
    ''' hidden when it is 0. Description fields such as corrdesc and transname stay read-only in
    ''' both modes.
    ''' </summary>
    Private Sub ActiForm()

        TabControl1.SelectedTab = TabPage1

        ' The voucher date can be changed only when both edit mode and the sEdtdateAlow setting
        ' are on, so it is checked apart from the other fields.
        If AddMode >= 1 And sEdtdateAlow >= 1 Then
            vochdate.Enabled = True
        Else
            vochdate.Enabled = False
        End If
        transcontact.ReadOnly = AddMode < 1
        vehicleno.ReadOnly = AddMode < 1
        trantype.Enabled = AddMode >= 1
        cmdPick.Enabled = AddMode >= 1
        corrcode.ReadOnly = AddMode < 1
        h_corrcode.Enabled = AddMode >= 1
        corrdesc.ReadOnly = True
        remarks.ReadOnly = AddMode < 1
        refno.ReadOnly = AddMode < 1
        DataGridView1.ReadOnly = AddMode < 1

        BAdd.Enabled = AddMode >= 1
        BDel.Enabled = AddMode >= 1

        txtlocacode.Visible = AddMode >= 1
        locacode.Visible = AddMode >= 1

        txtitemdesc.Visible = AddMode >= 1
        itemdesc.Visible = AddMode >= 1
        txtitemid.Visible = AddMode >= 1
        itemcode.Visible = AddMode >= 1
        txtstockqty.Visible = AddMode >= 1
        stockqty.Visible = AddMode >= 1
        stocktypedesc.Enabled = AddMode >= 1

        transcode.ReadOnly = AddMode < 1
        h_transcode.Enabled = AddMode >= 1
        transname.ReadOnly = True
        vehicleno.ReadOnly = AddMode < 1
        transcontact.ReadOnly = AddMode < 1
        fromlocation.ReadOnly = AddMode < 1
        tolocation.ReadOnly = AddMode < 1
        refbrancode.Enabled = AddMode >= 1
        ' A nonzero CurRec means an existing record is being edited, so the pick button and
        ' transaction type stay locked even in edit mode.
        If CurRec <> vbEmpty Then
            cmdPick.Enabled = False
            trantype.Enabled = False
        End If
        ' If the grid has no current row, reading its cells raises an error that is skipped here,
        ' and the three text boxes keep their earlier text.
        On Error Resume Next
        If AddMode >= 1 Then
            locacode.Text = DataGridView1.CurrentRow.Cells("locacode").Value
            itemcode.Text = DataGridView1.CurrentRow.Cells("itemcode").Value
            itemdesc.Text = DataGridView1.CurrentRow.Cells("itemdesc").Value
        End If
        On Error GoTo 0
        ButtRefr()
        ' In browse mode the panel stays enabled but is greyed to show the fields cannot be
        ' changed.
        If AddMode = vbEmpty Then
            Panel1.Enabled = True
            Panel1.BackColor = Color.LightGray
        Else
            Panel1.Enabled = True
            Panel1.BackColor = Color.Transparent
            If vochdate.Enabled = True Then
                vochdate.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Turns off every toolbar button except Exit, then turns back on only those that suit the
    ''' current mode.
    ''' </summary>
    Private Sub ButtRefr()
        cmdNew.Enabled = False
        cmdEdt.Enabled = False
        cmdDel.Enabled = False
        cmdSav.Enabled = False
        cmdRev.Enabled = False
        cmdExt.Enabled = True
        cmdPrnt.Enabled = False
        cmdPrev.Enabled = False
        cmdNext.Enabled = False
        cmdSwBranch.Enabled = False
        ' For example, with AlowEdt true but CurRec 0, or with the cancelled marker visible, Edit,
        ' Delete and Print stay disabled in browse mode.
        If (AddMode = vbEmpty) Then
            cmdSwBranch.Enabled = True
            cmdNew.Enabled = AlowAdd
            cmdEdt.Enabled = AlowEdt And (CurRec > 0 And isCancel.Visible = False)
            cmdDel.Enabled = AlowDel And (CurRec > 0 And isCancel.Visible = False)
            cmdPrnt.Enabled = AlowPrnt And (CurRec > 0 And isCancel.Visible = False)
            cmdSav.Enabled = False
            cmdRev.Enabled = False
            cmdExt.Enabled = True
            cmdPrev.Enabled = True
            cmdNext.Enabled = True
        Else
            cmdSav.Enabled = True
            cmdRev.Enabled = True
        End If
    End Sub

    Private Sub cmdNew_Click(sender As Object, e As EventArgs) Handles cmdNew.Click
        TabControl1.SelectedTab = TabPage1

        If AddMode = vbEmpty Then
            ' vbNull has the value 1, so this enters add mode with no current record before
            ' InitReco runs. A second click while already editing does nothing.
            AddMode = vbNull : CurRec = vbEmpty : InitReco() : Exit Sub
        Else
            Exit Sub
        End If
    End Sub

    Private Sub cmdEdt_Click(sender As Object, e As EventArgs) Handles cmdEdt.Click
        TabControl1.SelectedTab = TabPage1
        ' Edit only raises AddMode from 0 to 1 and leaves CurRec alone, so ActiForm treats the
        ' voucher as an existing record.
        If AddMode = vbEmpty Then
            AddMode = vbNull
        End If
        ActiForm()
    End Sub

    Private Sub cmdDel_Click(sender As Object, e As EventArgs) Handles cmdDel.Click
        TabControl1.SelectedTab = TabPage1

        Dim mDateV As DateTime
        Dim maxpd As String
        Dim tmsg

        ' Errors counted by an earlier action must not stop this one.
        misErrors = vbEmpty
        ' Cancelling works only in browse mode. In edit mode the click has no effect.
        If AddMode = vbEmpty Then
            mDateV = vochdate.Value
            maxpd = getitem(dsnCompType, dsnCompStr, "select max(postdate) as postdate from adsetup ")
            ' The formatted voucher date and the highest post date are compared as text, so the
            ' check follows character order. A date on or before that value is refused.
            If IsDBNull(maxpd) Then
            ElseIf Len(Trim(maxpd)) <= 0 Then
            ElseIf Format(mDateV, sDtQuery) <= Trim(maxpd) Then
                tmsg = MsgBox("Cannot delete transactions in Posted Period", vbOKOnly, "WARNING")
                misErrors = misErrors + 1
            End If
            If misErrors > 0 Then Exit Sub
            tmsg = MsgBox("Are You Sure, Cancel this document ?", vbYesNo, "Question")
            If tmsg = vbYes Then
                ' The error count and message are cleared again once the user confirms.
                misErrors = vbEmpty
                mErrMessage = ""

                ' Cancelling marks the voucher with iscancel=1 instead of deleting it. Quotes in
                ' the text keys are doubled, and the branch code is sent as a number.
                mQuery = "Update wmstran" & sYearTag & " set "
                mQuery &= "iscancel=1 "
                mQuery &= "Where vochtype='" & Replace(vochtype.Text, "'", "''") & "' and " & _
                    "vochno='" & Replace(vochno.Text, "'", "''") & "' and " & _
                    "brancode=" & Val(brancode.Text) & " "
                mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
                '-------------------------------------------------------
                If Len(Trim(mErrMessage)) <= 0 Then
                    ' The ledger rows are flagged, with user and time, only when the first update
                    ' returned no error text, so a failed stock update leaves the ledger
                    ' unchanged.
                    mQuery = "Update glmast" & sYearTag & " set "
                    mQuery &= "iscancel=1,"
                    mQuery &= "cancuser='" & Replace(sUserId, "'", "''") & "',"
                    mQuery &= "cancdttm='" & Format(Now, "yyyy/MM/dd HH:mm") & "' "
                    mQuery &= "Where vochtype='" & Replace(vochtype.Text, "'", "''") & "' and " & _
                                   "vochno='" & Replace(vochno.Text, "'", "''") & "' and " & _
                                   "brancode=" & Val(brancode.Text) & " "
                    mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
                End If
                '-------------------------------------------------------
                If Len(Trim(mErrMessage)) > 0 Then
                    ' On failure the form stays on the same voucher and shows the error text in
                    ' txtMessage.
                    misErrors = misErrors + 1

                    txtMessage.Text = mErrMessage
                    MsgBox("Deletion Failed ...... " & Trim(mErrMessage))
                    Exit Sub
                Else
                    MsgBox("Document Deletion/Cancelled Seccessfully!")
                    ' On success the form clears the voucher number and goes back to browse mode
                    ' with no current record.
                    vochno.Text = ""
                    AddMode = vbEmpty
                    CurRec = vbEmpty
                    InitReco()
                End If
            Else
            End If
        End If
    End Sub

End Class
