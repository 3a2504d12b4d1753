<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class PrepareRequestForQuote
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents, so any method with a Handles clause naming one of these controls is
    ''' attached or detached automatically whenever the field is reassigned.
    ''' </summary>
    Friend WithEvents txtFirstName_Germany As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents pnlMyContactInfo_USA As System.Windows.Forms.Panel
    Friend WithEvents cboState_USA As System.Windows.Forms.ComboBox
    Friend WithEvents cboCountry_USA As System.Windows.Forms.ComboBox
    Friend WithEvents cboCountry_Germany As System.Windows.Forms.ComboBox
    Friend WithEvents txtNotes As System.Windows.Forms.TextBox
    Friend WithEvents chkPreviewFirst As System.Windows.Forms.CheckBox
    Friend WithEvents btnStartNewJob As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tsslMain As System.Windows.Forms.ToolStripStatusLabel

    ''' <summary>
    ''' A DateTime field starts as DateTime.MinValue until code assigns it, so a value never set
    ''' reads as year 1 rather than Nothing.
    ''' </summary>
    Private dtPromotionDate As DateTime
    Private ciCU As System.Globalization.CultureInfo
    ''' <summary>
    ''' Both collections are Nothing until assigned; once created, a Collection keeps items in
    ''' insertion order and accepts duplicates, so the same address added twice appears twice.
    ''' </summary>
    Private m_MyQuoteReturnEmailAddresses As Collections.ObjectModel.Collection(Of String)
    Private m_MyFavoriteVendors As Collections.ObjectModel.Collection(Of FavoriteVendor)

    ''' <summary>
    ''' Handlers must match the SetEZPCBQuoteProperty_EventHandler delegate. Raising the event while
    ''' nothing is attached does nothing.
    ''' </summary>
    Public Event SetEZPCBQuoteProperty_Event As SetEZPCBQuoteProperty_EventHandler

End Class
