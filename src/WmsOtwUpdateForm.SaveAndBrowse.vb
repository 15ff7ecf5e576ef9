Imports System.Math
Partial Public Class WmsOtwUpdateForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the voucher in a fixed order: totals are refreshed first, then the header fields and
    ''' the grid are validated. Next the glmast master row is written (inserted when missing, then
    ''' updated). All existing wmstran lines are marked cancelled, one line is rewritten per valid
    ''' grid row, and lines still marked cancelled are deleted. Each database step runs only while
    ''' mErrMessage is empty, so the first failing statement stops the steps after it.
    ''' </summary>
    Private Sub cmdsav_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSav.Click
        Call RefrTotal()
        ' misErrors is reset here. Each header check below runs only while it is still 0, so the
        ' user sees only the first failing check rather than a stack of warnings.
        misErrors = vbEmpty
        Dim xAction As String
        Dim l_row As Integer
        Dim L_Sno As Integer
        Dim l_qty As Double
        Dim mtmp As String


        If misErrors <= 0 And IsDBNull(vochdate.Value) = True Then
            MsgBox("Date not properly entered!", MsgBoxStyle.OkOnly, "WARNING")
            misErrors = misErrors + 1
        End If

        If misErrors <= 0 And DataGridView1.Rows.Count <= 0 Then
            MsgBox("No Child Transactions exist, save will not process further", MsgBoxStyle.OkOnly, "WARNING")
            misErrors = misErrors + 1
        End If
        If misErrors <= 0 And Len(Trim(corrcode.Text)) <= 0 Then
            MsgBox("Invalid Party Code, Document cannot be Saved!", MsgBoxStyle.OkOnly, "WARNING")
            misErrors = misErrors + 1
        End If

        If misErrors <= 0 And Len(Trim(trantype.Text)) <= 0 Then
            MsgBox("Invalid Inward Type, Document cannot be Saved!", MsgBoxStyle.OkOnly, "WARNING")
            misErrors = misErrors + 1
        End If

        If misErrors <= 0 And Len(Trim(stocktypedesc.Text)) <= 0 Then
            MsgBox("Invalid Stock Type, Document cannot be Saved!", MsgBoxStyle.OkOnly, "WARNING")
            misErrors = misErrors + 1
        End If

        If misErrors <= 0 Then
            ' A reference number needs a reference branch; Val of an empty or unset SelectedValue
            ' gives 0, which counts as no branch.
            If Len(Trim(refno.Text)) > 0 And Val(refbrancode.SelectedValue) <= 0 Then
                MsgBox("Invalid Document Branch Selected, Document cannot be Saved!", MsgBoxStyle.OkOnly, "WARNING")
                misErrors = misErrors + 1
            End If
        End If

        If misErrors > 0 Then
            ' Any header failure only moves focus to the date and saves nothing.
            vochdate.Focus()
        Else
            ' The date must pass ChckPerd; false stops the save before any row is examined or
            ' written.
            Dim result As Boolean = ChckPerd(vochdate.Value)
            If result = False Then
                MsgBox("Invalid Date", MsgBoxStyle.OkOnly, "WARNING")
                misErrors = misErrors + 1
            End If

            If misErrors > 0 Then
                Exit Sub
            End If

            ' Rows with a null qty or holdqty are skipped. Hold is compared with the absolute
            ' quantity: for qty -5, a holdqty of 3 passes and 6 fails. The first offending row
            ' ends the loop.
            For l_row = 0 To DataGridView1.Rows.Count - 1
                If IsDBNull(DataGridView1.Rows(l_row).Cells("qty").Value) = True Then
                    Continue For
                End If
                If IsDBNull(DataGridView1.Rows(l_row).Cells("holdqty").Value) = True Then
                    Continue For
                End If
                'If for some reason Hold qty exceeds the actual qty , no saving will be processed
                If Val(DataGridView1.Rows(l_row).Cells("holdqty").Value) > Abs(Val(DataGridView1.Rows(l_row).Cells("qty").Value)) Then
                    MsgBox("Hold Quantity cannot be exceed to Actual Quantity, Document cannot be Saved!", MsgBoxStyle.OkOnly, "WARNING")
                    misErrors = misErrors + 1
                    Exit For
                End If
            Next

            If misErrors > 0 Then
                Exit Sub
            End If


            ' A blank number or the "**NEW**" placeholder gets a number from ChckGLVno before any
            ' SQL is built, so every statement below uses the same voucher key.
            If Len(Trim(vochno.Text)) <= 0 Or vochno.Text = "**NEW**" Then
                vochno.Text = ChckGLVno(vochdate.Value, vochtype.Text, brancode.Text)
            End If

            txtMessage.Text = ""
            ' From here on every step tests mErrMessage, so it must start empty.
            misErrors = vbEmpty
            mErrMessage = ""

            ''Update Master Table Here

            mQuery = "brancode=" & Val(brancode.Text) & " and vochtype='" & Replace(Trim(vochtype.Text), "'", "''") & "' "
            mQuery = mQuery & "and vochno='" & Replace(Trim(vochno.Text), "'", "''") & "' "
            ' The master key is brancode, vochtype and vochno, with quotes doubled. If the row
            ' already exists, the insert is skipped and control jumps straight to the shared
            ' update.
            If check_tranexist(dsnCompType, dsnCompStr, "glmast" + sYearTag + "", mQuery) = True Then
                GoTo SkipMast
            End If
            ' Only the key, the cancel fields and the entry audit columns are inserted. Every
            ' other header column is filled by the update below, so new and existing vouchers go
            ' through one path.
            mQuery = "Insert Into glmast" + sYearTag + "(brancode,vochtype,vochno,iscancel,cancuser,cancdttm,entruser,entrdttm) "
            mQuery = mQuery & "Values(" & Val(brancode.Text) & ",'" & Replace(vochtype.Text, "'", "''") & "',"
            mQuery = mQuery & "'" & Replace(vochno.Text, "'", "''") & "',"
            mQuery = mQuery & "0,'','','" & sUserId & "','" & Format(Now(), "yyyy/MM/dd HH:mm") & "'"
            mQuery = mQuery & ")"
            mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
            If (Len(Trim(mErrMessage)) <= 0) Then
                ' On an insert error the message is shown and the save ends, with nothing else
                ' written.
                CurRec = VariantType.Null
            Else
                MsgBox(mErrMessage)
                Exit Sub
            End If
SkipMast:
            ' prtyname is filled from corrdesc, and refdate takes the voucher date. A null stock
            ' type selection is stored as 1.
            If Len(Trim(mErrMessage)) <= 0 Then
                mQuery = "Update glmast" + sYearTag + " Set "
                mQuery = mQuery & "vochdate='" & Format(vochdate.Value, "yyyy/MM/dd") & "',"
                mQuery = mQuery & "trantype='" & Replace(trantype.Text, "'", "''") & "',"
                mQuery = mQuery & "corrcode='" & Replace(corrcode.Text, "'", "''") & "',"
                mQuery = mQuery & "corrdesc='" & Replace(corrdesc.Text, "'", "''") & "',"
                mQuery = mQuery & "prtyname='" & Replace(corrdesc.Text, "'", "''") & "',"
                ' In remarks, and in refno below, quotes are removed rather than doubled, so
                ' O'Neil is stored as ONeil.
                mQuery = mQuery & "remarks='" & Replace(remarks.Text, "'", "") & "',"
                If IsDBNull(stocktypedesc.SelectedValue) Then
                    mQuery = mQuery & "stocktypecode=1,"
                Else
                    mQuery = mQuery & "stocktypecode=" & Val(stocktypedesc.SelectedValue) & ","
                End If
                mQuery = mQuery & "refno='" & Replace(refno.Text, "'", "") & "',"
                mQuery = mQuery & "refdate='" & Format(vochdate.Value, "yyyy/MM/dd") & "',"
                mQuery = mQuery & "refbrancode=" & Val(refbrancode.SelectedValue) & ","
                mQuery = mQuery & "transcode='" & Replace(transcode.Text, "'", "''") & "',"
                mQuery = mQuery & "vehicleno='" & Replace(vehicleno.Text, "'", "''") & "',"
                mQuery = mQuery & "transcontact='" & Replace(transcontact.Text, "'", "''") & "',"
                mQuery = mQuery & "fromlocation='" & Replace(fromlocation.Text, "'", "''") & "',"
                mQuery = mQuery & "tolocation='" & Replace(tolocation.Text, "'", "''") & "',"
                mQuery = mQuery & "iscancel=0,cancuser='',cancdttm='',"
                mQuery = mQuery & "updtuser='" & sUserId & "',"
                mQuery = mQuery & "updtdttm='" & Format(Now(), "yyyy/MM/dd HH:mm") & "' "

                mQuery = mQuery & "where vochtype='" & Replace(vochtype.Text, "'", "''") & "' "
                mQuery = mQuery & "and vochno='" & Replace(vochno.Text, "'", "''") & "' "
                mQuery = mQuery & "and brancode=" & Val(brancode.Text) & " "
                mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)

            End If


            If Len(Trim(mErrMessage)) <= 0 Then
                ' Every existing line of the voucher is flagged cancelled first. Lines rewritten
                ' below set iscancel back to 0, and whatever stays at 1 is deleted after the loop,
                ' so rows removed from the grid disappear.
                mQuery = "update wmstran" + sYearTag + " set iscancel=1 "
                mQuery = mQuery & "Where vochtype='" & Replace(vochtype.Text, "'", "''") & "' "
                mQuery = mQuery & "and vochno='" & Replace(vochno.Text, "'", "''") & "' "
                mQuery = mQuery & "and brancode=" & Val(brancode.Text) & " "
                mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
            End If

            xAction = ""
            If Len(Trim(mErrMessage)) <= 0 Then

                ' Line numbers are reassigned from 1 for each kept row. For example, if grid rows
                ' 0, 1 and 2 exist and row 1 has qty 0, rows 0 and 2 become tranno 1 and 2. An
                ' existing line with that tranno is reused; otherwise one is inserted.
                mtranno = 0
                For L_Sno = 0 To DataGridView1.Rows.Count - 1
                    ' Rows with a null item code are skipped here; rows with a blank item code or
                    ' zero quantity are skipped by the test below.
                    If IsDBNull(DataGridView1.Rows(L_Sno).Cells("itemcode").Value) Then
                        Continue For
                    End If
                    l_qty = 0
                    If IsDBNull(DataGridView1.Rows(L_Sno).Cells("qty").Value) Then
                    Else
                        ' The quantity is stored as its absolute value, so an entry of -3 is saved
                        ' as 3.
                        l_qty = Math.Abs(Val(DataGridView1.Rows(L_Sno).Cells("qty").Value))
                    End If

                    If Len(Trim(DataGridView1.Rows(L_Sno).Cells("itemcode").Value)) <> 0 And l_qty <> 0 Then
                        mtranno = mtranno + 1
                        mQuery = "brancode=" & Val(brancode.Text) & " and vochtype='" & Replace(Trim(vochtype.Text), "'", "''") & "' "
                        mQuery = mQuery & "and vochno='" & Replace(Trim(vochno.Text), "'", "''") & "' "
                        mQuery = mQuery & "and tranno=" & mtranno & " "
                        ' When the line exists, control jumps to SkipTran inside this block and
                        ' only the update runs.
                        If check_tranexist(dsnCompType, dsnCompStr, "wmstran" + sYearTag + "", mQuery) = True Then
                            GoTo SkipTran
                        End If
                        ' The new line starts with zero consqty, retqty and balqty and is not
                        ' cancelled. Its other fields come from the update that follows.
                        mQuery = "Insert Into wmstran" + sYearTag + "(brancode,vochtype,vochno,vochdate,tranno,consqty,retqty,balqty,iscancel) "
                        mQuery = mQuery & "Values(" & Val(brancode.Text) & ",'" & Replace(vochtype.Text, "'", "''") & "','" & Replace(vochno.Text, "'", "''") & "',"
                        mQuery = mQuery & "'" & Format(vochdate.Value, "yyyy/MM/dd") & "',"
                        mQuery = mQuery & "" & mtranno & ",0,0,0,0"
                        mQuery = mQuery & ")"

                        mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
                        If Len(Trim(mErrMessage)) > 0 Then
                            Exit For
                        End If
SkipTran:
                        ' Each line is posted as a stock credit: drcrtype C, drcrsign -1, crqty
                        ' and costqty equal to the absolute quantity, and drqty 0. The header
                        ' stock type is copied onto every line with the same default of 1.
                        mQuery = "update wmstran" + sYearTag + " set "
                        mQuery = mQuery & "vochdate='" & Format(vochdate.Value, "yyyy/MM/dd") & "',"
                        If IsDBNull(DataGridView1.Rows(L_Sno).Cells("locacode").Value) Then
                            mQuery = mQuery & "locacode=0,"
                        Else
                            mQuery = mQuery & "locacode=" & Val(DataGridView1.Rows(L_Sno).Cells("locacode").Value) & ","
                        End If
                        If IsDBNull(DataGridView1.Rows(L_Sno).Cells("itemcode").Value) Then
                            mQuery = mQuery & "itemcode='',"
                        Else
                            mQuery = mQuery & "itemcode='" & Replace(Trim(DataGridView1.Rows(L_Sno).Cells("itemcode").Value), "'", "''") & "',"
                        End If
                        mQuery = mQuery & "itemdesc='" & Replace(Trim(DataGridView1.Rows(L_Sno).Cells("itemdesc").Value), "'", "''") & "',"
                        mQuery = mQuery & "qty=" & Abs(Val(DataGridView1.Rows(L_Sno).Cells("qty").Value)) & ","
                        mQuery = mQuery & "holdqty=" & Val(DataGridView1.Rows(L_Sno).Cells("holdqty").Value) & ","
                        If IsDBNull(stocktypedesc.SelectedValue) Then
                            mQuery = mQuery & "stocktypecode=1,"
                        Else
                            mQuery = mQuery & "stocktypecode=" & Val(stocktypedesc.SelectedValue) & ","
                        End If
                        mQuery = mQuery & "calccost=1,"
                        mQuery = mQuery & "costqty=" & Abs(Val(DataGridView1.Rows(L_Sno).Cells("qty").Value)) & ","
                        mQuery = mQuery & "stcktran=1,"
                        mQuery = mQuery & "drcrtype='C',drcrsign=-1,"
                        mQuery = mQuery & "crqty=" & Abs(Val(DataGridView1.Rows(L_Sno).Cells("qty").Value)) & ","
                        mQuery = mQuery & "drqty=0,"
                        mQuery = mQuery & "iscancel=0 "
                        mQuery = mQuery & "where brancode=" & Val(brancode.Text) & " and vochtype='" & Replace(Trim(vochtype.Text), "'", "''") & "' "
                        mQuery = mQuery & "and vochno='" & Replace(Trim(vochno.Text), "'", "''") & "' "
                        mQuery = mQuery & "and tranno=" & mtranno & " "
                        mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
                        ' A failed update ends the loop, so later rows are not written. The
                        ' non-empty mErrMessage then skips the delete and reports the failure.
                        If Len(Trim(mErrMessage)) > 0 Then
                            Exit For
                        End If
                    End If
                Next
            End If
            If Len(Trim(mErrMessage)) <= 0 Then
                If Len(xAction) > 0 Then
                    mtmp = exec_sql(dsnCompType, dsnCompStr, xAction)
                    If Len(Trim(mtmp)) > 0 Then
                        mQuery = "update wmstran set iscancel=0 "
                        mQuery = mQuery & "Where brancode=" & Val(brancode.Text) & " and  vochtype='" & Replace(vochtype.Text, "'", "''") & "' and vochno='" & Replace(vochno.Text, "'", "''") & "' "
                        mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
                        If Len(Trim(mErrMessage)) > 0 Then
                            MsgBox(mQuery & " - " & mErrMessage)
                            Exit Sub
                        Else
                            MsgBox(mtmp & " - " & xAction)
                            Exit Sub
                        End If
                    End If
                End If
            End If


            If Len(Trim(mErrMessage)) <= 0 Then
                ' This removes lines left cancelled. For example, a voucher that had five lines
                ' and is saved with three loses tranno 4 and 5.
                mQuery = "Delete From wmstran" + sYearTag + " Where iscancel=1 and vochtype='" & Replace(vochtype.Text, "'", "''") & "' "
                mQuery = mQuery & "and vochno='" & Replace(vochno.Text, "'", "''") & "' "
                mQuery = mQuery & "and brancode=" & Val(brancode.Text) & " "
                mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
                If Len(Trim(mErrMessage)) > 0 Then
                    MsgBox(mErrMessage)
                    Exit Sub
                End If
            End If

            ' On failure the error is shown both in txtMessage and in a message box. On success
            ' the voucher date is kept in mCurrDate, add mode is cleared and the form is
            ' refreshed.
            If Len(Trim(mErrMessage)) > 0 Then
                misErrors = misErrors + 1
                txtMessage.Text = mErrMessage

                MsgBox("Saving Failed ...... " & Trim(mErrMessage))
            Else
                mCurrDate = vochdate.Value
                AddMode = vbEmpty
                CurRec = VariantType.Null
                Call RefrForm()
                ActiForm()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clearing CurRec and AddMode before InitReco reloads the record and discards unsaved edits.
    ''' </summary>
    Private Sub cmdrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRev.Click
        CurRec = vbEmpty
        AddMode = vbEmpty
        InitReco()
    End Sub

    ''' <summary>
    ''' The lookup is limited to the current voucher type and branch. An empty reply, such as a
    ''' cancelled lookup, leaves the form unchanged.
    ''' </summary>
    Private Sub cmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFind.Click
        Dim help As String
        Me.TabControl1.SelectedTab = TabPage1
        help = HelpShow("vochno", Me.Name, vochtype.Text, "vochno", brancode.Text, "")
        If Len(Trim(help)) = 0 Then Exit Sub

        vochno.Text = help

        AddMode = vbEmpty
        Call InitReco()
    End Sub
    Private Sub cmdPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrev.Click
        Dim dt As DataTable
        Dim l_vochno As String
        Dim pdate As Date
        Me.TabControl1.SelectedTab = TabPage1
        ' The previous voucher is the largest vochno below the current one, for the same type and
        ' branch. The comparison is on text, so "10" sorts before "9". MAX over no rows still
        ' returns one row holding NULL, which is why the NULL check below ends the search.
        mQuery = "select max(vochno) as vochno From glmast" + sYearTag + " Where vochtype='" & Replace(vochtype.Text, "'", "''") & "' and vochno<'" & Replace(vochno.Text, "'", "''") & "' and brancode=" & Val(brancode.Text) & " "
        ' A non-zero sReportLimitDays limits browsing to vouchers dated within that many days
        ' before now.
        If sReportLimitDays <> 0 Then
            pdate = Now.AddDays(-sReportLimitDays)
            mQuery = mQuery & "and vochdate>='" & Format(pdate, sDtQuery) & "' "
        End If
        dt = getdata(dsnCompType, dsnCompStr, mQuery)
        If dt.Rows.Count <= 0 Then
            Exit Sub
        End If
        l_vochno = IIf(IsDBNull(dt.Rows(0).Item("vochno")) = True, "", dt.Rows(0).Item("vochno"))
        If Len(Trim(l_vochno)) = 0 Then
            Exit Sub
        End If
        vochno.Text = l_vochno
        AddMode = vbEmpty
        Call InitReco()
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        Dim dt As DataTable
        Dim l_vochno As String
        Dim pdate As Date
        Me.TabControl1.SelectedTab = TabPage1
        ' This mirrors cmdPrev using MIN and >. When there is no later voucher, the query returns
        ' NULL and the form stays on the current record.
        mQuery = "select min(vochno) as vochno From glmast" + sYearTag + " Where vochtype='" & Replace(vochtype.Text, "'", "''") & "' and vochno>'" & Replace(vochno.Text, "'", "''") & "' and brancode=" & Val(brancode.Text) & " "
        If sReportLimitDays <> 0 Then
            pdate = Now.AddDays(-sReportLimitDays)
            mQuery = mQuery & "and vochdate>='" & Format(pdate, sDtQuery) & "' "
        End If
        dt = getdata(dsnCompType, dsnCompStr, mQuery)
        If dt.Rows.Count <= 0 Then
            Exit Sub
        End If
        l_vochno = IIf(IsDBNull(dt.Rows(0).Item("vochno")) = True, "", dt.Rows(0).Item("vochno"))
        If Len(Trim(l_vochno)) = 0 Then
            Exit Sub
        End If
        vochno.Text = l_vochno
        AddMode = vbEmpty
        Call InitReco()
    End Sub
End Class
