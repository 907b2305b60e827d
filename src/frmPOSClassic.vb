' Declares part of a Windows Forms form class: a Dispose override that releases the designer
' component container before the base form, control fields declared WithEvents, and private fields
' for form-wide state such as a current POS2SalePoint, a Collection, identifiers, a date and five
' images. None of these fields is assigned here, so each starts as Nothing or, for the Date, its
' default value.
Imports LiveLine
Imports LiveLine.glbData
Imports LiveLine.glbLibrary
Imports DordeRo.GlobalFunctions.CConversions

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPOSClassic
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the container throws.
        Try
            ' disposing is False on a finalizer call, when managed objects must not be touched;
            ' components is Nothing when no container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind handlers to these controls; assigning a new control to
    ''' a field moves its handlers to that control.
    ''' </summary>
    Friend WithEvents lblSalePointPageDown As System.Windows.Forms.Label
    Friend WithEvents lblAddSalePoint As System.Windows.Forms.Label
    Friend WithEvents cmdSaveDetails As System.Windows.Forms.Button
    Friend WithEvents pnlSearch As System.Windows.Forms.Panel
    Friend WithEvents colInvoiceAutoID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colItemCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFullItemName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colItemQuantity As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colItemPrice As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colItemAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDiscountAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colVATAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colServiceTaxAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colServiceChargeAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDiscountPercentage As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colItemNetAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOTStatusID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOTStatusColor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents pnlSpacer4 As System.Windows.Forms.Panel
    Friend WithEvents pnlSpacer1 As System.Windows.Forms.Panel
    Friend WithEvents chbSkipPrint As System.Windows.Forms.CheckBox

    Private _CurrentSalePoint As POS2SalePoint
    Private MySalePointCollection As Collection
    Private _SectionAutoID As String
    Private _MyTodaysDate As Date
    ''' <summary>
    ''' One statement declares all five Image fields.
    ''' </summary>
    Private OPEN_SALE_POINT, OCCUPIED_SALE_POINT, RESERVED_SALE_POINT, EDITED_SALE_POINT, BLOCKED_SALE_POINT As Image
    Private _MachineID As String
    Private _MachineName As String
    ''' <summary>
    ''' A plain field, not WithEvents, so no Handles clause can attach to this Label.
    ''' </summary>
    Private PreviosSalePointLabel As System.Windows.Forms.Label

End Class
