''' <summary>
''' Drives WmsOtwUpdateForm through its controls to check line entry: code validation against stores
''' and items, lookups opened by "?", button cells and F2, numeric key filtering, party and
''' transporter lookups, reference labels and the reference lookup by document type, and Enter
''' navigation. Each test reseeds the database with ResetDb, then opens the form. Replies to dialogs
''' are queued with Answer before the triggering action, and the prompts that appeared are checked
''' through Shown. Most tests start from NewVoucherWithARow, which relies on cmdNew before BAdd.
''' </summary>
Public Class LineEntryTests
    ''' <summary>
    ''' The native X11 call is used only by EnterMovesToTheNextField, to hand the form keyboard
    ''' focus so that keys sent by SendKeys reach it.
    ''' </summary>
    <Runtime.InteropServices.DllImport("libX11.so.6")>
    Private Shared Function XSetInputFocus(ByVal display As IntPtr, ByVal window As IntPtr, ByVal revertTo As Integer, ByVal time As IntPtr) As Integer
    End Function
    ''' <summary>
    ''' This is the text txtMessage holds after a store or item code that is not found; a valid
    ''' entry resets it to a single space.
    ''' </summary>
    Private Const Invalid As String = "Invalid Code, please enter a valid one!"

    ''' <summary>
    ''' This clicks cmdNew and then BAdd, leaving a fresh voucher with one empty grid row, row 0.
    ''' </summary>
    Private Function NewVoucherWithARow() As WmsOtwUpdateForm
        Dim form As WmsOtwUpdateForm = OpenForm()
        form.cmdNew.PerformClick()
        form.BAdd.PerformClick()
        Return form
    End Function

    <Fact>
    Public Sub CellsAreCheckedAgainstActiveStoresAndItems()
        ' Store 3 and item IT09 are rejected, while store 1 and IT01 are accepted and IT01 fills
        ' its description and reference code. A quantity of -3 after 4 is refused, and the total
        ' stays at 4.
        ResetDb()
        Using form As WmsOtwUpdateForm = NewVoucherWithARow()
            ClickCell(form, 0, "locacode")
            Assert.Equal(" ", form.txtMessage.Text)
            TypeCell(form, 0, "locacode", "3")
            Assert.Equal(Invalid, form.txtMessage.Text)
            TypeCell(form, 0, "locacode", "1")
            Assert.Equal(" ", form.txtMessage.Text)
            TypeCell(form, 0, "itemcode", "IT09")
            Assert.Equal(Invalid, form.txtMessage.Text)
            TypeCell(form, 0, "itemcode", "IT01")
            Assert.Equal({"Steel Bolt", "R-01", " "}, {form.DataGridView1.Rows(0).Cells("itemdesc").Value, form.DataGridView1.Rows(0).Cells("refitemcode").Value, form.txtMessage.Text})
            TypeCell(form, 0, "qty", "4")
            TypeCell(form, 0, "qty", "-3")
            Assert.Equal("Negative Quantity is not allowed!", form.txtMessage.Text)
            Assert.Equal("4", form.TotalQty.Text)
        End Using
    End Sub

    <Fact>
    Public Sub WithTheReferenceItemBaseTheReferenceCodeFillsTheItem()
        ResetDb()
        Using form As WmsOtwUpdateForm = OpenForm()
            ' The item base is switched before cmdNew, so the new grid makes itemcode read-only
            ' and fills it from the reference code.
            DLLModule.Inv_Itembase = "REFITEMCODE"
            form.cmdNew.PerformClick()
            form.BAdd.PerformClick()
            Assert.True(form.DataGridView1.Columns("itemcode").ReadOnly)
            TypeCell(form, 0, "refitemcode", "R-02")
            Assert.Equal({"IT02", "Copper Wire"}, {form.DataGridView1.Rows(0).Cells("itemcode").Value, form.DataGridView1.Rows(0).Cells("itemdesc").Value})
        End Using
    End Sub

    <Fact>
    Public Sub QuestionMarkButtonAndF2OpenTheLookup()
        ResetDb()
        Using form As WmsOtwUpdateForm = NewVoucherWithARow()
            ' "row 1" picks the second of the two items the lookup lists, so the description
            ' becomes Copper Wire.
            Answer("row 1")
            TypeCell(form, 0, "itemcode", "?")
            Assert.Equal({"Select itemcode: 2 rows"}, Shown)
            Assert.Equal("Copper Wire", form.DataGridView1.Rows(0).Cells("itemdesc").Value)
            Answer("row 0")
            ClickCell(form, 0, "h_locacode")
            Assert.Equal({"Select locacode: 2 rows"}, Shown)
            Assert.Equal("1", form.DataGridView1.Rows(0).Cells("locacode").Value & "")
            Answer("row 0")
            form.DataGridView1.CurrentCell = form.DataGridView1.Rows(0).Cells("itemcode")
            Raise(form.DataGridView1, "OnKeyDown", New KeyEventArgs(Keys.F2))
            Assert.Equal({"Select itemcode: 2 rows"}, Shown)
            Assert.Equal({"IT01", "Steel Bolt"}, {form.DataGridView1.Rows(0).Cells("itemcode").Value, form.DataGridView1.Rows(0).Cells("itemdesc").Value})
        End Using
    End Sub

    <Fact>
    Public Sub QuantityCellsTakeOnlyNumbers()
        ResetDb()
        Using form As WmsOtwUpdateForm = NewVoucherWithARow()
            form.DataGridView1.CurrentCell = form.DataGridView1.Rows(0).Cells("qty")
            form.DataGridView1.BeginEdit(True)
            Dim taken As String = ""
            ' Of the keys a, 1, ., - and x, only the digit, the dot and the minus are left
            ' unhandled, giving "1.-".
            For Each key As Char In "a1.-x"
                Dim press As New KeyPressEventArgs(key)
                Raise(form.DataGridView1.EditingControl, "OnKeyPress", press)
                If Not press.Handled Then taken &= key
            Next
            Assert.Equal("1.-", taken)
        End Using
    End Sub

    <Fact>
    Public Sub EscapeInTheLookupChangesNothing()
        ResetDb(ThreeLines)
        Using form As WmsOtwUpdateForm = OpenForm("1", "000001")
            ' Both lookups are cancelled, so two dialogs appear but the voucher number and the
            ' branch caption stay unchanged.
            Answer("Cancel", "Cancel")
            form.cmdFind.PerformClick()
            form.cmdSwBranch.PerformClick()
            Assert.Equal(2, Shown.Count)
            Assert.Equal({"000001", "1 - Main Warehouse"}, {form.vochno.Text, form.cmdSwBranch.Text})
        End Using
    End Sub

    <Fact>
    Public Sub PartyAndTransporterAreLookedUpInTheirBranches()
        ResetDb()
        Using form As WmsOtwUpdateForm = OpenForm()
            form.cmdNew.PerformClick()
            ' With no reference branch set the party lookup lists three accounts; the third is
            ' V001.
            Answer("row 2")
            form.h_corrcode.PerformClick()
            form.remarks.Focus()
            Assert.Equal({"Select acctcode: 3 rows"}, Shown)
            Assert.Equal({"V001", "Acme Supplies"}, {form.corrcode.Text, form.corrdesc.Text})
            form.corrcode.Focus()
            form.corrcode.Text = "NOPE"
            Answer("OK")
            form.remarks.Focus()
            Assert.Equal({"Invalid Code, Please re-enter correct one!"}, Shown)
            Assert.Equal("", form.corrdesc.Text)
            form.corrcode.Text = ""
            ' After reference branch 2 is chosen the party lookup lists a single account, showing
            ' that it is filtered by that branch.
            form.refbrancode.SelectedValue = 2.0
            Answer("row 0")
            Raise(form.corrcode, "OnKeyDown", New KeyEventArgs(Keys.F2))
            Assert.Equal({"Select acctcode: 1 rows"}, Shown)
            Assert.Equal("V002", form.corrcode.Text)
            Answer("row 1")
            form.h_transcode.PerformClick()
            form.remarks.Focus()
            Assert.Equal({"Select acctcode: 3 rows"}, Shown)
            Assert.Equal({"T001", "Fast Transport"}, {form.transcode.Text, form.transname.Text})
            form.transcode.Focus()
            form.transcode.Text = "NOPE"
            Answer("OK")
            form.remarks.Focus()
            Assert.Equal({"Invalid Code, Please re-enter Transporter one!"}, Shown)
            Assert.Equal("", form.transname.Text)
        End Using
    End Sub

    <Theory>
    <InlineData("PURCHASE RETURNS", "V001", "G001", "GRN Number", "Vendor Id")>
    <InlineData("SALES", "C001", "I001", "Inv Number", "Customer Id")>
    Public Sub TheReferenceLookupListsTheDocumentsOfTheTypeAndParty(ByVal type As String, ByVal party As String, ByVal document As String, ByVal refLabel As String, ByVal partyLabel As String)
        ResetDb(Documents)
        Using form As WmsOtwUpdateForm = OpenForm()
            form.cmdNew.PerformClick()
            ' OTHERS gives the generic labels. Each theory type changes both labels, and its
            ' reference lookup lists the one document of that type for the party.
            form.trantype.Text = "OTHERS"
            Assert.Equal({"Ref Number", "Ref Id"}, {form.RefNoLabel.Text, form.txtcorrcode.Text})
            form.trantype.Text = type
            Assert.Equal({refLabel, partyLabel}, {form.RefNoLabel.Text, form.txtcorrcode.Text})
            form.corrcode.Text = party
            Answer("row 0")
            form.h_refno.PerformClick()
            Assert.Equal({"Select refno: 1 rows"}, Shown)
            Assert.Equal(document, form.refno.Text)
        End Using
    End Sub

    ''' <summary>
    ''' Runs in the form's own message loop, where keys are processed; the test gives the form
    ''' the X input focus, as a window manager does, since SendKeys types into that window.
    ''' </summary>
    <Fact>
    Public Sub EnterMovesToTheNextField()
        ResetDb()
        StartModule.ReadSettings(New String() {})
        Dim reached As String = ""
        ' The timer steps the test from inside the modal loop started by ShowDialog. Tick 1
        ' prepares the form and sends Enter, tick 2 leaves time for the key to be processed, and
        ' tick 3 records the focused control and closes the form.
        Using form As New WmsOtwUpdateForm, steps As New Timer With {.Interval = 200}
            Dim ticks As Integer = 0
            AddHandler steps.Tick,
                Sub()
                    ticks += 1
                    If ticks = 1 Then
                        form.cmdNew.PerformClick()
                        ' The X display handle is read through reflection from a private static
                        ' field of the Windows Forms X11 backend.
                        Dim display As IntPtr = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUIX11").GetField("DisplayHandle", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing)
                        XSetInputFocus(display, form.Handle, 2, IntPtr.Zero)
                        form.corrcode.Focus()
                        SendKeys.Send("{ENTER}")
                    ElseIf ticks = 3 Then
                        reached = form.ActiveControl.Name
                        form.Close()
                    End If
                End Sub
            steps.Start()
            form.ShowDialog()
        End Using
        ' Enter pressed in corrcode must move focus to transcode.
        Assert.Equal("transcode", reached)
    End Sub
End Class
