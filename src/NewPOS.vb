' Designer-generated part of a Windows Forms form. It declares the form's labels, pictures,
' panels, inputs, tooltip, timer and context menus, plus private state for the current sale point,
' the collections, the status images, drag-and-drop, the layout view and the refresh and printing
' flags. Its Dispose override frees the designer's component container and then the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class NewPOS
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the component container throws.
        Try
            ' The container is released only on an explicit Dispose (disposing True), not from a
            ' finalizer, and only if the designer created one.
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
    ''' WithEvents lets methods with Handles clauses attach to these controls' events. Reassigning a
    ''' field moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents lblAnalysis As System.Windows.Forms.Label
    Friend WithEvents lblManageSalePerson As System.Windows.Forms.Label
    Friend WithEvents picReservation As System.Windows.Forms.PictureBox
    Friend WithEvents picSalePerson As System.Windows.Forms.PictureBox
    Friend WithEvents picGroupUngroup As System.Windows.Forms.PictureBox
    Friend WithEvents picHomeDelivery As System.Windows.Forms.PictureBox
    Friend WithEvents lblShowHide As System.Windows.Forms.Label
    Friend WithEvents pnlIcons As System.Windows.Forms.Panel
    Friend WithEvents lblRefresh As System.Windows.Forms.Label
    Friend WithEvents cmbMenuItem As System.Windows.Forms.ComboBox
    Friend WithEvents txtItemQuantity As System.Windows.Forms.TextBox
    Friend WithEvents txtItemCode As System.Windows.Forms.TextBox
    Friend WithEvents pnlManualInput As System.Windows.Forms.Panel
    Friend WithEvents pnlInvoiceH As System.Windows.Forms.Panel
    Friend WithEvents ttBalloon As System.Windows.Forms.ToolTip
    Friend WithEvents tmrPOS As System.Windows.Forms.Timer
    Friend WithEvents cmsPOS As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmSetRefreshTime As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsFavorite As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmManageFavorite As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblLastInvoiceDetails As System.Windows.Forms.Label

    Private _CurrentSalePoint As SalePoint
    ''' <summary>
    ''' These Visual Basic Collection objects are 1-based and stay Nothing until assigned.
    ''' </summary>
    Private MySalePointCollection As Collection
    Private MyGroupCollection As Collection
    Private MyItemCollection As Collection
    ''' <summary>
    ''' Each of these image fields is Nothing until assigned, so drawing code must not use them
    ''' before they are loaded.
    ''' </summary>
    Private OPEN_SALE_POINT As Image
    Private OCCUPIED_SALE_POINT As Image
    Private RESERVED_SALE_POINT As Image
    Private EDITED_SALE_POINT As Image
    Private BLOCKED_SALE_POINT As Image
    Private MENU_ITEM_BG As Image

    Private _MyTodaysDate As Date

    Private _MachineID As String
    Private _MachineName As String

    Private PreviosSalePointLabel As Label

    Private MyDragDropMode As DragDropMode
    ''' <summary>
    ''' Typed as Object, so the dragged item needs a cast before control-specific members can be
    ''' used.
    ''' </summary>
    Private MyDragControl As Object

    Private objLayoutView As SectionFloorLayout
    ''' <summary>
    ''' Both flags start False until code sets them.
    ''' </summary>
    Private LayoutViewLoded As Boolean
    Private _AutoRefresh As Boolean

    Private bPrintingPendingKOTs As Boolean
End Class
