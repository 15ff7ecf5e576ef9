' Checks and fills in the cell the user has just edited in DataGridView1 while the form is in add
' mode, then refreshes the totals. It works in two passes. First, a lookup help can write a picked
' code or date into the current cell. Then the current column name selects a check that queries
' the year-tagged location or item table, reports an unknown code in txtMessage, and copies
' looked-up fields into the row and the header boxes. Location checks also store the entered code
' in mlocacode_defa, and a negative quantity stops the routine before RefrTotal runs.
Imports MySql.Data.MySqlClient
Partial Public Class WmsOtwUpdateForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' M_RowIndex is compared with the last row index, so that row is exempt from the "code found
    ''' but null" error. MIs_HelpKey asks for the picker pass first. MIsEdit is not read here.
    ''' </summary>
    Private Sub Datagridupdate1(ByVal M_RowIndex As Double, ByVal MIs_HelpKey As Boolean, ByVal MIsEdit As Boolean)
        Dim DT1 As DataTable, DT2 As DataTable, DT3 As DataTable, DT4 As DataTable, DT5 As DataTable, DT6 As DataTable

        'Type in DataGridView1

        If AddMode >= 1 And DataGridView1.ReadOnly = False And DataGridView1.RowCount > 0 Then
            ' The message is set to a single space rather than emptied, and each check below
            ' resets it the same way before it may write an error.
            txtMessage.Text = " "
            If MIs_HelpKey Then
                With DataGridView1
                    ' Column names are upper-cased before matching, so "acctcode" and "AcctCode"
                    ' columns both reach this branch.
                    If UCase(.Columns(.CurrentCell.ColumnIndex).Name) = "ACCTCODE" Then
                        DataGridView1.CurrentRow.Cells("acctcode").Value = HelpModule.HelpShow("acctcode", Me.Name, "", "acctcode", Val(brancode.Text), "")
                    ElseIf UCase(.Columns(.CurrentCell.ColumnIndex).Name) = "REFDATE" Then
                        ' The flag is cleared before the dialog opens, so a date is written only
                        ' if the picker sets it again; a cancelled picker leaves the cell
                        ' unchanged.
                        DLLModule.SelectPickDate = False
                        Dim PickDateForm As New ADPickDate
                        With PickDateForm
                            .ShowDialog()
                        End With
                        If DLLModule.SelectPickDate = True Then
                            ' The picked date is stored as eight digits, for example 5 March 2024
                            ' becomes "20240305".
                            DataGridView1.CurrentRow.Cells("REFDATE").Value = Format(DLLModule.sPickDate, "yyyyMMdd")
                        End If
                    ElseIf UCase(.Columns(.CurrentCell.ColumnIndex).Name) = "PROJCODE" Then
                        DataGridView1.CurrentRow.Cells("projcode").Value = HelpModule.HelpShow("projcode", Me.Name, "", "projcode", Val(brancode.Text), "")
                    ElseIf UCase(.Columns(.CurrentCell.ColumnIndex).Name) = "LOCACODE" Then
                        DataGridView1.CurrentRow.Cells("locacode").Value = HelpModule.HelpShow("locacode", Me.Name, "", "locacode", Val(brancode.Text), "")
                    ElseIf UCase(.Columns(.CurrentCell.ColumnIndex).Name) = "ITEMCODE" Then
                        DataGridView1.CurrentRow.Cells("itemcode").Value = HelpModule.HelpShow("itemcode", Me.Name, "", "itemcode", Val(brancode.Text), "")
                    ElseIf UCase(.Columns(.CurrentCell.ColumnIndex).Name) = "REFITEMCODE" Then
                        DataGridView1.CurrentRow.Cells("refitemcode").Value = HelpModule.HelpShow("refitemcode", Me.Name, "", "refitemcode", Val(brancode.Text), "")
                    ElseIf UCase(.Columns(.CurrentCell.ColumnIndex).Name) = "PKNGUNIT" Then
                        ' The packing-unit help is opened on the unit table keys
                        ' "unitcode"/"unitdesc", yet its result goes into the pkngunit cell.
                        DataGridView1.CurrentRow.Cells("pkngunit").Value = HelpModule.HelpShow("unitcode", Me.Name, "", "unitdesc", Val(brancode.Text), "")
                    ElseIf UCase(.Columns(.CurrentCell.ColumnIndex).Name) = "PCTRCODE" Then
                        DataGridView1.CurrentRow.Cells("PCTRCODE").Value = HelpModule.HelpShow("PCTRCODE", Me.Name, "", "PCTRCODE", Val(brancode.Text), "")
                    End If
                    ' Returns focus to the grid after the modal help or picker so editing
                    ' continues in the same cell.
                    .Focus()
                End With
            End If
            With DataGridView1
                ' This runs whether or not help was shown, so a value just chosen from help is
                ' validated in the same call.
                Select Case UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name)
                    Case "LOCACODE"

                        ' Typing "?" in the cell opens the location help in place of validating
                        ' the literal text.
                        If DataGridView1.CurrentRow.Cells("locacode").Value = "?" Then
                            DataGridView1.CurrentRow.Cells("locacode").Value = HelpModule.HelpShow("locacode", Me.Name, "", "locacode", brancode.Text, "")
                        End If
                        ' The table name is the base name with DLLModule.sYearTag appended, so the
                        ' lookup targets the current year's table; cancelled and inactive rows are
                        ' excluded.
                        mQuery = "Select * from icloca" & DLLModule.sYearTag & " "
                        mQuery = mQuery & "where (iscancel is null or iscancel<=0) and brancode=" & Val(brancode.Text) & " "
                        mQuery = mQuery & "and (inactive is null or inactive<=0) "
                        ' The code is passed through Val, so "12A" is looked up as 12 and an empty
                        ' cell as 0.
                        mQuery = mQuery & "and locacode=" & Val(DataGridView1.CurrentRow.Cells("locacode").Value) & " "
                        DT1 = getData(dsnCompType, dsnCompStr, mQuery)
                        txtMessage.Text = " "
                        ' No matching row is an error only when the cell has non-blank text; a
                        ' blank or all-space cell passes silently.
                        If DT1.Rows.Count <= 0 Then
                            If Len(Trim(DataGridView1.CurrentRow.Cells("locacode").Value)) > 0 Then
                                txtMessage.Text = "Invalid Code, please enter a valid one!"
                                .CurrentCell.Selected = True
                                Beep()
                            End If
                        ElseIf IsDBNull(DT1.Rows(0).Item("locacode")) Then
                            If Len(Trim(DataGridView1.CurrentRow.Cells("locacode").Value)) > 0 And M_RowIndex <> .Rows.Count - 1 Then
                                txtMessage.Text = "Invalid Code, please enter a valid one!"
                                .CurrentCell.Selected = True
                                Beep()
                            End If
                        End If
                        ' The default location is taken from the cell even when the check above
                        ' failed, for example text "abc" stores 0.
                        mlocacode_defa = Val(DataGridView1.CurrentRow.Cells("locacode").Value)

                    ' The H_ columns skip the "?" test and always open the help before running the
                    ' same location check as LOCACODE.
                    Case "H_LOCACODE"
                        DataGridView1.CurrentRow.Cells("locacode").Value = HelpModule.HelpShow("locacode", Me.Name, "", "locacode", brancode.Text, "")
                        mQuery = "Select * from icloca" & DLLModule.sYearTag & " "
                        mQuery = mQuery & "where (iscancel is null or iscancel<=0) and brancode=" & Val(brancode.Text) & " "
                        mQuery = mQuery & "and (inactive is null or inactive<=0) "
                        mQuery = mQuery & "and locacode=" & Val(DataGridView1.CurrentRow.Cells("locacode").Value) & " "
                        DT2 = getData(dsnCompType, dsnCompStr, mQuery)
                        txtMessage.Text = " "
                        If DT2.Rows.Count <= 0 Then
                            If Len(Trim(DataGridView1.CurrentRow.Cells("locacode").Value)) > 0 Then
                                txtMessage.Text = "Invalid Code, please enter a valid one!"
                                .CurrentCell.Selected = True
                                Beep()
                            End If
                        ElseIf IsDBNull(DT2.Rows(0).Item("locacode")) Then
                            If Len(Trim(DataGridView1.CurrentRow.Cells("locacode").Value)) > 0 And M_RowIndex <> .Rows.Count - 1 Then
                                txtMessage.Text = "Invalid Code, please enter a valid one!"
                                .CurrentCell.Selected = True
                                Beep()
                            End If
                        End If
                        mlocacode_defa = Val(DataGridView1.CurrentRow.Cells("locacode").Value)
                    Case "ITEMCODE"
                        ' As with locations, "?" opens the item help first; the item code is then
                        ' compared as text, not through Val.
                        If DataGridView1.CurrentRow.Cells("itemcode").Value = "?" Then
                            DataGridView1.CurrentRow.Cells("itemcode").Value = HelpModule.HelpShow("itemcode", Me.Name, "", "itemcode", Val(brancode.Text), "")
                        End If
                        mQuery = "Select a.* "
                        mQuery = mQuery & "from icitems" & DLLModule.sYearTag & " a "
                        mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) "
                        mQuery = mQuery & "and (a.inactive is null or a.inactive<=0) "
                        ' EscapeString quotes the entered code for the string literal, and
                        ' appending "" turns an unset (Nothing) cell into empty text.
                        mQuery = mQuery & "and a.itemcode='" & MySqlHelper.EscapeString(DataGridView1.CurrentRow.Cells("itemcode").Value & "") & "' "
                        DT3 = getData(dsnCompType, dsnCompStr, mQuery)
                        txtMessage.Text = " "
                        ' The description and reference code are blanked before the result is
                        ' read, so an unknown item never leaves stale values from a previously
                        ' entered item.
                        DataGridView1.CurrentRow.Cells("itemdesc").Value = " "
                        DataGridView1.CurrentRow.Cells("refitemcode").Value = ""
                        ' Only Rows(0) is used below; if several active items shared the code, the
                        ' first returned row wins.
                        If DT3.Rows.Count <= 0 Then
                            If Len(Trim(DataGridView1.CurrentRow.Cells("itemcode").Value)) > 0 Then
                                txtMessage.Text = "Invalid Code, please enter a valid one!"
                                .CurrentCell.Selected = True
                                Beep()
                            End If
                        ElseIf IsDBNull(DT3.Rows(0).Item("itemcode")) Then
                            If Len(Trim(DataGridView1.CurrentRow.Cells("itemcode").Value)) > 0 And M_RowIndex <> .Rows.Count - 1 Then
                                txtMessage.Text = "Invalid Code, please enter a valid one!"
                                .CurrentCell.Selected = True
                                Beep()
                            End If

                        Else
                            ' A null description becomes "" here, while a failed lookup leaves the
                            ' " " set above.
                            DataGridView1.CurrentRow.Cells("itemdesc").Value = IIf(IsDBNull(DT3.Rows(0).Item("ItemDesc")), "", DT3.Rows(0).Item("ItemDesc"))
                            DataGridView1.CurrentRow.Cells("refitemcode").Value = ""
                            ' A null reference code keeps the "" written just before; otherwise
                            ' the trimmed value is copied.
                            If IsDBNull(DT3.Rows(0).Item("refitemcode")) Then
                            Else
                                DataGridView1.CurrentRow.Cells("refitemcode").Value = Trim(DT3.Rows(0).Item("refitemcode"))
                            End If

                        End If
                        ' AddMode is already at least 1 under the outer guard, so the current
                        ' row's location, item and description are always mirrored into the header
                        ' text boxes.
                        If AddMode >= 1 Then
                            locacode.Text = DataGridView1.CurrentRow.Cells("locacode").Value
                            itemcode.Text = DataGridView1.CurrentRow.Cells("itemcode").Value
                            itemdesc.Text = DataGridView1.CurrentRow.Cells("itemdesc").Value
                        End If
                    ' Same item check as ITEMCODE, but the help always opens first, whatever the
                    ' cell holds.
                    Case "H_ITEMCODE"
                        DataGridView1.CurrentRow.Cells("itemcode").Value = HelpModule.HelpShow("itemcode", Me.Name, "", "itemcode", Val(brancode.Text), "")
                        mQuery = "Select a.* "
                        mQuery = mQuery & "from icitems" & DLLModule.sYearTag & " a "
                        mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) "
                        mQuery = mQuery & "and (a.inactive is null or a.inactive<=0) "
                        mQuery = mQuery & "and a.itemcode='" & MySqlHelper.EscapeString(DataGridView1.CurrentRow.Cells("itemcode").Value & "") & "' "
                        DT4 = getData(dsnCompType, dsnCompStr, mQuery)
                        txtMessage.Text = " "
                        DataGridView1.CurrentRow.Cells("itemdesc").Value = " "
                        DataGridView1.CurrentRow.Cells("refitemcode").Value = ""
                        If DT4.Rows.Count <= 0 Then
                            If Len(Trim(DataGridView1.CurrentRow.Cells("itemcode").Value)) > 0 Then
                                txtMessage.Text = "Invalid Code, please enter a valid one!"
                                .CurrentCell.Selected = True
                                Beep()
                            End If
                        ElseIf IsDBNull(DT4.Rows(0).Item("itemcode")) Then
                            If Len(Trim(DataGridView1.CurrentRow.Cells("itemcode").Value)) > 0 And M_RowIndex <> .Rows.Count - 1 Then
                                txtMessage.Text = "Invalid Code, please enter a valid one!"
                                .CurrentCell.Selected = True
                                Beep()
                            End If
                        Else
                            DataGridView1.CurrentRow.Cells("itemdesc").Value = IIf(IsDBNull(DT4.Rows(0).Item("ItemDesc")), "", DT4.Rows(0).Item("ItemDesc"))
                            DataGridView1.CurrentRow.Cells("refitemcode").Value = ""
                            If IsDBNull(DT4.Rows(0).Item("refitemcode")) Then
                            Else
                                DataGridView1.CurrentRow.Cells("refitemcode").Value = Trim(DT4.Rows(0).Item("refitemcode"))
                            End If

                        End If

                        If AddMode >= 1 Then
                            locacode.Text = DataGridView1.CurrentRow.Cells("locacode").Value
                            itemcode.Text = DataGridView1.CurrentRow.Cells("itemcode").Value
                            itemdesc.Text = DataGridView1.CurrentRow.Cells("itemdesc").Value
                        End If
                    ' Reverse lookup: the reference code identifies the item, and itemcode is
                    ' filled from the matching row.
                    Case "REFITEMCODE"
                        If DataGridView1.CurrentRow.Cells("refitemcode").Value = "?" Then
                            DataGridView1.CurrentRow.Cells("refitemcode").Value = HelpModule.HelpShow("refitemcode", Me.Name, "", "refitemcode", Val(brancode.Text), "")
                        End If
                        mQuery = "Select a.* "
                        mQuery = mQuery & "from icitems" & DLLModule.sYearTag & " a "
                        mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) "
                        mQuery = mQuery & "and (a.inactive is null or a.inactive<=0) "
                        ' Matches on the refitemcode column with the same escaping, cancelled and
                        ' inactive filters as the item-code lookup.
                        mQuery = mQuery & "and a.refitemcode='" & MySqlHelper.EscapeString(DataGridView1.CurrentRow.Cells("refitemcode").Value & "") & "' "
                        DT5 = getData(dsnCompType, dsnCompStr, mQuery)
                        txtMessage.Text = " "
                        ' Clearing itemcode here means a bad reference code also wipes the item
                        ' code entered earlier on the row.
                        DataGridView1.CurrentRow.Cells("itemdesc").Value = " "
                        DataGridView1.CurrentRow.Cells("itemcode").Value = ""
                        If DT5.Rows.Count <= 0 Then
                            If Len(Trim(DataGridView1.CurrentRow.Cells("refitemcode").Value)) > 0 Then
                                txtMessage.Text = "Invalid Code, please enter a valid one!"
                                .CurrentCell.Selected = True
                                Beep()
                            End If
                        ElseIf IsDBNull(DT5.Rows(0).Item("refitemcode")) Then
                            If Len(Trim(DataGridView1.CurrentRow.Cells("refitemcode").Value)) > 0 And M_RowIndex <> .Rows.Count - 1 Then
                                txtMessage.Text = "Invalid Code, please enter a valid one!"
                                .CurrentCell.Selected = True
                                Beep()
                            End If

                        Else
                            ' The description and item code come from the first matching row, the
                            ' item code trimmed, a null item code leaving "".
                            DataGridView1.CurrentRow.Cells("itemdesc").Value = IIf(IsDBNull(DT5.Rows(0).Item("ItemDesc")), "", DT5.Rows(0).Item("ItemDesc"))
                            DataGridView1.CurrentRow.Cells("itemcode").Value = ""
                            If IsDBNull(DT5.Rows(0).Item("itemcode")) Then
                            Else
                                DataGridView1.CurrentRow.Cells("itemcode").Value = Trim(DT5.Rows(0).Item("itemcode"))
                            End If

                        End If

                        ' The header boxes receive the item code derived from the reference code,
                        ' not what was typed earlier.
                        If AddMode >= 1 Then
                            locacode.Text = DataGridView1.CurrentRow.Cells("locacode").Value
                            itemcode.Text = DataGridView1.CurrentRow.Cells("itemcode").Value
                            itemdesc.Text = DataGridView1.CurrentRow.Cells("itemdesc").Value
                        End If

                    ' Always opens the reference-code help, then repeats the REFITEMCODE check on
                    ' the chosen value.
                    Case "H_REFITEMCODE"
                        DataGridView1.CurrentRow.Cells("refitemcode").Value = HelpModule.HelpShow("refitemcode", Me.Name, "", "refitemcode", Val(brancode.Text), "")
                        mQuery = "Select a.* "
                        mQuery = mQuery & "from icitems" & DLLModule.sYearTag & " a "
                        mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) "
                        mQuery = mQuery & "and (a.inactive is null or a.inactive<=0) "
                        mQuery = mQuery & "and a.refitemcode='" & MySqlHelper.EscapeString(DataGridView1.CurrentRow.Cells("refitemcode").Value & "") & "' "
                        DT6 = getData(dsnCompType, dsnCompStr, mQuery)
                        txtMessage.Text = " "
                        DataGridView1.CurrentRow.Cells("itemdesc").Value = " "
                        DataGridView1.CurrentRow.Cells("itemcode").Value = ""
                        If DT6.Rows.Count <= 0 Then
                            If Len(Trim(DataGridView1.CurrentRow.Cells("refitemcode").Value)) > 0 Then
                                txtMessage.Text = "Invalid Code, please enter a valid one!"
                                .CurrentCell.Selected = True
                                Beep()
                            End If
                        ElseIf IsDBNull(DT6.Rows(0).Item("refitemcode")) Then
                            If Len(Trim(DataGridView1.CurrentRow.Cells("refitemcode").Value)) > 0 And M_RowIndex <> .Rows.Count - 1 Then
                                txtMessage.Text = "Invalid Code, please enter a valid one!"
                                .CurrentCell.Selected = True
                                Beep()
                            End If

                        Else
                            DataGridView1.CurrentRow.Cells("itemdesc").Value = IIf(IsDBNull(DT6.Rows(0).Item("ItemDesc")), "", DT6.Rows(0).Item("ItemDesc"))
                            DataGridView1.CurrentRow.Cells("itemcode").Value = ""
                            If IsDBNull(DT6.Rows(0).Item("itemcode")) Then
                            Else
                                DataGridView1.CurrentRow.Cells("itemcode").Value = Trim(DT6.Rows(0).Item("itemcode"))
                            End If

                        End If

                        If AddMode >= 1 Then
                            locacode.Text = DataGridView1.CurrentRow.Cells("locacode").Value
                            itemcode.Text = DataGridView1.CurrentRow.Cells("itemcode").Value
                            itemdesc.Text = DataGridView1.CurrentRow.Cells("itemdesc").Value
                        End If

                    Case "QTY"
                        ' Val reads the leading number, so "-3" or "-3kg" gives -3 and is
                        ' rejected, while blank or non-numeric text gives 0 and passes.
                        If Val(DataGridView1.CurrentRow.Cells("qty").Value) < 0 Then
                            txtMessage.Text = "Negative Quantity is not allowed!"
                            .CurrentCell.Selected = True
                            Beep()
                            ' Leaving here skips RefrTotal, so the totals are not recomputed with
                            ' the negative quantity still in the cell.
                            Exit Sub
                        End If
                End Select
            End With
            ' Totals are refreshed after every other column, including ones with no check above
            ' and cells that failed a code check.
            Call RefrTotal()
        End If
    End Sub

End Class
