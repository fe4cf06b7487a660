' Designer-generated part of the Windows Forms form `start`, holding one field for each of its
' text boxes, labels, buttons, check boxes, link labels and grid columns. Each control field is
' Friend WithEvents, so a method with a Handles clause for it is bound to that field's events.
' Assigning a new control to the field moves those handlers to the new instance.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class start
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Container for non-visual components. As a reference field it stays Nothing until something
    ''' assigns it, so disposal code has to check it before use.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ID_RE As TextBox
    Friend WithEvents Label52 As Label
    Friend WithEvents ID_eRechnung_delete_btn As Button
    Friend WithEvents Label55 As Label
    Friend WithEvents Label54 As Label
    Friend WithEvents Label53 As Label
    Friend WithEvents bearbeiten_text As Label
    Friend WithEvents Speichern_btn As Button
    Friend WithEvents Speichern_text As Label
    Friend WithEvents Label57 As Label
    Friend WithEvents Biller_Phone As TextBox
    Friend WithEvents Label56 As Label
    Friend WithEvents e_Biller_Phone As TextBox
    ''' <summary>
    ''' The grid columns are kept as fields, not only as entries in a grid's column collection. This
    ''' lets code compare a cell's column against a specific column object instead of relying on its
    ''' index or name.
    ''' </summary>
    Friend WithEvents DataGridViewImageColumn1 As DataGridViewImageColumn
    Friend WithEvents Detail_ID As DataGridViewTextBoxColumn
    Friend WithEvents Detail_Bearbeiten As DataGridViewImageColumn
    Friend WithEvents Detail_Quantity As DataGridViewTextBoxColumn
    Friend WithEvents Detail_Unit As DataGridViewTextBoxColumn
    Friend WithEvents Detail_Description As DataGridViewTextBoxColumn
    Friend WithEvents Detail_OrderID As DataGridViewTextBoxColumn
    Friend WithEvents Detail_OrderPositionNumber As DataGridViewTextBoxColumn
    Friend WithEvents Detail_UnitPrice As DataGridViewTextBoxColumn
    Friend WithEvents Detail_VATRate As DataGridViewTextBoxColumn
    Friend WithEvents Detail_LineItemAmount As DataGridViewTextBoxColumn
    Friend WithEvents Detail_add_btn As Button
    Friend WithEvents TaxExemption As TextBox
    Friend WithEvents Label58 As Label
    Friend WithEvents ID_eRechnung_new_btn As Button
    Friend WithEvents e_send_test As CheckBox
    Friend WithEvents e_SOAP_success_show_response As CheckBox
    Friend WithEvents Label59 As Label
    Friend WithEvents LinkLabel9 As LinkLabel
    Friend WithEvents Label60 As Label
    Friend WithEvents e_SOAP_mail_recipient As TextBox
    Friend WithEvents e_SOAP_mail_outlook As CheckBox
    Friend WithEvents LinkLabel10 As LinkLabel
    Friend WithEvents DocumentID_lbl As Label
    Friend WithEvents response_DocumentID As TextBox
    Friend WithEvents Label61 As Label
    Friend WithEvents Reduction_Amount As TextBox
    Friend WithEvents Label62 As Label
    Friend WithEvents Reduction_BaseAmount As TextBox
    Friend WithEvents LinkLabel8 As LinkLabel
    Friend WithEvents LinkLabel3 As LinkLabel
End Class
