' Builds a printable HTML outward note from the form's fields and a DataTable of item lines, lets
' the user set every grid row's hold quantity to zero or to its full quantity, and resolves a
' transporter code into its account name. ConvertToHtml reads the header values straight from the
' form's controls, so they must be filled before it is called, and only the item lines come from
' its DataTable argument. The transporter code can be picked through a help lookup, from a button
' or the F2 key. Leaving the code field then queries glaccts for the branch in brancode and writes
' the description into transname, which the page prints. Most handlers share the same AddMode
' gate; the lookup on leaving the field runs regardless and uses AddMode only to decide whether to
' warn.
Partial Public Class WmsOtwUpdateForm
    Inherits System.Windows.Forms.Form

#Region " My Functions "

    ''' <summary>
    ''' Returns the whole page as one string, with the caller's DataTable supplying only the item
    ''' grid rows.
    ''' </summary>
    Private Function ConvertToHtml(ByVal myTable As DataTable) As String
        Dim sb As New System.Text.StringBuilder()
        sb.Append("<html xmlns='http://www.w3.org/1999/xhtml'>")
        sb.Append("<head>")
        sb.Append("<title>")
        sb.Append("</title>")
        sb.Append("<style>")
        sb.Append("p.ex1 {")
        sb.Append("padding-bottom: 25px;")
        sb.Append("}")
        sb.Append("</style>")
        sb.Append("</head>")
        sb.Append("<body>")
        sb.Append("<br />")
        ' The company name comes from scompnameprint and is appended as it stands.
        sb.Append("<center><h1>" + scompnameprint + "</center></h1>")
        sb.Append("<center><h3>Warehouse Stock Outward</center></h3>")
        sb.Append("<br />")
        ' Header fields are laid out in pairs: a left-aligned and a right-aligned one-row table
        ' sit side by side, and the br tags after each pair start the next pair.
        sb.Append("<table align='left' cellpadding='5' cellspacing='0' style='font-size: small;'>")
        sb.Append("<tr align='left' valign='top'>")
        sb.Append("<td width='100px' align='left' valign='top' >Outward Note :</td>")
        sb.Append("<td width='170px' align='left' valign='top' style='border: solid 1px blue;'>")
        ' Voucher type and number are joined by " - ", so type X and number 15 print as "X - 15";
        ' unlike the fields below, there is no blank check here.
        sb.Append(vochtype.Text + " - " + vochno.Text)
        sb.Append("</td>")
        sb.Append("</tr>")
        sb.Append("</table>")

        sb.Append("<table align='right' cellpadding='5' cellspacing='0' style='font-size: small;'>")
        sb.Append("<tr align='left' valign='top'>")
        sb.Append("<td width='100px' align='right' valign='top' >Date :</td>")
        sb.Append("<td width='170px' align='left' valign='top' style='border: solid 1px blue;'>")
        ' The "dd-MMM-yyyy" pattern gives a two-digit day, an abbreviated month name and a
        ' four-digit year, with the month name taken from the current culture.
        sb.Append(Format(vochdate.Value, "dd-MMM-yyyy"))
        sb.Append("</td>")
        sb.Append("</tr>")
        sb.Append("</table>")
        sb.Append("<br />")

        sb.Append("<br />")

        sb.Append("<table align='left' cellpadding='5' cellspacing='0' style='font-size: small;'>")
        sb.Append("<tr align='left' valign='top'>")
        sb.Append("<td width='100px' align='left' valign='top' >Type :</td>")
        sb.Append("<td width='170px' align='left' valign='top' style='border: solid 1px blue;'>")
        ' A blank or whitespace-only field prints as &nbsp; so that its bordered cell keeps its
        ' height instead of collapsing.
        If Len(Trim(trantype.Text)) <= 0 Then
            sb.Append("&nbsp;")
        Else
            sb.Append(trantype.Text)
        End If
        sb.Append("</td>")
        sb.Append("</tr>")
        sb.Append("</table>")

        sb.Append("<table align='right' cellpadding='5' cellspacing='0' style='font-size: small;'>")
        sb.Append("<tr align='left' valign='top'>")
        sb.Append("<td width='100px' align='right' valign='top' >Transporter :</td>")
        sb.Append("<td width='170px' align='left' valign='top' style='border: solid 1px blue;'>")
        If Len(Trim(transname.Text)) <= 0 Then
            sb.Append("&nbsp;")
        Else
            sb.Append(transname.Text)
        End If
        sb.Append("</td>")
        sb.Append("</tr>")
        sb.Append("</table>")
        sb.Append("<br />")

        sb.Append("<br />")

        sb.Append("<table align='left' cellpadding='5' cellspacing='0' style='font-size: small;'>")
        sb.Append("<tr align='left' valign='top'>")
        ' The caption is taken from RefNoLabel, so the printed label matches whatever the form's
        ' label shows.
        sb.Append("<td width='100px' align='left' valign='top' >" + RefNoLabel.Text + " :</td>")
        sb.Append("<td width='170px' align='left' valign='top' style='border: solid 1px blue;'>")
        If Len(Trim(refno.Text)) <= 0 Then
            sb.Append("&nbsp;")
        Else
            ' Only refno is tested for blank; when it has text, the branch selected in refbrancode
            ' is put in front with a hyphen, so branch 3 and number 120 print as "3-120".
            sb.Append(refbrancode.SelectedValue & "-" & refno.Text)
        End If
        sb.Append("</td>")
        sb.Append("</tr>")
        sb.Append("</table>")

        sb.Append("<table align='right' cellpadding='5' cellspacing='0' style='font-size: small;'>")
        sb.Append("<tr align='left' valign='top'>")
        sb.Append("<td width='100px' align='right' valign='top' >Stock Type :</td>")
        sb.Append("<td width='170px' align='left' valign='top' style='border: solid 1px blue;'>")
        If Len(Trim(stocktypedesc.Text)) <= 0 Then
            sb.Append("&nbsp;")
        Else
            sb.Append(stocktypedesc.Text)
        End If
        sb.Append("</td>")
        sb.Append("</tr>")
        sb.Append("</table>")
        sb.Append("<br />")

        sb.Append("<br />")

        sb.Append("<table align='left' cellpadding='5' cellspacing='0' style='font-size: small;'>")
        sb.Append("<tr align='left' valign='top'>")
        sb.Append("<td width='100px' align='left' valign='top' >Vehicle :</td>")
        sb.Append("<td width='170px' align='left' valign='top' style='border: solid 1px blue;'>")
        If Len(Trim(vehicleno.Text)) <= 0 Then
            sb.Append("&nbsp;")
        Else
            sb.Append(vehicleno.Text)
        End If
        sb.Append("</td>")
        sb.Append("</tr>")
        sb.Append("</table>")

        sb.Append("<table align='right' cellpadding='5' cellspacing='0' style='font-size: small;'>")
        sb.Append("<tr align='left' valign='top'>")
        sb.Append("<td width='100px' align='right' valign='top' >Contact :</td>")
        sb.Append("<td width='170px' align='left' valign='top' style='border: solid 1px blue;'>")
        If Len(Trim(transcontact.Text)) <= 0 Then
            sb.Append("&nbsp;")
        Else
            sb.Append(transcontact.Text)
        End If
        sb.Append("</td>")
        sb.Append("</tr>")
        sb.Append("</table>")
        sb.Append("<br />")

        sb.Append("<br />")

        sb.Append("<table align='left' cellpadding='5' cellspacing='0' style='font-size: small;'>")
        sb.Append("<tr align='left' valign='top'>")
        sb.Append("<td width='100px' align='left' valign='top' >From Location :</td>")
        sb.Append("<td width='170px' align='left' valign='top' style='border: solid 1px blue;'>")
        If Len(Trim(fromlocation.Text)) <= 0 Then
            sb.Append("&nbsp;")
        Else
            sb.Append(fromlocation.Text)
        End If
        sb.Append("</td>")
        sb.Append("</tr>")
        sb.Append("</table>")

        sb.Append("<table align='right' cellpadding='5' cellspacing='0' style='font-size: small;'>")
        sb.Append("<tr align='left' valign='top'>")
        sb.Append("<td width='100px' align='right' valign='top' >To Location :</td>")
        sb.Append("<td width='170px' align='left' valign='top' style='border: solid 1px blue;'>")
        If Len(Trim(tolocation.Text)) <= 0 Then
            sb.Append("&nbsp;")
        Else
            sb.Append(tolocation.Text)
        End If
        sb.Append("</td>")
        sb.Append("</tr>")
        sb.Append("</table>")
        sb.Append("<br />")

        sb.Append("<br />")

        sb.Append("<table align='left' cellpadding='5' cellspacing='0' style='font-size: small;'>")
        sb.Append("<tr align='left' valign='top'>")
        ' The caption comes from txtcorrcode, and no colon is added to it, unlike the other
        ' labels.
        sb.Append("<td width='100px' align='left' valign='top' >" & txtcorrcode.Text & "</td>")
        sb.Append("<td width='400px' align='left' valign='top' style='border: solid 1px blue;'>")
        ' This cell has no blank guard: both parts are trimmed and joined by one space, so with
        ' both empty the cell holds a single space.
        sb.Append(Trim(corrcode.Text) + " " + Trim(corrdesc.Text))
        sb.Append("</td>")
        sb.Append("</tr>")
        sb.Append("</table>")
        sb.Append("<br />")

        sb.Append("<br />")

        sb.Append("<table align='left' cellpadding='5' cellspacing='0' style='font-size: small;'>")
        sb.Append("<tr align='left' valign='top'>")
        sb.Append("<td width='100px' align='left' valign='top' >Remarks :</td>")
        ' The fixed 100px height keeps the remarks box the same size whether or not it has text.
        sb.Append("<td width='400px' height='100px' align='left' valign='top' style='border: solid 1px blue;'>")
        If Len(Trim(remarks.Text)) <= 0 Then
            sb.Append("&nbsp;")
        Else
            sb.Append(remarks.Text)
        End If
        sb.Append("</td>")
        sb.Append("</tr>")
        sb.Append("</table>")
        sb.Append("<br />")

        sb.Append("<br />")
        sb.Append("<br />")
        sb.Append("<br />")
        sb.Append("<br />")

        sb.Append("<br />")
        sb.Append("<br />")
        sb.Append("<br />")

        sb.Append("<table width='80%' align='left' border='1px' cellpadding='5' cellspacing='0' ")
        sb.Append("style='border: solid 1px Silver; font-size: x-small;'>")

        ' The columns that are printed. Contains does a substring match on the whole string, so any
        ' column whose upper-cased name appears anywhere in it is also printed, for example a
        ' column named CODE.
        Dim mPrintColumns As String = "TRANNO,ITEMCODE,ITEMDESC,PKNGUNIT,QTY"
        ' Columns named here are right-aligned; the test is the same substring Contains used for
        ' mPrintColumns.
        Dim mColumnRight As String = "TRANNO,QTY"


        ' The header row gets one cell per printed column, in myTable's column order rather than
        ' the order written in mPrintColumns.
        sb.Append("<tr align='center' valign='top'>")
        For i As Integer = 0 To myTable.Columns.Count - 1
            If mPrintColumns.Contains(myTable.Columns(i).ColumnName.ToUpper) Then
                sb.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
                sb.Append(myTable.Columns(i).ColumnName)
                sb.Append("</td>")
            End If
        Next
        sb.Append("</tr>")

        ' Each DataRow gives one table row, so an empty table yields only the header and total
        ' rows.
        For j As Integer = 0 To myTable.Rows.Count - 1
            sb.Append("<tr align='left' valign='top'>")
            For k As Integer = 0 To myTable.Columns.Count - 1
                If mPrintColumns.Contains(myTable.Columns(k).ColumnName.ToUpper) Then
                    If mColumnRight.Contains(myTable.Columns(k).ColumnName.ToUpper) Then
                        sb.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
                        ' Append(Object) writes the value's ToString, so a DBNull value prints as
                        ' an empty cell.
                        sb.Append(myTable.Rows(j)(k))
                        sb.Append("</td>")
                    Else
                        sb.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
                        sb.Append(myTable.Rows(j)(k))
                        sb.Append("</td>")
                    End If
                End If
            Next
            sb.Append("</tr>")
        Next

        ' The total row always has five cells, four empty and then TotalQty.Text, so the total
        ' sits under the fifth printed column; the figure is read from the form, not summed from
        ' myTable.
        sb.Append("<tr align='center' valign='top'>")
        sb.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        sb.Append("</td>")
        sb.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        sb.Append("</td>")
        sb.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        sb.Append("</td>")
        sb.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        sb.Append("</td>")
        sb.Append("<td align='right' valign='top' style='border: solid 1px black;'>")
        sb.Append(TotalQty.Text)
        sb.Append("</td>")
        sb.Append("</tr>")
        sb.Append("</table>")

        sb.Append("<br />")
        sb.Append("<br />")
        sb.Append("<br />")
        sb.Append("<br />")
        sb.Append("<br />")
        sb.Append("<br />")
        sb.Append("<br />")
        sb.Append("<br />")

        ' Two signature lines, which the next table captions as Store and Customer.
        sb.Append("<table align='center' cellpadding='5' cellspacing='0' style='font-size: small;'>")
        sb.Append("<tr align='center' valign='top'>")
        sb.Append("<td width='200px' align='center' valign='top' ><hr style='border: 1px solid black;'/></td>")
        sb.Append("<td width='200px' align='center' valign='top' ><hr style='border: 1px solid black;'/></td>")
        sb.Append("</tr>")
        sb.Append("</table>")

        sb.Append("<table align='center' cellpadding='5' cellspacing='0' style='font-size: small;'>")
        sb.Append("<tr align='center' valign='top'>")
        sb.Append("<td width='200px' align='center' valign='top' >Store</td>")
        sb.Append("<td width='200px' align='center' valign='top' >Customer</td>")
        sb.Append("</tr>")
        sb.Append("</table>")

        sb.Append("</p>")
        sb.Append("</body>")
        sb.Append("</html>")
        ' Assigning to the function name sets the value the function returns.
        ConvertToHtml = sb.ToString
    End Function


