' Declares the designer-side half of a Windows Forms form: its controls as WithEvents fields,
' per-instance state fields, a constructor that builds the controls through InitializeComponent,
' and a Dispose override that releases the designer's component container.
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class WmsOtwUpdateForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are disposed only on an explicit Dispose call (disposing True); during
            ' finalization, managed objects may already be collected, so they are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally so the base form is still disposed even if releasing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents so event handlers can bind to these controls through Handles clauses.
    ''' </summary>
    Friend WithEvents cmdPick As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents trantype As System.Windows.Forms.ComboBox
    Friend WithEvents stocktypedesc As System.Windows.Forms.ComboBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents transcontact As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents vehicleno As System.Windows.Forms.TextBox
    Friend WithEvents h_transcode As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents transcode As System.Windows.Forms.TextBox
    Friend WithEvents transname As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents tolocation As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents fromlocation As System.Windows.Forms.TextBox
    Friend WithEvents tholdqty As System.Windows.Forms.TextBox
    Friend WithEvents HoldQuantityLabel As System.Windows.Forms.Label
    Friend WithEvents cmdDelivered As System.Windows.Forms.Button
    Friend WithEvents cmdHold As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents refbrancode As System.Windows.Forms.ComboBox

    Dim ActiInit, CurRec, AddMode, misErrors, MaxCode, CurrCode As VariantType
    Dim mQuery As String
    Dim mtranno As Integer

    Dim dtFindHelpData As DataTable
    Dim mFindQuery As String
    Dim mFindCond As String
    Dim mErrMessage As String
    Dim mCurrDate As Date
    ''' <summary>
    ''' The four permission flags start False, the Boolean default; only mlocacode_defa is given an
    ''' explicit initial value, 0.
    ''' </summary>
    Dim AlowAdd, AlowEdt, AlowDel, AlowPrnt As Boolean, mlocacode_defa As Double = 0
    Dim AlowExport, AlowEmail As Boolean
    dim mprojcode as Decimal=0

    ''' <summary>
    ''' InitializeComponent must run first so the control fields exist before anything uses them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
