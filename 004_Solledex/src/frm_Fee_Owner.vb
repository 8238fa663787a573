' Declares the designer-managed half of a Windows Forms form that implements IForm: a tab control
' with four pages and the text boxes, date pickers, buttons, radio buttons and combo box placed on
' them, plus a DataTable field and a UInt64 field for other code in this partial class. The
' control fields are assigned elsewhere in the class; until then they hold Nothing. Dispose
' releases the designer's component container before letting the base form free its window handles
' and child controls.
Imports Pool.Tools
Imports Pool

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Fee_Owner
    Inherits System.Windows.Forms.Form
    Implements IForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit Dispose call, not from a finalizer, and
        ' only if one was created; components stays Nothing when no designer component needed a
        ' container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call always runs, even when components is Nothing, because it is what destroys
        ' the form's handle and its child controls.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The tab control and its first three pages are Private, while every other control is Friend,
    ''' so other classes in the assembly can reach the fields but not these tab objects.
    ''' </summary>
    Private WithEvents TabControl1 As System.Windows.Forms.TabControl
    Private WithEvents TabPage1 As System.Windows.Forms.TabPage
    Private WithEvents TabPage2 As System.Windows.Forms.TabPage
    Private WithEvents TabPage3 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' WithEvents lets handlers in this class bind with Handles clauses, and assigning a new
    ''' control to a field moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents edtscchaobiaoDate As System.Windows.Forms.TextBox
    Friend WithEvents edtAmount As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents btnPrintWater As System.Windows.Forms.Button
    Friend WithEvents btn_feeWaterUn As System.Windows.Forms.Button
    Friend WithEvents btn_feeWater As System.Windows.Forms.Button
    Friend WithEvents edtAmountTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents edtchaobiaoDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents edtFeeWaterValue As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Pan_water As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents btnPrintPower As System.Windows.Forms.Button
    Friend WithEvents edtFeePowerValue As System.Windows.Forms.TextBox
    Friend WithEvents btn_feePowerUn As System.Windows.Forms.Button
    Friend WithEvents edtscchaobiaoDatePower As System.Windows.Forms.TextBox
    Friend WithEvents btn_feePower As System.Windows.Forms.Button
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents edtscFeeValuePower As System.Windows.Forms.TextBox
    Friend WithEvents edtchaobiaoDatePower As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents edtFeeValuePower As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents edtAmountTotalPower As System.Windows.Forms.TextBox
    Friend WithEvents edtAmountPower As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents edtscFeeValueGuPower As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents edtFeeValueGuPower As System.Windows.Forms.TextBox
    Friend WithEvents edtFeePowerValueGu As System.Windows.Forms.TextBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents edtAmountGuPower As System.Windows.Forms.TextBox
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Radio buttons clear each other's Checked state only when they share the same parent
    ''' container.
    ''' </summary>
    Friend WithEvents rbtn_power As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_water As System.Windows.Forms.RadioButton
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents edtfcFee As System.Windows.Forms.TextBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents edtfcoutdate As System.Windows.Forms.DateTimePicker
    Friend WithEvents edtfcIndate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents btn_feeGongtanPrint As System.Windows.Forms.Button
    Friend WithEvents btn_feeGongtanUn As System.Windows.Forms.Button
    Friend WithEvents btn_feeGongtan As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents rbtn_others As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' The combo box and its label lb_feeStyle are declared together.
    ''' </summary>
    Friend WithEvents cbx_feeStyle As System.Windows.Forms.ComboBox
    Friend WithEvents lb_feeStyle As System.Windows.Forms.Label

    ''' <summary>
    ''' 费率表
    ''' </summary>
    Private FeeRatioTbl As DataTable

    ''' <summary>
    ''' 房屋ID
    ''' </summary>
    Private HouseID As UInt64

End Class
