' Drives the load and display of one voucher header on this form. On load it builds the window
' title from the assembly file version, reads permission flags from the access string and picks a
' default location from the branch setup row. It then binds the stock-type and branch lists, and
' either takes a linked branch and voucher number or clears the number. InitReco checks whether
' that voucher exists in the year's glmast table and marks CurRec. RefrForm then clears or fills
' the header fields, looks up the account names, sets the captions from the transaction type, and
' refreshes the grid and totals. AddMode and CurRec use VariantType.Empty (0) and VariantType.Null
' (1) as state markers.
Imports System.IO
Imports MySql.Data.MySqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html

Partial Public Class WmsOtwUpdateForm
    Inherits System.Windows.Forms.Form

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' WParam carries only the virtual key code, so Enter is caught whether or not Shift or
        ' Ctrl is held, unlike keyData, which includes the modifiers.
        Dim hWParam As System.Windows.Forms.Keys = msg.WParam.ToInt32()

        If hWParam = Keys.Enter Then
            ' Matching is on the exact runtime type name, so a subclassed control with another
            ' name falls to the default branch.
            Select Case Me.ActiveControl.GetType.Name.ToUpper
                Case "NumericUpDown".ToUpper, "TextBox".ToUpper, "RadioButton".ToUpper,
                     "DateTimePicker".ToUpper, "ComboBox".ToUpper, "Checkbox".ToUpper,
                     "TabControl".ToUpper
                    ' Returning True consumes the Enter key after queuing a Tab, so Enter moves
                    ' focus to the next control in these input controls.
                    SendKeys.Send("{tab}")
                    Return True
                ' With no Return here the function ends with its default False, so Enter is not
                ' marked as handled.
                Case "Splitcontainer".ToUpper
                    'Controls CAUSING HANGING - DO NOTHING

                Case Else
                    'For all else, Do the default
                    Return MyBase.ProcessCmdKey(msg, keyData)
            End Select

        Else
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If

    End Function
    Private Sub WmsOtwUpdateForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sCurrVersion As String = ""
        Dim sCurrAssy As String = Me.GetType().Assembly.GetName().Name
        sCurrAssy = sCurrAssy + ".dll"

        ' sComponentPath must point at the folder holding this assembly's dll; if the file is
        ' missing, the title shows an empty release.
        If IO.File.Exists(sComponentPath + "\" + sCurrAssy) Then
            Dim FVI As Object
            FVI = FileVersionInfo.GetVersionInfo(sComponentPath + "\" + sCurrAssy)
            sCurrVersion = FVI.FileVersion.ToString
        End If

        Me.Text = sMenudesc + " @ " + sCompName +
                  " (" + sUserId + ")" +
                  " Rel. " + sCurrVersion

        '// get permissions
        AlowAdd = Mid(sAccess, 1, 1) = "1"
        ' Each flag reads one character of sAccess by position (add, edit, delete, print); with
        ' "1101", delete is off and the rest are on, and a shorter string leaves the missing flags
        ' False.
        AlowEdt = Mid(sAccess, 2, 1) = "1"
        AlowDel = Mid(sAccess, 3, 1) = "1"
        AlowPrnt = Mid(sAccess, 4, 1) = "1"

        ' Empty (0) means browse mode with no current record; InitReco and RefrForm depend on
        ' these starting values.
        ActiInit = VariantType.Empty
        CurRec = VariantType.Empty
        AddMode = VariantType.Empty

        vochtype.Text = sFormpara

        mCurrDate = Now

        Me.KeyPreview = True
        cmdSwBranch.Visible = True
        cmdSwBranch.Text = sBranCode & " - " & sBranDesc
        brancode.Text = sBranCode
        ' Location 1 is kept unless the branch's adsetup row has a non-null defaloca.
        mlocacode_defa = 1

        Dim dtspmast As DataTable = getdata(dsnCompType, dsnCompStr, "select * from adsetup where brancode=" & Val(brancode.Text) & "")
        With dtspmast
            If .Rows.Count <= 0 Then
            Else
                If IsDBNull(dtspmast.Rows(0)("defaloca")) Then
                Else
                    mlocacode_defa = Val(dtspmast.Rows(0)("defaloca"))
                End If

            End If
        End With

        ' These captions hold until RefrForm resets them from the loaded record's trantype.
        trantype.Text = "PURCHASE RETURNS"

        RefNoLabel.Text = "GRN Number"


        txtcorrcode.Text = "Vendor Id"

        BindStockTypes()
        BindBranches()

        CurRec = VariantType.Empty
        AddMode = VariantType.Empty

        ' A linked document fills in the branch and voucher number, so InitReco finds it;
        ' otherwise the number is blanked and InitReco skips the lookup.
        If Len(Trim(sLinkDoc)) <> 0 Then
            TabControl1.SelectedTab = TabPage1
            brancode.Text = sLinkBranch
            vochno.Text = sLinkDoc
        Else
            brancode.Text = sBranCode
            RefrRows()
        End If


        ' InitReco looks a voucher up only when AddMode is Empty, so it is reset just before the
        ' call.
        AddMode = VariantType.Empty

        InitReco()
    End Sub

    ''' <summary>
    ''' SelectedIndex is set to -1 and then to 0, so the first branch ends up selected; an empty
    ''' table leaves no selection.
    ''' </summary>
    Private Sub BindBranches()
        Dim dt As DataTable = dtbranches

        refbrancode.DisplayMember = "brandesc"
        refbrancode.ValueMember = "brancode"
        refbrancode.DataSource = dt.DefaultView
        refbrancode.SelectedIndex = -1
        If dt.Rows.Count > 0 Then
            refbrancode.SelectedIndex = 0
        End If
    End Sub
    Private Sub BindStockTypes()
        Dim dt As DataTable = GetStockTypes()

        stocktypedesc.DisplayMember = "stocktypedesc"
        stocktypedesc.ValueMember = "stocktypecode"
        stocktypedesc.DataSource = dt.DefaultView
        stocktypedesc.SelectedIndex = -1
        If dt.Rows.Count > 0 Then
            stocktypedesc.SelectedIndex = 0
        End If
    End Sub


    Private Sub RefrRows()
        vochno.Text = ""

    End Sub

    ''' <summary>
    ''' Doubles backslashes and single quotes for a quoted SQL literal, so A'B\C becomes A''B\\C.
    ''' </summary>
    Private Shared Function EscapeSqlText(ByVal value As String) As String
        Return Replace(Replace(value, "\", "\\"), "'", "''")
    End Function

    ''' <summary>
    ''' Sets CurRec to Null (1) only when a glmast row matches the branch, voucher type and number,
    ''' then hands off to RefrForm and ActiForm.
    ''' </summary>
    Private Sub InitReco()
        Dim rsReco As DataTable

        If AddMode = VariantType.Empty Then
            CurRec = VariantType.Empty
            AddMode = VariantType.Empty

            ' A nonzero length converts to True, so a blank voucher number skips the query and
            ' leaves CurRec Empty.
            If Len(Trim(vochno.Text)) Then

                'Display current row
                mQuery = "select a.* "
                mQuery = mQuery + "from glmast" & sYearTag & " a "
                mQuery = mQuery + "where "
                ' Val turns the branch text into a number, so it goes into the query without
                ' quotes.
                mQuery = mQuery & "a.brancode=" & Val(brancode.Text) & " "
                mQuery = mQuery + "and a.vochtype='" + EscapeSqlText(Trim(vochtype.Text)) + "' and a.vochno='" + EscapeSqlText(Trim(vochno.Text)) + "' "
                mQuery = mQuery + "order by a.brancode,a.vochtype,a.vochno "
                rsReco = getdata(dsnCompType, dsnCompStr, mQuery)
                If rsReco.Rows.Count >= 1 Then
                    CurRec = VariantType.Null
                End If

            End If
        End If
        RefrForm()
        ActiForm()

    End Sub
    Private Sub RefrForm() 'Refresh mode
        Dim dttransname, dtchk As DataTable
        Dim rsReco As DataTable

        '//Display/Refresh item 
        If AddMode = VariantType.Empty Or AddMode = VariantType.Null And CurRec = VariantType.Empty Then
            isCancel.Visible = False
            txtMessage.Text = ""

            corrcode.Text = ""
            corrdesc.Text = ""
            remarks.Text = ""
            refno.Text = ""
            TotalQty.Text = 0

            transcontact.Text = ""
            vehicleno.Text = ""
            transcode.Text = ""
            transname.Text = ""
            fromlocation.Text = ""
            tolocation.Text = ""

            ' CurRec Empty (0) means nothing to load; only add mode then shows the **NEW**
            ' placeholder with today's date and the form's own branch.
            If CurRec <= 0 Then
                If AddMode = VariantType.Null Then
                    vochno.Text = "**NEW**"
                    vochdate.Value = Format(mCurrDate, sDTDefaultFMT)
                    BindBranches()
                    refbrancode.SelectedValue = Val(brancode.Text)

                End If
            Else
                ' CurRec is Null here, so the same header row is queried again and copied field by
                ' field, skipping null columns.
                If Len(Trim(vochno.Text)) Then
                    mQuery = "select a.* "
                    mQuery = mQuery + "from glmast" & sYearTag & " a "
                    mQuery = mQuery & "where a.brancode=" & Val(brancode.Text) & " "
                    mQuery = mQuery + "and a.vochtype='" + EscapeSqlText(Trim(vochtype.Text)) + "' and a.vochno='" + EscapeSqlText(Trim(vochno.Text)) + "' "
                    mQuery = mQuery + "order by a.brancode,a.vochtype,a.vochno "
                    rsReco = getdata(dsnCompType, dsnCompStr, mQuery)
                    If rsReco.Rows.Count >= 1 Then
                        With rsReco

                            ' The cancel marker shows only when iscancel is non-null and above
                            ' zero.
                            isCancel.Visible = If(IsDBNull(rsReco.Rows(0)("iscancel")), False, IIf(rsReco.Rows(0)("iscancel") <= 0, False, True))
                            vochno.Text = IIf(IsDBNull(rsReco.Rows(0)("vochno")), "", rsReco.Rows(0)("vochno"))

                            If IsDBNull(rsReco.Rows(0)("corrcode")) Then
                            Else
                                corrcode.Text = rsReco.Rows(0)("corrcode")
                            End If


                            refno.Text = IIf(IsDBNull(rsReco.Rows(0)("refno")), "", rsReco.Rows(0)("refno"))
                            remarks.Text = IIf(IsDBNull(rsReco.Rows(0)("remarks")), "", rsReco.Rows(0)("remarks"))
                            If IsDBNull(rsReco.Rows(0)("vochdate")) Then
                            Else
                                vochdate.Value = Format(rsReco.Rows(0)("vochdate"), sDTDefaultFMT)
                            End If

                            If IsDBNull(rsReco.Rows(0)("trantype")) Then
                            Else
                                trantype.Text = Trim(rsReco.Rows(0)("trantype"))
                            End If

                            If IsDBNull(rsReco.Rows(0)("stocktypecode")) Then
                            Else
                                ' Val makes the value numeric so it can match the combo's
                                ' stocktypecode value member.
                                stocktypedesc.SelectedValue = Val(rsReco.Rows(0)("stocktypecode"))
                            End If

                            If IsDBNull(rsReco.Rows(0)("transcode")) Then
                            Else
                                transcode.Text = rsReco.Rows(0)("transcode")
                            End If
                            If IsDBNull(rsReco.Rows(0)("vehicleno")) Then
                            Else
                                vehicleno.Text = rsReco.Rows(0)("vehicleno")
                            End If
                            If IsDBNull(rsReco.Rows(0)("transcontact")) Then
                            Else
                                transcontact.Text = rsReco.Rows(0)("transcontact")
                            End If

                            If IsDBNull(rsReco.Rows(0)("fromlocation")) Then
                            Else
                                fromlocation.Text = rsReco.Rows(0)("fromlocation")
                            End If
                            If IsDBNull(rsReco.Rows(0)("tolocation")) Then
                            Else
                                tolocation.Text = rsReco.Rows(0)("tolocation")
                            End If
                            If IsDBNull(rsReco.Rows(0)("refbrancode")) Then
                            Else
                                refbrancode.SelectedValue = Val(rsReco.Rows(0)("refbrancode"))
                            End If
                        End With
                    End If
                End If
            End If
        End If
        ' These lookups run in every mode; the party name uses the selected reference branch,
        ' while the transporter name uses the form's branch.
        corrdesc.Text = ""
        mQuery = "Select acctdesc from glaccts" & sYearTag & " where brancode=" & Val(refbrancode.SelectedValue) & " and acctcode='" & EscapeSqlText(corrcode.Text) & "' "
        dtchk = getdata(dsnCompType, dsnCompStr, mQuery)
        If dtchk.Rows.Count >= 1 Then
            corrdesc.Text = IIf(IsDBNull(dtchk.Rows(0)("acctdesc")), "", dtchk.Rows(0)("acctdesc"))
        End If



        transname.Text = ""
        mQuery = "Select * from glaccts" & sYearTag & " where brancode=" & Val(brancode.Text) & " and acctcode='" & EscapeSqlText(transcode.Text) & "' "
        dttransname = getdata(dsnCompType, dsnCompStr, mQuery)

        If dttransname.Rows.Count >= 1 Then
            transname.Text = IIf(IsDBNull(dttransname.Rows(0)("acctdesc")), "", dttransname.Rows(0)("acctdesc"))
        End If

        ' Captions change only for the three known types; any other value keeps the previous
        ' captions.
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

            Case Else

        End Select
        ' The grid and totals are refreshed after the header, so they reflect the voucher just
        ' shown.
        PopulateDataGridView()
        RefrTotal()
    End Sub

End Class
