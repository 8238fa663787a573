' Declares part of a Windows Forms form that implements IForm, with two parallel groups of
' buttons, text boxes, date pickers and labels (one named for water, one for power), plus a tab
' page whose panel holds three radio buttons, two date pickers, a text box and a combo box. The
' class is Partial, so these fields are the controls the other parts of the class wire up and
' read. It also keeps a DataTable and two control references as form-level state, and overrides
' Dispose to release its component container before the base form cleans up.
Imports Pool
Imports System.Data.SqlClient

Imports Custom

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Fee_Company
    Inherits System.Windows.Forms.Form
    Implements IForm

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control is declared Friend WithEvents, so its events can be bound with Handles clauses
    ''' in any part of this partial class, and other code in the same assembly can reach it.
    ''' </summary>
    Friend WithEvents btnPrintWater As System.Windows.Forms.Button
    Friend WithEvents edtFeeWaterValue As System.Windows.Forms.TextBox
    Friend WithEvents btn_feeWaterUn As System.Windows.Forms.Button
    Friend WithEvents edtscchaobiaoDate As System.Windows.Forms.TextBox
    Friend WithEvents btn_feeWater As System.Windows.Forms.Button
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents edtscFeeValue As System.Windows.Forms.TextBox
    Friend WithEvents edtchaobiaoDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents edtFeeValue As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents edtAmountTotal As System.Windows.Forms.TextBox
    Friend WithEvents edtAmount As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents edtAmountGuPower As System.Windows.Forms.TextBox
    Friend WithEvents edtFeePowerValueGu As System.Windows.Forms.TextBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents edtFeeValueGuPower As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents edtscFeeValueGuPower As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    ''' <summary>
    ''' This group repeats the water group control for control, with the Power suffix, so a change
    ''' to one side usually needs the same change on the other.
    ''' </summary>
    Friend WithEvents btnPrintPower As System.Windows.Forms.Button
    Friend WithEvents edtFeePowerValue As System.Windows.Forms.TextBox
    Friend WithEvents btn_feePowerUn As System.Windows.Forms.Button
    Friend WithEvents edtscchaobiaoDatePower As System.Windows.Forms.TextBox
    Friend WithEvents btn_feePower As System.Windows.Forms.Button
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents edtscFeeValuePower As System.Windows.Forms.TextBox
    Friend WithEvents edtchaobiaoDatePower As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents edtFeeValuePower As System.Windows.Forms.TextBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents edtAmountTotalPower As System.Windows.Forms.TextBox
    Friend WithEvents edtAmountPower As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    ''' <summary>
    ''' Radio buttons that share one parent container are mutually exclusive in Windows Forms, so at
    ''' most one of rbtn_water, rbtn_power and rbtn_others can be checked at a time if they sit
    ''' together on Panel3.
    ''' </summary>
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents btn_feeGongtan As System.Windows.Forms.Button
    Friend WithEvents btn_feeGongtanPrint As System.Windows.Forms.Button
    Friend WithEvents rbtn_water As System.Windows.Forms.RadioButton
    Friend WithEvents btn_feeGongtanUn As System.Windows.Forms.Button
    Friend WithEvents rbtn_power As System.Windows.Forms.RadioButton
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents edtfcoutdate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents edtfcIndate As System.Windows.Forms.DateTimePicker
    Friend WithEvents edtfcFee As System.Windows.Forms.TextBox
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents lb_feeStyle As System.Windows.Forms.Label
    Friend WithEvents cbx_feeStyle As System.Windows.Forms.ComboBox
    Friend WithEvents rbtn_others As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' These fields have no initializer, so each is Nothing until assigned, and any member access
    ''' before that throws a NullReferenceException.
    ''' </summary>
    Private FeeRatioTbl As DataTable
    ''' <summary>
    ''' Unlike the designer controls, these two fields are not WithEvents, so their events cannot be
    ''' bound with Handles clauses.
    ''' </summary>
    Private DepCtr As DepartmentTreeControl
    Private LogCtr As OwnerFeeDetailControl

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from the finalizer, and managed objects must not
        ' be touched. components stays Nothing if no component was ever added.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Form.Dispose disposes the child controls and the window handle, so it runs
        ' last, after the container is released.
        MyBase.Dispose(disposing)
    End Sub

End Class