#End Region

#Region " Form Events "

    ''' <summary>
    ''' Sets holdqty to zero on every grid row.
    ''' </summary>
    Private Sub cmdDelivered_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelivered.Click

        ' Every handler here except the transcode lookup on leaving the field returns at once
        ' unless AddMode is at least VariantType.Null, which is 1.
        If AddMode < VariantType.Null Then Exit Sub

        For Row As Integer = 0 To Me.DataGridView1.Rows.Count - 1
            Me.DataGridView1.Rows(Row).Cells("holdqty").Value = 0
        Next
        ' Called after the loop, so it runs on the updated holdqty values.
        RefrTotal()

    End Sub

    ''' <summary>
    ''' Copies each grid row's qty into its holdqty, putting the full quantity on hold.
    ''' </summary>
    Private Sub cmdHold_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdHold.Click

        If AddMode < VariantType.Null Then Exit Sub

        For Row As Integer = 0 To Me.DataGridView1.Rows.Count - 1
            ' The cell value is copied as it stands, including Nothing or DBNull.
            Me.DataGridView1.Rows(Row).Cells("holdqty").Value = Me.DataGridView1.Rows(Row).Cells("qty").Value
        Next
        RefrTotal()

    End Sub


#End Region

#Region " Transporter "

    ''' <summary>
    ''' Opens the account-code help lookup for the transporter field.
    ''' </summary>
    Private Sub h_transcode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles h_transcode.Click
        If AddMode < VariantType.Null Then Exit Sub
        ' HelpShow's return replaces the code text; the branch is passed as Val(brancode.Text),
        ' which is 0 when that text is not numeric. Focus goes back to transcode, so moving on
        ' from it afterwards triggers the LostFocus lookup.
        Me.transcode.Text = HelpModule.HelpShow("acctcode", Me.Name, Me.transcode.Text, "acctcode", Val(Me.brancode.Text), "")
        Me.transcode.Focus()
    End Sub

    Private Sub transcode_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles transcode.KeyDown
        If AddMode < VariantType.Null Then Exit Sub
        ' F2 runs the same lookup as the h_transcode button.
        If e.KeyCode = Keys.F2 Then
            Me.transcode.Text = HelpModule.HelpShow("acctcode", Me.Name, Me.transcode.Text, "acctcode", Val(Me.brancode.Text), "")
            Me.transcode.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Looks up the transporter code and fills transname with its account description.
    ''' </summary>
    Private Sub transcode_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles transcode.LostFocus
        ' Cleared first, so a blank code, an unknown code or a null description all leave
        ' transname empty.
        Me.transname.Text = ""
        Dim dt As DataTable
        If Len(Trim(transcode.Text)) <> 0 Then
            ' The table name is glaccts with sYearTag appended. In the code, backslashes are
            ' doubled and then single quotes are doubled, so O'K\1 becomes O''K\\1 in the query.
            mQuery = "Select * from glaccts" & sYearTag & _
                     " where brancode=" & Val(Me.brancode.Text) & " and acctcode='" & Replace(Replace(transcode.Text, "\", "\\"), "'", "''") & "' "
            dt = getdata(DBFunctions.dsnCompType, DBFunctions.dsnCompStr, mQuery)
            ' When several rows match, the first row's acctdesc is used.
            If dt.Rows.Count >= 1 Then
                Me.transname.Text = IIf(IsDBNull(dt.Rows(0).Item("acctdesc")) = True, "", dt.Rows(0).Item("acctdesc"))
            ElseIf AddMode >= VariantType.Null Then
                MsgBox("Invalid Code, Please re-enter Transporter one!")
                transcode.Focus()
            End If
        End If
    End Sub

#End Region

End Class
