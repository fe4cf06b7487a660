Partial Class start
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Status = New System.Windows.Forms.Label()
        Me.status_fehler = New System.Windows.Forms.Label()
        Me.Timer_start = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_ende = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_autostart = New System.Windows.Forms.Timer(Me.components)
        Me.Label_version = New System.Windows.Forms.Label()
        Me.Timer_status_ausblenden = New System.Windows.Forms.Timer(Me.components)
        Me.xml_create_btn = New System.Windows.Forms.Button()
        Me.xml_open_btn = New System.Windows.Forms.Button()
        Me.TabControl0 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.InvoiceDate_lbl = New System.Windows.Forms.Label()
        Me.InvoiceDate = New System.Windows.Forms.TextBox()
        Me.InvoiceNumber_lbl = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Recipient_Email = New System.Windows.Forms.TextBox()
        Me.Recipient_Contact = New System.Windows.Forms.TextBox()
        Me.Recipient_Town = New System.Windows.Forms.TextBox()
        Me.Recipient_ZIP = New System.Windows.Forms.TextBox()
        Me.Recipient_CountryCode = New System.Windows.Forms.TextBox()
        Me.Recipient_Street = New System.Windows.Forms.TextBox()
        Me.Recipient_Name = New System.Windows.Forms.TextBox()
        Me.Recipient_Salutation = New System.Windows.Forms.TextBox()
        Me.FooterDescription = New System.Windows.Forms.TextBox()
        Me.HeaderDescription = New System.Windows.Forms.TextBox()
        Me.Detail_DataGridView = New System.Windows.Forms.DataGridView()
        Me.ID_eRechnung_cbo = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ID = New System.Windows.Forms.TextBox()
        Me.Recipient_VATIdentificationNumber = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Delivery_Date = New System.Windows.Forms.TextBox()
        Me.Order_Description = New System.Windows.Forms.TextBox()
        Me.OrderID = New System.Windows.Forms.TextBox()
        Me.Order_ReferenceDate = New System.Windows.Forms.TextBox()
        Me.Invoice_GeneratingSystem = New System.Windows.Forms.TextBox()
        Me.Invoice_Language = New System.Windows.Forms.TextBox()
        Me.Invoice_Currency = New System.Windows.Forms.TextBox()
        Me.Invoice_DocumentType = New System.Windows.Forms.TextBox()
        Me.PaymentConditions_Comment = New System.Windows.Forms.TextBox()
        Me.Discount_PaymentDate = New System.Windows.Forms.TextBox()
        Me.Discount_Percentage = New System.Windows.Forms.TextBox()
        Me.PaymentConditions_DueDate = New System.Windows.Forms.TextBox()
        Me.TotalGrossAmount = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.BIC = New System.Windows.Forms.TextBox()
        Me.IBAN = New System.Windows.Forms.TextBox()
        Me.BankAccountOwner = New System.Windows.Forms.TextBox()
        Me.InvoiceRecipientsBillerID = New System.Windows.Forms.TextBox()
        Me.Biller_VATIdentificationNumber = New System.Windows.Forms.TextBox()
        Me.Biller_Email = New System.Windows.Forms.TextBox()
        Me.Biller_Contact = New System.Windows.Forms.TextBox()
        Me.Biller_Town = New System.Windows.Forms.TextBox()
        Me.Biller_ZIP = New System.Windows.Forms.TextBox()
        Me.Biller_CountryCode = New System.Windows.Forms.TextBox()
        Me.Biller_Street = New System.Windows.Forms.TextBox()
        Me.Biller_Name = New System.Windows.Forms.TextBox()
        Me.Biller_Salutation = New System.Windows.Forms.TextBox()
        Me.InvoiceNumber = New System.Windows.Forms.TextBox()
        Me.Invoice_IsDuplicate = New System.Windows.Forms.CheckBox()
        Me.Delivery_ToDate = New System.Windows.Forms.TextBox()
        Me.XML_Datei = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Delivery_Contact = New System.Windows.Forms.TextBox()
        Me.Delivery_Town = New System.Windows.Forms.TextBox()
        Me.Delivery_ZIP = New System.Windows.Forms.TextBox()
        Me.Delivery_CountryCode = New System.Windows.Forms.TextBox()
        Me.Delivery_Street = New System.Windows.Forms.TextBox()
        Me.Delivery_Name = New System.Windows.Forms.TextBox()
        Me.Delivery_Salutation = New System.Windows.Forms.TextBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Invoice_ManualProcessing = New System.Windows.Forms.CheckBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.PaymentReference = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.BillersInvoiceRecipientID = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.PDF_Datei = New System.Windows.Forms.TextBox()
        Me.pdf_datei_btn = New System.Windows.Forms.Button()
        Me.pdf_datei_show = New System.Windows.Forms.Button()
        Me.ebInterface_Version = New System.Windows.Forms.TextBox()
        Me.XML_import = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.SOAP_send = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Invoice_Comment = New System.Windows.Forms.TextBox()
        Me.xml_create_groupbox = New System.Windows.Forms.GroupBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.xml_send_groupbox = New System.Windows.Forms.GroupBox()
        Me.xml_send_test_chb = New System.Windows.Forms.CheckBox()
        Me.ID_eRechnung_clear_btn = New System.Windows.Forms.Button()
        Me.xml_send_clipboard_chb = New System.Windows.Forms.CheckBox()
        Me.xml_send_test_site_chb = New System.Windows.Forms.CheckBox()
        Me.xml_datei_show = New System.Windows.Forms.Button()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.XML_Created = New System.Windows.Forms.TextBox()
        Me.xml_send_rb = New System.Windows.Forms.RadioButton()
        Me.xml_create_send_rb = New System.Windows.Forms.RadioButton()
        Me.xml_create_rb = New System.Windows.Forms.RadioButton()
        Me.pdf_datei_lbl = New System.Windows.Forms.Label()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.ü_re_betrag = New System.Windows.Forms.Label()
        Me.ü_re_empfänger = New System.Windows.Forms.Label()
        Me.ü_re = New System.Windows.Forms.Label()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.LinkLabel4 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel5 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel6 = New System.Windows.Forms.LinkLabel()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.LinkLabel7 = New System.Windows.Forms.LinkLabel()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.ü_xml = New System.Windows.Forms.Label()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.e_InvoiceRecipientsBillerID = New System.Windows.Forms.TextBox()
        Me.e_Biller_VATIdentificationNumber = New System.Windows.Forms.TextBox()
        Me.e_Biller_Email = New System.Windows.Forms.TextBox()
        Me.e_Biller_Contact = New System.Windows.Forms.TextBox()
        Me.e_Biller_Town = New System.Windows.Forms.TextBox()
        Me.e_Biller_ZIP = New System.Windows.Forms.TextBox()
        Me.e_Biller_CountryCode = New System.Windows.Forms.TextBox()
        Me.e_Biller_Name = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.e_BIC = New System.Windows.Forms.TextBox()
        Me.e_IBAN = New System.Windows.Forms.TextBox()
        Me.e_BankAccountOwner = New System.Windows.Forms.TextBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.e_Discount_Days = New System.Windows.Forms.TextBox()
        Me.e_PaymentConditions_Days = New System.Windows.Forms.TextBox()
        Me.e_Discount_Percentage = New System.Windows.Forms.TextBox()
        Me.e_Biller_Street = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.InvoiceRecipientsBillerID_lbl = New System.Windows.Forms.Label()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.e_output_path_lbl = New System.Windows.Forms.Label()
        Me.e_output_path = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.e_output_path_btn = New System.Windows.Forms.Button()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.e_SOAP_AdditionalResponseEmail = New System.Windows.Forms.TextBox()
        Me.e_SOAP_pwd_lbl = New System.Windows.Forms.Label()
        Me.e_SOAP_pwd = New System.Windows.Forms.TextBox()
        Me.e_SOAP_user_lbl = New System.Windows.Forms.Label()
        Me.e_SOAP_user = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.e_SOAP_success_move_directory = New System.Windows.Forms.TextBox()
        Me.e_small_font = New System.Windows.Forms.CheckBox()
        Me.e_specialversion = New System.Windows.Forms.Label()
        Me.e_ID = New System.Windows.Forms.TextBox()
        Me.e_save = New System.Windows.Forms.Button()
        Me.SOAP_send_response_btn = New System.Windows.Forms.Button()
        Me.SOAP_send_response = New System.Windows.Forms.TextBox()
        Me.bearbeiten_btn = New System.Windows.Forms.Button()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.e_FooterDescription = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.e_HeaderDescription = New System.Windows.Forms.TextBox()
        Me.ID_RE = New System.Windows.Forms.TextBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.ID_eRechnung_delete_btn = New System.Windows.Forms.Button()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.bearbeiten_text = New System.Windows.Forms.Label()
        Me.Speichern_btn = New System.Windows.Forms.Button()
        Me.Speichern_text = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Biller_Phone = New System.Windows.Forms.TextBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.e_Biller_Phone = New System.Windows.Forms.TextBox()
        Me.DataGridViewImageColumn1 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.Detail_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Detail_Bearbeiten = New System.Windows.Forms.DataGridViewImageColumn()
        Me.Detail_Quantity = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Detail_Unit = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Detail_Description = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Detail_OrderID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Detail_OrderPositionNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Detail_UnitPrice = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Detail_VATRate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Detail_LineItemAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Detail_add_btn = New System.Windows.Forms.Button()
        Me.TaxExemption = New System.Windows.Forms.TextBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.ID_eRechnung_new_btn = New System.Windows.Forms.Button()
        Me.e_send_test = New System.Windows.Forms.CheckBox()
        Me.e_SOAP_success_show_response = New System.Windows.Forms.CheckBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.LinkLabel9 = New System.Windows.Forms.LinkLabel()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.e_SOAP_mail_recipient = New System.Windows.Forms.TextBox()
        Me.e_SOAP_mail_outlook = New System.Windows.Forms.CheckBox()
        Me.LinkLabel10 = New System.Windows.Forms.LinkLabel()
        Me.DocumentID_lbl = New System.Windows.Forms.Label()
        Me.response_DocumentID = New System.Windows.Forms.TextBox()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Reduction_Amount = New System.Windows.Forms.TextBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Reduction_BaseAmount = New System.Windows.Forms.TextBox()
        Me.LinkLabel8 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel()
        Me.TabControl0.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.xml_create_groupbox.SuspendLayout()
        Me.xml_send_groupbox.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        CType(Me.Detail_DataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label_version
        '
        Me.Label_version.Location = New System.Drawing.Point(1060, 672)
        Me.Label_version.Name = "Label_version"
        Me.Label_version.Size = New System.Drawing.Size(100, 16)
        Me.Label_version.TabIndex = 0
        Me.Label_version.Text = ""
        Me.Label_version.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ID_eRechnung_cbo
        '
        Me.ID_eRechnung_cbo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ID_eRechnung_cbo.FormattingEnabled = True
        Me.ID_eRechnung_cbo.Location = New System.Drawing.Point(12, 12)
        Me.ID_eRechnung_cbo.Name = "ID_eRechnung_cbo"
        Me.ID_eRechnung_cbo.Size = New System.Drawing.Size(560, 21)
        Me.ID_eRechnung_cbo.TabIndex = 1
        '
        'ID_eRechnung_new_btn
        '
        Me.ID_eRechnung_new_btn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ID_eRechnung_new_btn.Location = New System.Drawing.Point(580, 8)
        Me.ID_eRechnung_new_btn.Name = "ID_eRechnung_new_btn"
        Me.ID_eRechnung_new_btn.Size = New System.Drawing.Size(70, 28)
        Me.ID_eRechnung_new_btn.TabIndex = 2
        Me.ID_eRechnung_new_btn.Text = "Neu"
        Me.ID_eRechnung_new_btn.UseVisualStyleBackColor = True
        '
        'ID_eRechnung_clear_btn
        '
        Me.ID_eRechnung_clear_btn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ID_eRechnung_clear_btn.Location = New System.Drawing.Point(655, 8)
        Me.ID_eRechnung_clear_btn.Name = "ID_eRechnung_clear_btn"
        Me.ID_eRechnung_clear_btn.Size = New System.Drawing.Size(70, 28)
        Me.ID_eRechnung_clear_btn.TabIndex = 3
        Me.ID_eRechnung_clear_btn.Text = "Leeren"
        Me.ID_eRechnung_clear_btn.UseVisualStyleBackColor = True
        '
        'ID_eRechnung_delete_btn
        '
        Me.ID_eRechnung_delete_btn.Image = My.Resources.Resources.delete2
        Me.ID_eRechnung_delete_btn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ID_eRechnung_delete_btn.Location = New System.Drawing.Point(730, 8)
        Me.ID_eRechnung_delete_btn.Name = "ID_eRechnung_delete_btn"
        Me.ID_eRechnung_delete_btn.Size = New System.Drawing.Size(70, 28)
        Me.ID_eRechnung_delete_btn.TabIndex = 4
        Me.ID_eRechnung_delete_btn.Text = "Löschen"
        Me.ID_eRechnung_delete_btn.UseVisualStyleBackColor = True
        Me.ID_eRechnung_delete_btn.Visible = False
        '
        'bearbeiten_btn
        '
        Me.bearbeiten_btn.Image = My.Resources.Resources.document_edit
        Me.bearbeiten_btn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bearbeiten_btn.Location = New System.Drawing.Point(960, 8)
        Me.bearbeiten_btn.Name = "bearbeiten_btn"
        Me.bearbeiten_btn.Size = New System.Drawing.Size(40, 40)
        Me.bearbeiten_btn.TabIndex = 5
        Me.bearbeiten_btn.UseVisualStyleBackColor = True
        '
        'bearbeiten_text
        '
        Me.bearbeiten_text.Location = New System.Drawing.Point(830, 52)
        Me.bearbeiten_text.Name = "bearbeiten_text"
        Me.bearbeiten_text.Size = New System.Drawing.Size(170, 16)
        Me.bearbeiten_text.TabIndex = 6
        Me.bearbeiten_text.Text = "Rechnung bearbeiten"
        Me.bearbeiten_text.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Speichern_btn
        '
        Me.Speichern_btn.Image = My.Resources.Resources.disk_blue
        Me.Speichern_btn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Speichern_btn.Location = New System.Drawing.Point(1120, 8)
        Me.Speichern_btn.Name = "Speichern_btn"
        Me.Speichern_btn.Size = New System.Drawing.Size(40, 40)
        Me.Speichern_btn.TabIndex = 7
        Me.Speichern_btn.UseVisualStyleBackColor = True
        Me.Speichern_btn.Visible = False
        '
        'e_save
        '
        Me.e_save.Image = My.Resources.Resources.disk_blue
        Me.e_save.Cursor = System.Windows.Forms.Cursors.Hand
        Me.e_save.Location = New System.Drawing.Point(1070, 8)
        Me.e_save.Name = "e_save"
        Me.e_save.Size = New System.Drawing.Size(40, 40)
        Me.e_save.TabIndex = 8
        Me.e_save.UseVisualStyleBackColor = True
        Me.e_save.Visible = False
        '
        'Speichern_text
        '
        Me.Speichern_text.Location = New System.Drawing.Point(1005, 52)
        Me.Speichern_text.Name = "Speichern_text"
        Me.Speichern_text.Size = New System.Drawing.Size(160, 16)
        Me.Speichern_text.TabIndex = 9
        Me.Speichern_text.Text = "Änderungen speichern"
        Me.Speichern_text.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Speichern_text.Visible = False
        '
        'ü_re
        '
        Me.ü_re.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ü_re.Location = New System.Drawing.Point(12, 42)
        Me.ü_re.Name = "ü_re"
        Me.ü_re.Size = New System.Drawing.Size(400, 18)
        Me.ü_re.TabIndex = 10
        Me.ü_re.Text = "keine Rechnung gewählt"
        '
        'ü_re_empfänger
        '
        Me.ü_re_empfänger.Location = New System.Drawing.Point(12, 62)
        Me.ü_re_empfänger.Name = "ü_re_empfänger"
        Me.ü_re_empfänger.Size = New System.Drawing.Size(400, 16)
        Me.ü_re_empfänger.TabIndex = 11
        Me.ü_re_empfänger.Text = ""
        '
        'ü_re_betrag
        '
        Me.ü_re_betrag.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ü_re_betrag.Location = New System.Drawing.Point(420, 42)
        Me.ü_re_betrag.Name = "ü_re_betrag"
        Me.ü_re_betrag.Size = New System.Drawing.Size(300, 18)
        Me.ü_re_betrag.TabIndex = 12
        Me.ü_re_betrag.Text = ""
        '
        'ü_xml
        '
        Me.ü_xml.Location = New System.Drawing.Point(420, 62)
        Me.ü_xml.Name = "ü_xml"
        Me.ü_xml.Size = New System.Drawing.Size(400, 16)
        Me.ü_xml.TabIndex = 13
        Me.ü_xml.Text = ""
        '
        'TabControl0
        '
        Me.TabControl0.Controls.Add(Me.TabPage1)
        Me.TabControl0.Controls.Add(Me.TabPage2)
        Me.TabControl0.Controls.Add(Me.TabPage3)
        Me.TabControl0.Controls.Add(Me.TabPage4)
        Me.TabControl0.Controls.Add(Me.TabPage5)
        Me.TabControl0.Controls.Add(Me.TabPage6)
        Me.TabControl0.Location = New System.Drawing.Point(12, 84)
        Me.TabControl0.Name = "TabControl0"
        Me.TabControl0.SelectedIndex = 0
        Me.TabControl0.Size = New System.Drawing.Size(1156, 580)
        Me.TabControl0.TabIndex = 14
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.xml_create_groupbox)
        Me.TabPage1.Controls.Add(Me.xml_send_groupbox)
        Me.TabPage1.Controls.Add(Me.xml_create_btn)
        Me.TabPage1.Controls.Add(Me.xml_open_btn)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.GroupBox6)
        Me.TabPage1.Controls.Add(Me.GroupBox7)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(1148, 554)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Text = "XML"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'xml_create_groupbox
        '
        Me.xml_create_groupbox.Controls.Add(Me.xml_create_rb)
        Me.xml_create_groupbox.Controls.Add(Me.xml_create_send_rb)
        Me.xml_create_groupbox.Controls.Add(Me.xml_send_rb)
        Me.xml_create_groupbox.Location = New System.Drawing.Point(10, 10)
        Me.xml_create_groupbox.Name = "xml_create_groupbox"
        Me.xml_create_groupbox.Size = New System.Drawing.Size(300, 105)
        Me.xml_create_groupbox.TabIndex = 0
        Me.xml_create_groupbox.TabStop = False
        Me.xml_create_groupbox.Text = "Aktion"
        '
        'xml_create_rb
        '
        Me.xml_create_rb.Location = New System.Drawing.Point(15, 22)
        Me.xml_create_rb.Name = "xml_create_rb"
        Me.xml_create_rb.Size = New System.Drawing.Size(270, 20)
        Me.xml_create_rb.TabIndex = 0
        Me.xml_create_rb.Text = "XML erstellen"
        Me.xml_create_rb.UseVisualStyleBackColor = True
        '
        'xml_create_send_rb
        '
        Me.xml_create_send_rb.Location = New System.Drawing.Point(15, 47)
        Me.xml_create_send_rb.Name = "xml_create_send_rb"
        Me.xml_create_send_rb.Size = New System.Drawing.Size(270, 20)
        Me.xml_create_send_rb.TabIndex = 1
        Me.xml_create_send_rb.Text = "XML erstellen und senden"
        Me.xml_create_send_rb.UseVisualStyleBackColor = True
        '
        'xml_send_rb
        '
        Me.xml_send_rb.Location = New System.Drawing.Point(15, 72)
        Me.xml_send_rb.Name = "xml_send_rb"
        Me.xml_send_rb.Size = New System.Drawing.Size(270, 20)
        Me.xml_send_rb.TabIndex = 2
        Me.xml_send_rb.Text = "XML senden"
        Me.xml_send_rb.UseVisualStyleBackColor = True
        '
        'xml_send_groupbox
        '
        Me.xml_send_groupbox.Controls.Add(Me.xml_send_test_chb)
        Me.xml_send_groupbox.Controls.Add(Me.xml_send_test_site_chb)
        Me.xml_send_groupbox.Controls.Add(Me.xml_send_clipboard_chb)
        Me.xml_send_groupbox.Location = New System.Drawing.Point(10, 120)
        Me.xml_send_groupbox.Name = "xml_send_groupbox"
        Me.xml_send_groupbox.Size = New System.Drawing.Size(300, 105)
        Me.xml_send_groupbox.TabIndex = 1
        Me.xml_send_groupbox.TabStop = False
        Me.xml_send_groupbox.Text = "Senden"
        '
        'xml_send_test_chb
        '
        Me.xml_send_test_chb.Location = New System.Drawing.Point(15, 22)
        Me.xml_send_test_chb.Name = "xml_send_test_chb"
        Me.xml_send_test_chb.Size = New System.Drawing.Size(270, 20)
        Me.xml_send_test_chb.TabIndex = 0
        Me.xml_send_test_chb.Text = "Test-Rechnung"
        Me.xml_send_test_chb.UseVisualStyleBackColor = True
        '
        'xml_send_test_site_chb
        '
        Me.xml_send_test_site_chb.Location = New System.Drawing.Point(15, 47)
        Me.xml_send_test_site_chb.Name = "xml_send_test_site_chb"
        Me.xml_send_test_site_chb.Size = New System.Drawing.Size(270, 20)
        Me.xml_send_test_site_chb.TabIndex = 1
        Me.xml_send_test_site_chb.Text = "An die Test-Site senden"
        Me.xml_send_test_site_chb.UseVisualStyleBackColor = True
        '
        'xml_send_clipboard_chb
        '
        Me.xml_send_clipboard_chb.Location = New System.Drawing.Point(15, 72)
        Me.xml_send_clipboard_chb.Name = "xml_send_clipboard_chb"
        Me.xml_send_clipboard_chb.Size = New System.Drawing.Size(270, 20)
        Me.xml_send_clipboard_chb.TabIndex = 2
        Me.xml_send_clipboard_chb.Text = "Nur in die Zwischenablage"
        Me.xml_send_clipboard_chb.UseVisualStyleBackColor = True
        '
        'xml_create_btn
        '
        Me.xml_create_btn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.xml_create_btn.Location = New System.Drawing.Point(10, 235)
        Me.xml_create_btn.Name = "xml_create_btn"
        Me.xml_create_btn.Size = New System.Drawing.Size(300, 40)
        Me.xml_create_btn.TabIndex = 2
        Me.xml_create_btn.Text = "XML erstellen"
        Me.xml_create_btn.UseVisualStyleBackColor = True
        '
        'xml_open_btn
        '
        Me.xml_open_btn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.xml_open_btn.Location = New System.Drawing.Point(10, 285)
        Me.xml_open_btn.Name = "xml_open_btn"
        Me.xml_open_btn.Size = New System.Drawing.Size(300, 30)
        Me.xml_open_btn.TabIndex = 3
        Me.xml_open_btn.Text = "XML-Datei einlesen"
        Me.xml_open_btn.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 325)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(300, 32)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Eine eingelesene XML-Datei kann nur gesendet werden."
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(10, 362)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(300, 32)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Benutzer und Kennwort des Webservices stehen in den Einstellungen."
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label3)
        Me.GroupBox6.Controls.Add(Me.XML_Datei)
        Me.GroupBox6.Controls.Add(Me.xml_datei_show)
        Me.GroupBox6.Controls.Add(Me.Label4)
        Me.GroupBox6.Controls.Add(Me.XML_Created)
        Me.GroupBox6.Controls.Add(Me.Label5)
        Me.GroupBox6.Controls.Add(Me.XML_import)
        Me.GroupBox6.Controls.Add(Me.pdf_datei_lbl)
        Me.GroupBox6.Controls.Add(Me.PDF_Datei)
        Me.GroupBox6.Controls.Add(Me.pdf_datei_btn)
        Me.GroupBox6.Controls.Add(Me.pdf_datei_show)
        Me.GroupBox6.Controls.Add(Me.Label6)
        Me.GroupBox6.Controls.Add(Me.SOAP_send)
        Me.GroupBox6.Controls.Add(Me.Label7)
        Me.GroupBox6.Controls.Add(Me.SOAP_send_response)
        Me.GroupBox6.Controls.Add(Me.SOAP_send_response_btn)
        Me.GroupBox6.Controls.Add(Me.DocumentID_lbl)
        Me.GroupBox6.Controls.Add(Me.response_DocumentID)
        Me.GroupBox6.Controls.Add(Me.Label8)
        Me.GroupBox6.Controls.Add(Me.ebInterface_Version)
        Me.GroupBox6.Location = New System.Drawing.Point(325, 10)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(810, 245)
        Me.GroupBox6.TabIndex = 6
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Dateien"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(10, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(140, 16)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "XML-Datei"
        '
        'XML_Datei
        '
        Me.XML_Datei.Location = New System.Drawing.Point(155, 22)
        Me.XML_Datei.Name = "XML_Datei"
        Me.XML_Datei.Size = New System.Drawing.Size(480, 21)
        Me.XML_Datei.TabIndex = 1
        '
        'xml_datei_show
        '
        Me.xml_datei_show.Cursor = System.Windows.Forms.Cursors.Hand
        Me.xml_datei_show.Location = New System.Drawing.Point(640, 21)
        Me.xml_datei_show.Name = "xml_datei_show"
        Me.xml_datei_show.Size = New System.Drawing.Size(80, 23)
        Me.xml_datei_show.TabIndex = 2
        Me.xml_datei_show.Text = "Anzeigen"
        Me.xml_datei_show.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(10, 50)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(140, 16)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "XML erstellt"
        '
        'XML_Created
        '
        Me.XML_Created.Location = New System.Drawing.Point(155, 47)
        Me.XML_Created.Name = "XML_Created"
        Me.XML_Created.Size = New System.Drawing.Size(220, 21)
        Me.XML_Created.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(10, 75)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(140, 16)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "XML eingelesen"
        '
        'XML_import
        '
        Me.XML_import.Location = New System.Drawing.Point(155, 72)
        Me.XML_import.Name = "XML_import"
        Me.XML_import.Size = New System.Drawing.Size(220, 21)
        Me.XML_import.TabIndex = 6
        '
        'pdf_datei_lbl
        '
        Me.pdf_datei_lbl.Location = New System.Drawing.Point(10, 100)
        Me.pdf_datei_lbl.Name = "pdf_datei_lbl"
        Me.pdf_datei_lbl.Size = New System.Drawing.Size(140, 16)
        Me.pdf_datei_lbl.TabIndex = 7
        Me.pdf_datei_lbl.Text = "PDF-Datei"
        '
        'PDF_Datei
        '
        Me.PDF_Datei.Location = New System.Drawing.Point(155, 97)
        Me.PDF_Datei.Name = "PDF_Datei"
        Me.PDF_Datei.Size = New System.Drawing.Size(480, 21)
        Me.PDF_Datei.TabIndex = 8
        '
        'pdf_datei_btn
        '
        Me.pdf_datei_btn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pdf_datei_btn.Location = New System.Drawing.Point(640, 96)
        Me.pdf_datei_btn.Name = "pdf_datei_btn"
        Me.pdf_datei_btn.Size = New System.Drawing.Size(75, 23)
        Me.pdf_datei_btn.TabIndex = 9
        Me.pdf_datei_btn.Text = "Wählen"
        Me.pdf_datei_btn.UseVisualStyleBackColor = True
        '
        'pdf_datei_show
        '
        Me.pdf_datei_show.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pdf_datei_show.Location = New System.Drawing.Point(720, 96)
        Me.pdf_datei_show.Name = "pdf_datei_show"
        Me.pdf_datei_show.Size = New System.Drawing.Size(80, 23)
        Me.pdf_datei_show.TabIndex = 10
        Me.pdf_datei_show.Text = "Anzeigen"
        Me.pdf_datei_show.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(10, 125)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(140, 16)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Gesendet"
        '
        'SOAP_send
        '
        Me.SOAP_send.Location = New System.Drawing.Point(155, 122)
        Me.SOAP_send.Name = "SOAP_send"
        Me.SOAP_send.Size = New System.Drawing.Size(220, 21)
        Me.SOAP_send.TabIndex = 12
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(10, 150)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(140, 16)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Antwort"
        '
        'SOAP_send_response
        '
        Me.SOAP_send_response.Location = New System.Drawing.Point(155, 147)
        Me.SOAP_send_response.Name = "SOAP_send_response"
        Me.SOAP_send_response.Size = New System.Drawing.Size(480, 21)
        Me.SOAP_send_response.TabIndex = 14
        '
        'SOAP_send_response_btn
        '
        Me.SOAP_send_response_btn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SOAP_send_response_btn.Location = New System.Drawing.Point(640, 146)
        Me.SOAP_send_response_btn.Name = "SOAP_send_response_btn"
        Me.SOAP_send_response_btn.Size = New System.Drawing.Size(80, 23)
        Me.SOAP_send_response_btn.TabIndex = 15
        Me.SOAP_send_response_btn.Text = "Anzeigen"
        Me.SOAP_send_response_btn.UseVisualStyleBackColor = True
        '
        'DocumentID_lbl
        '
        Me.DocumentID_lbl.Location = New System.Drawing.Point(10, 175)
        Me.DocumentID_lbl.Name = "DocumentID_lbl"
        Me.DocumentID_lbl.Size = New System.Drawing.Size(140, 16)
        Me.DocumentID_lbl.TabIndex = 16
        Me.DocumentID_lbl.Text = "DocumentID"
        '
        'response_DocumentID
        '
        Me.response_DocumentID.Location = New System.Drawing.Point(155, 172)
        Me.response_DocumentID.Name = "response_DocumentID"
        Me.response_DocumentID.Size = New System.Drawing.Size(300, 21)
        Me.response_DocumentID.TabIndex = 17
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(10, 200)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(140, 16)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "ebInterface"
        '
        'ebInterface_Version
        '
        Me.ebInterface_Version.Location = New System.Drawing.Point(155, 197)
        Me.ebInterface_Version.Name = "ebInterface_Version"
        Me.ebInterface_Version.Size = New System.Drawing.Size(80, 21)
        Me.ebInterface_Version.TabIndex = 19
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.LinkLabel1)
        Me.GroupBox7.Controls.Add(Me.LinkLabel2)
        Me.GroupBox7.Controls.Add(Me.LinkLabel3)
        Me.GroupBox7.Location = New System.Drawing.Point(325, 265)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(810, 110)
        Me.GroupBox7.TabIndex = 7
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "e-Rechnung an den Bund"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(15, 25)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.TabIndex = 0
        Me.LinkLabel1.Text = "Unternehmensserviceportal (USP)"
        Me.LinkLabel1.TabStop = True
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.Location = New System.Drawing.Point(15, 50)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.TabIndex = 1
        Me.LinkLabel2.Text = "SOAP-Tester (Test-Site)"
        Me.LinkLabel2.TabStop = True
        '
        'LinkLabel3
        '
        Me.LinkLabel3.AutoSize = True
        Me.LinkLabel3.Location = New System.Drawing.Point(15, 75)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.TabIndex = 2
        Me.LinkLabel3.Text = "Informationen zur e-Rechnung an den Bund"
        Me.LinkLabel3.TabStop = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox1)
        Me.TabPage2.Controls.Add(Me.GroupBox4)
        Me.TabPage2.Controls.Add(Me.GroupBox3)
        Me.TabPage2.Controls.Add(Me.GroupBox5)
        Me.TabPage2.Controls.Add(Me.Label31)
        Me.TabPage2.Controls.Add(Me.Invoice_Currency)
        Me.TabPage2.Controls.Add(Me.Invoice_Language)
        Me.TabPage2.Controls.Add(Me.Label32)
        Me.TabPage2.Controls.Add(Me.Invoice_DocumentType)
        Me.TabPage2.Controls.Add(Me.Invoice_GeneratingSystem)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(1148, 554)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Text = "Rechnung"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.InvoiceNumber_lbl)
        Me.GroupBox1.Controls.Add(Me.InvoiceNumber)
        Me.GroupBox1.Controls.Add(Me.InvoiceDate_lbl)
        Me.GroupBox1.Controls.Add(Me.InvoiceDate)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.ID)
        Me.GroupBox1.Controls.Add(Me.ID_RE)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.OrderID)
        Me.GroupBox1.Controls.Add(Me.Order_ReferenceDate)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Order_Description)
        Me.GroupBox1.Controls.Add(Me.Invoice_IsDuplicate)
        Me.GroupBox1.Controls.Add(Me.Invoice_ManualProcessing)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 10)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(370, 255)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Rechnung"
        '
        'InvoiceNumber_lbl
        '
        Me.InvoiceNumber_lbl.Location = New System.Drawing.Point(10, 25)
        Me.InvoiceNumber_lbl.Name = "InvoiceNumber_lbl"
        Me.InvoiceNumber_lbl.Size = New System.Drawing.Size(125, 16)
        Me.InvoiceNumber_lbl.TabIndex = 0
        Me.InvoiceNumber_lbl.Text = "Rechnungsnummer"
        '
        'InvoiceNumber
        '
        Me.InvoiceNumber.Location = New System.Drawing.Point(140, 22)
        Me.InvoiceNumber.Name = "InvoiceNumber"
        Me.InvoiceNumber.Size = New System.Drawing.Size(220, 21)
        Me.InvoiceNumber.TabIndex = 1
        '
        'InvoiceDate_lbl
        '
        Me.InvoiceDate_lbl.Location = New System.Drawing.Point(10, 50)
        Me.InvoiceDate_lbl.Name = "InvoiceDate_lbl"
        Me.InvoiceDate_lbl.Size = New System.Drawing.Size(125, 16)
        Me.InvoiceDate_lbl.TabIndex = 2
        Me.InvoiceDate_lbl.Text = "Rechnungsdatum"
        '
        'InvoiceDate
        '
        Me.InvoiceDate.Location = New System.Drawing.Point(140, 47)
        Me.InvoiceDate.Name = "InvoiceDate"
        Me.InvoiceDate.Size = New System.Drawing.Size(100, 21)
        Me.InvoiceDate.TabIndex = 3
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(10, 75)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(125, 16)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "ID / ID extern"
        '
        'ID
        '
        Me.ID.Location = New System.Drawing.Point(140, 72)
        Me.ID.Name = "ID"
        Me.ID.Size = New System.Drawing.Size(80, 21)
        Me.ID.TabIndex = 5
        '
        'ID_RE
        '
        Me.ID_RE.Location = New System.Drawing.Point(225, 72)
        Me.ID_RE.Name = "ID_RE"
        Me.ID_RE.Size = New System.Drawing.Size(80, 21)
        Me.ID_RE.TabIndex = 6
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(10, 100)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(125, 16)
        Me.Label10.TabIndex = 7
        Me.Label10.Text = "Auftrag / Datum"
        '
        'OrderID
        '
        Me.OrderID.Location = New System.Drawing.Point(140, 97)
        Me.OrderID.Name = "OrderID"
        Me.OrderID.Size = New System.Drawing.Size(110, 21)
        Me.OrderID.TabIndex = 8
        '
        'Order_ReferenceDate
        '
        Me.Order_ReferenceDate.Location = New System.Drawing.Point(255, 97)
        Me.Order_ReferenceDate.Name = "Order_ReferenceDate"
        Me.Order_ReferenceDate.Size = New System.Drawing.Size(105, 21)
        Me.Order_ReferenceDate.TabIndex = 9
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(10, 125)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(125, 16)
        Me.Label11.TabIndex = 10
        Me.Label11.Text = "Bestelltext"
        '
        'Order_Description
        '
        Me.Order_Description.Location = New System.Drawing.Point(140, 122)
        Me.Order_Description.Name = "Order_Description"
        Me.Order_Description.Size = New System.Drawing.Size(220, 21)
        Me.Order_Description.TabIndex = 11
        '
        'Invoice_IsDuplicate
        '
        Me.Invoice_IsDuplicate.Location = New System.Drawing.Point(140, 147)
        Me.Invoice_IsDuplicate.Name = "Invoice_IsDuplicate"
        Me.Invoice_IsDuplicate.Size = New System.Drawing.Size(220, 20)
        Me.Invoice_IsDuplicate.TabIndex = 12
        Me.Invoice_IsDuplicate.Text = "Duplikat"
        Me.Invoice_IsDuplicate.UseVisualStyleBackColor = True
        '
        'Invoice_ManualProcessing
        '
        Me.Invoice_ManualProcessing.Location = New System.Drawing.Point(140, 172)
        Me.Invoice_ManualProcessing.Name = "Invoice_ManualProcessing"
        Me.Invoice_ManualProcessing.Size = New System.Drawing.Size(220, 20)
        Me.Invoice_ManualProcessing.TabIndex = 13
        Me.Invoice_ManualProcessing.Text = "Manuelle Prüfung"
        Me.Invoice_ManualProcessing.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label12)
        Me.GroupBox4.Controls.Add(Me.Delivery_Date)
        Me.GroupBox4.Controls.Add(Me.Delivery_ToDate)
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.GroupBox4.Controls.Add(Me.Delivery_Salutation)
        Me.GroupBox4.Controls.Add(Me.Delivery_Name)
        Me.GroupBox4.Controls.Add(Me.Label14)
        Me.GroupBox4.Controls.Add(Me.Delivery_Street)
        Me.GroupBox4.Controls.Add(Me.Label15)
        Me.GroupBox4.Controls.Add(Me.Delivery_CountryCode)
        Me.GroupBox4.Controls.Add(Me.Delivery_ZIP)
        Me.GroupBox4.Controls.Add(Me.Delivery_Town)
        Me.GroupBox4.Controls.Add(Me.Label16)
        Me.GroupBox4.Controls.Add(Me.Delivery_Contact)
        Me.GroupBox4.Location = New System.Drawing.Point(10, 270)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(370, 255)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Lieferung"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(10, 25)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(125, 16)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Lieferdatum von / bis"
        '
        'Delivery_Date
        '
        Me.Delivery_Date.Location = New System.Drawing.Point(140, 22)
        Me.Delivery_Date.Name = "Delivery_Date"
        Me.Delivery_Date.Size = New System.Drawing.Size(105, 21)
        Me.Delivery_Date.TabIndex = 1
        '
        'Delivery_ToDate
        '
        Me.Delivery_ToDate.Location = New System.Drawing.Point(250, 22)
        Me.Delivery_ToDate.Name = "Delivery_ToDate"
        Me.Delivery_ToDate.Size = New System.Drawing.Size(110, 21)
        Me.Delivery_ToDate.TabIndex = 2
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(10, 50)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(125, 16)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "Anrede / Name"
        '
        'Delivery_Salutation
        '
        Me.Delivery_Salutation.Location = New System.Drawing.Point(140, 47)
        Me.Delivery_Salutation.Name = "Delivery_Salutation"
        Me.Delivery_Salutation.Size = New System.Drawing.Size(60, 21)
        Me.Delivery_Salutation.TabIndex = 4
        '
        'Delivery_Name
        '
        Me.Delivery_Name.Location = New System.Drawing.Point(205, 47)
        Me.Delivery_Name.Name = "Delivery_Name"
        Me.Delivery_Name.Size = New System.Drawing.Size(155, 21)
        Me.Delivery_Name.TabIndex = 5
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(10, 75)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(125, 16)
        Me.Label14.TabIndex = 6
        Me.Label14.Text = "Straße"
        '
        'Delivery_Street
        '
        Me.Delivery_Street.Location = New System.Drawing.Point(140, 72)
        Me.Delivery_Street.Name = "Delivery_Street"
        Me.Delivery_Street.Size = New System.Drawing.Size(220, 21)
        Me.Delivery_Street.TabIndex = 7
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(10, 100)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(125, 16)
        Me.Label15.TabIndex = 8
        Me.Label15.Text = "Land / PLZ / Ort"
        '
        'Delivery_CountryCode
        '
        Me.Delivery_CountryCode.Location = New System.Drawing.Point(140, 97)
        Me.Delivery_CountryCode.Name = "Delivery_CountryCode"
        Me.Delivery_CountryCode.Size = New System.Drawing.Size(30, 21)
        Me.Delivery_CountryCode.TabIndex = 9
        '
        'Delivery_ZIP
        '
        Me.Delivery_ZIP.Location = New System.Drawing.Point(175, 97)
        Me.Delivery_ZIP.Name = "Delivery_ZIP"
        Me.Delivery_ZIP.Size = New System.Drawing.Size(50, 21)
        Me.Delivery_ZIP.TabIndex = 10
        '
        'Delivery_Town
        '
        Me.Delivery_Town.Location = New System.Drawing.Point(230, 97)
        Me.Delivery_Town.Name = "Delivery_Town"
        Me.Delivery_Town.Size = New System.Drawing.Size(130, 21)
        Me.Delivery_Town.TabIndex = 11
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(10, 125)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(125, 16)
        Me.Label16.TabIndex = 12
        Me.Label16.Text = "Kontaktperson"
        '
        'Delivery_Contact
        '
        Me.Delivery_Contact.Location = New System.Drawing.Point(140, 122)
        Me.Delivery_Contact.Name = "Delivery_Contact"
        Me.Delivery_Contact.Size = New System.Drawing.Size(220, 21)
        Me.Delivery_Contact.TabIndex = 13
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.Recipient_Salutation)
        Me.GroupBox3.Controls.Add(Me.Recipient_Name)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.Recipient_Street)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Controls.Add(Me.Recipient_CountryCode)
        Me.GroupBox3.Controls.Add(Me.Recipient_ZIP)
        Me.GroupBox3.Controls.Add(Me.Recipient_Town)
        Me.GroupBox3.Controls.Add(Me.Label20)
        Me.GroupBox3.Controls.Add(Me.Recipient_Contact)
        Me.GroupBox3.Controls.Add(Me.Label21)
        Me.GroupBox3.Controls.Add(Me.Recipient_Email)
        Me.GroupBox3.Controls.Add(Me.Label22)
        Me.GroupBox3.Controls.Add(Me.Recipient_VATIdentificationNumber)
        Me.GroupBox3.Controls.Add(Me.Label23)
        Me.GroupBox3.Controls.Add(Me.BillersInvoiceRecipientID)
        Me.GroupBox3.Location = New System.Drawing.Point(390, 10)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(370, 280)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Rechnungsempfänger"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(10, 25)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(125, 16)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "Anrede / Name"
        '
        'Recipient_Salutation
        '
        Me.Recipient_Salutation.Location = New System.Drawing.Point(140, 22)
        Me.Recipient_Salutation.Name = "Recipient_Salutation"
        Me.Recipient_Salutation.Size = New System.Drawing.Size(60, 21)
        Me.Recipient_Salutation.TabIndex = 1
        '
        'Recipient_Name
        '
        Me.Recipient_Name.Location = New System.Drawing.Point(205, 22)
        Me.Recipient_Name.Name = "Recipient_Name"
        Me.Recipient_Name.Size = New System.Drawing.Size(155, 21)
        Me.Recipient_Name.TabIndex = 2
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(10, 50)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(125, 16)
        Me.Label18.TabIndex = 3
        Me.Label18.Text = "Straße"
        '
        'Recipient_Street
        '
        Me.Recipient_Street.Location = New System.Drawing.Point(140, 47)
        Me.Recipient_Street.Name = "Recipient_Street"
        Me.Recipient_Street.Size = New System.Drawing.Size(220, 21)
        Me.Recipient_Street.TabIndex = 4
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(10, 75)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(125, 16)
        Me.Label19.TabIndex = 5
        Me.Label19.Text = "Land / PLZ / Ort"
        '
        'Recipient_CountryCode
        '
        Me.Recipient_CountryCode.Location = New System.Drawing.Point(140, 72)
        Me.Recipient_CountryCode.Name = "Recipient_CountryCode"
        Me.Recipient_CountryCode.Size = New System.Drawing.Size(30, 21)
        Me.Recipient_CountryCode.TabIndex = 6
        '
        'Recipient_ZIP
        '
        Me.Recipient_ZIP.Location = New System.Drawing.Point(175, 72)
        Me.Recipient_ZIP.Name = "Recipient_ZIP"
        Me.Recipient_ZIP.Size = New System.Drawing.Size(50, 21)
        Me.Recipient_ZIP.TabIndex = 7
        '
        'Recipient_Town
        '
        Me.Recipient_Town.Location = New System.Drawing.Point(230, 72)
        Me.Recipient_Town.Name = "Recipient_Town"
        Me.Recipient_Town.Size = New System.Drawing.Size(130, 21)
        Me.Recipient_Town.TabIndex = 8
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(10, 100)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(125, 16)
        Me.Label20.TabIndex = 9
        Me.Label20.Text = "Kontaktperson"
        '
        'Recipient_Contact
        '
        Me.Recipient_Contact.Location = New System.Drawing.Point(140, 97)
        Me.Recipient_Contact.Name = "Recipient_Contact"
        Me.Recipient_Contact.Size = New System.Drawing.Size(220, 21)
        Me.Recipient_Contact.TabIndex = 10
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(10, 125)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(125, 16)
        Me.Label21.TabIndex = 11
        Me.Label21.Text = "eMail"
        '
        'Recipient_Email
        '
        Me.Recipient_Email.Location = New System.Drawing.Point(140, 122)
        Me.Recipient_Email.Name = "Recipient_Email"
        Me.Recipient_Email.Size = New System.Drawing.Size(220, 21)
        Me.Recipient_Email.TabIndex = 12
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(10, 150)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(125, 16)
        Me.Label22.TabIndex = 13
        Me.Label22.Text = "UID-Nummer"
        '
        'Recipient_VATIdentificationNumber
        '
        Me.Recipient_VATIdentificationNumber.Location = New System.Drawing.Point(140, 147)
        Me.Recipient_VATIdentificationNumber.Name = "Recipient_VATIdentificationNumber"
        Me.Recipient_VATIdentificationNumber.Size = New System.Drawing.Size(220, 21)
        Me.Recipient_VATIdentificationNumber.TabIndex = 14
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(10, 175)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(125, 16)
        Me.Label23.TabIndex = 15
        Me.Label23.Text = "Kundennummer"
        '
        'BillersInvoiceRecipientID
        '
        Me.BillersInvoiceRecipientID.Location = New System.Drawing.Point(140, 172)
        Me.BillersInvoiceRecipientID.Name = "BillersInvoiceRecipientID"
        Me.BillersInvoiceRecipientID.Size = New System.Drawing.Size(220, 21)
        Me.BillersInvoiceRecipientID.TabIndex = 16
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label24)
        Me.GroupBox5.Controls.Add(Me.PaymentConditions_DueDate)
        Me.GroupBox5.Controls.Add(Me.Label25)
        Me.GroupBox5.Controls.Add(Me.PaymentConditions_Comment)
        Me.GroupBox5.Controls.Add(Me.Label26)
        Me.GroupBox5.Controls.Add(Me.Discount_PaymentDate)
        Me.GroupBox5.Controls.Add(Me.Discount_Percentage)
        Me.GroupBox5.Controls.Add(Me.Label27)
        Me.GroupBox5.Controls.Add(Me.Reduction_Amount)
        Me.GroupBox5.Controls.Add(Me.Reduction_BaseAmount)
        Me.GroupBox5.Controls.Add(Me.Label28)
        Me.GroupBox5.Controls.Add(Me.TotalGrossAmount)
        Me.GroupBox5.Controls.Add(Me.Label29)
        Me.GroupBox5.Controls.Add(Me.TaxExemption)
        Me.GroupBox5.Controls.Add(Me.Label30)
        Me.GroupBox5.Controls.Add(Me.Invoice_Comment)
        Me.GroupBox5.Location = New System.Drawing.Point(770, 10)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(370, 255)
        Me.GroupBox5.TabIndex = 3
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Zahlung"
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(10, 25)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(125, 16)
        Me.Label24.TabIndex = 0
        Me.Label24.Text = "zahlbar bis"
        '
        'PaymentConditions_DueDate
        '
        Me.PaymentConditions_DueDate.Location = New System.Drawing.Point(140, 22)
        Me.PaymentConditions_DueDate.Name = "PaymentConditions_DueDate"
        Me.PaymentConditions_DueDate.Size = New System.Drawing.Size(100, 21)
        Me.PaymentConditions_DueDate.TabIndex = 1
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(10, 50)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(125, 16)
        Me.Label25.TabIndex = 2
        Me.Label25.Text = "Bemerkung"
        '
        'PaymentConditions_Comment
        '
        Me.PaymentConditions_Comment.Location = New System.Drawing.Point(140, 47)
        Me.PaymentConditions_Comment.Name = "PaymentConditions_Comment"
        Me.PaymentConditions_Comment.Size = New System.Drawing.Size(220, 21)
        Me.PaymentConditions_Comment.TabIndex = 3
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(10, 75)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(125, 16)
        Me.Label26.TabIndex = 4
        Me.Label26.Text = "Skonto bis / %"
        '
        'Discount_PaymentDate
        '
        Me.Discount_PaymentDate.Location = New System.Drawing.Point(140, 72)
        Me.Discount_PaymentDate.Name = "Discount_PaymentDate"
        Me.Discount_PaymentDate.Size = New System.Drawing.Size(105, 21)
        Me.Discount_PaymentDate.TabIndex = 5
        '
        'Discount_Percentage
        '
        Me.Discount_Percentage.Location = New System.Drawing.Point(250, 72)
        Me.Discount_Percentage.Name = "Discount_Percentage"
        Me.Discount_Percentage.Size = New System.Drawing.Size(110, 21)
        Me.Discount_Percentage.TabIndex = 6
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(10, 100)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(125, 16)
        Me.Label27.TabIndex = 7
        Me.Label27.Text = "Rabatt / Summe"
        '
        'Reduction_Amount
        '
        Me.Reduction_Amount.Location = New System.Drawing.Point(140, 97)
        Me.Reduction_Amount.Name = "Reduction_Amount"
        Me.Reduction_Amount.Size = New System.Drawing.Size(105, 21)
        Me.Reduction_Amount.TabIndex = 8
        '
        'Reduction_BaseAmount
        '
        Me.Reduction_BaseAmount.Location = New System.Drawing.Point(250, 97)
        Me.Reduction_BaseAmount.Name = "Reduction_BaseAmount"
        Me.Reduction_BaseAmount.Size = New System.Drawing.Size(110, 21)
        Me.Reduction_BaseAmount.TabIndex = 9
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(10, 125)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(125, 16)
        Me.Label28.TabIndex = 10
        Me.Label28.Text = "Betrag inkl. UST"
        '
        'TotalGrossAmount
        '
        Me.TotalGrossAmount.Location = New System.Drawing.Point(140, 122)
        Me.TotalGrossAmount.Name = "TotalGrossAmount"
        Me.TotalGrossAmount.Size = New System.Drawing.Size(100, 21)
        Me.TotalGrossAmount.TabIndex = 11
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(10, 150)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(125, 16)
        Me.Label29.TabIndex = 12
        Me.Label29.Text = "Steuerbefreiung"
        '
        'TaxExemption
        '
        Me.TaxExemption.Location = New System.Drawing.Point(140, 147)
        Me.TaxExemption.Name = "TaxExemption"
        Me.TaxExemption.Size = New System.Drawing.Size(220, 21)
        Me.TaxExemption.TabIndex = 13
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(10, 175)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(125, 16)
        Me.Label30.TabIndex = 14
        Me.Label30.Text = "Bemerkung Rechnung"
        '
        'Invoice_Comment
        '
        Me.Invoice_Comment.Location = New System.Drawing.Point(140, 172)
        Me.Invoice_Comment.Name = "Invoice_Comment"
        Me.Invoice_Comment.Size = New System.Drawing.Size(220, 21)
        Me.Invoice_Comment.TabIndex = 15
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(780, 278)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(115, 16)
        Me.Label31.TabIndex = 4
        Me.Label31.Text = "Währung / Sprache"
        '
        'Invoice_Currency
        '
        Me.Invoice_Currency.Location = New System.Drawing.Point(900, 275)
        Me.Invoice_Currency.Name = "Invoice_Currency"
        Me.Invoice_Currency.Size = New System.Drawing.Size(60, 21)
        Me.Invoice_Currency.TabIndex = 5
        '
        'Invoice_Language
        '
        Me.Invoice_Language.Location = New System.Drawing.Point(965, 275)
        Me.Invoice_Language.Name = "Invoice_Language"
        Me.Invoice_Language.Size = New System.Drawing.Size(60, 21)
        Me.Invoice_Language.TabIndex = 6
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(780, 303)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(115, 16)
        Me.Label32.TabIndex = 7
        Me.Label32.Text = "Typ / System"
        '
        'Invoice_DocumentType
        '
        Me.Invoice_DocumentType.Location = New System.Drawing.Point(900, 300)
        Me.Invoice_DocumentType.Name = "Invoice_DocumentType"
        Me.Invoice_DocumentType.Size = New System.Drawing.Size(100, 21)
        Me.Invoice_DocumentType.TabIndex = 8
        '
        'Invoice_GeneratingSystem
        '
        Me.Invoice_GeneratingSystem.Location = New System.Drawing.Point(1005, 300)
        Me.Invoice_GeneratingSystem.Name = "Invoice_GeneratingSystem"
        Me.Invoice_GeneratingSystem.Size = New System.Drawing.Size(115, 21)
        Me.Invoice_GeneratingSystem.TabIndex = 9
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Label33)
        Me.TabPage3.Controls.Add(Me.HeaderDescription)
        Me.TabPage3.Controls.Add(Me.Detail_DataGridView)
        Me.TabPage3.Controls.Add(Me.Detail_add_btn)
        Me.TabPage3.Controls.Add(Me.Label34)
        Me.TabPage3.Controls.Add(Me.FooterDescription)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(1148, 554)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Text = "Positionen"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(10, 6)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(600, 16)
        Me.Label33.TabIndex = 0
        Me.Label33.Text = "Bemerkung vor den Positionen"
        '
        'HeaderDescription
        '
        Me.HeaderDescription.Location = New System.Drawing.Point(10, 24)
        Me.HeaderDescription.Multiline = True
        Me.HeaderDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.HeaderDescription.Name = "HeaderDescription"
        Me.HeaderDescription.Size = New System.Drawing.Size(1125, 45)
        Me.HeaderDescription.TabIndex = 1
        '
        'Detail_DataGridView
        '
        Me.Detail_DataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Detail_DataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Detail_ID, Me.Detail_Bearbeiten, Me.Detail_Quantity, Me.Detail_Unit, Me.Detail_Description, Me.Detail_OrderID, Me.Detail_OrderPositionNumber, Me.Detail_UnitPrice, Me.Detail_VATRate, Me.Detail_LineItemAmount})
        Me.Detail_DataGridView.Location = New System.Drawing.Point(10, 78)
        Me.Detail_DataGridView.Name = "Detail_DataGridView"
        Me.Detail_DataGridView.Size = New System.Drawing.Size(1125, 340)
        Me.Detail_DataGridView.TabIndex = 2
        '
        'Detail_add_btn
        '
        Me.Detail_add_btn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Detail_add_btn.Location = New System.Drawing.Point(10, 426)
        Me.Detail_add_btn.Name = "Detail_add_btn"
        Me.Detail_add_btn.Size = New System.Drawing.Size(180, 30)
        Me.Detail_add_btn.TabIndex = 3
        Me.Detail_add_btn.Text = "Position hinzufügen"
        Me.Detail_add_btn.UseVisualStyleBackColor = True
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(10, 466)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(600, 16)
        Me.Label34.TabIndex = 4
        Me.Label34.Text = "Bemerkung nach den Positionen"
        '
        'FooterDescription
        '
        Me.FooterDescription.Location = New System.Drawing.Point(10, 484)
        Me.FooterDescription.Multiline = True
        Me.FooterDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FooterDescription.Name = "FooterDescription"
        Me.FooterDescription.Size = New System.Drawing.Size(1125, 45)
        Me.FooterDescription.TabIndex = 5
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.GroupBox2)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(1148, 554)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Text = "Rechnungsleger"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label35)
        Me.GroupBox2.Controls.Add(Me.Biller_Salutation)
        Me.GroupBox2.Controls.Add(Me.Biller_Name)
        Me.GroupBox2.Controls.Add(Me.Label36)
        Me.GroupBox2.Controls.Add(Me.Biller_Street)
        Me.GroupBox2.Controls.Add(Me.Label37)
        Me.GroupBox2.Controls.Add(Me.Biller_CountryCode)
        Me.GroupBox2.Controls.Add(Me.Biller_ZIP)
        Me.GroupBox2.Controls.Add(Me.Biller_Town)
        Me.GroupBox2.Controls.Add(Me.Label38)
        Me.GroupBox2.Controls.Add(Me.Biller_Contact)
        Me.GroupBox2.Controls.Add(Me.Label57)
        Me.GroupBox2.Controls.Add(Me.Biller_Phone)
        Me.GroupBox2.Controls.Add(Me.Label39)
        Me.GroupBox2.Controls.Add(Me.Biller_Email)
        Me.GroupBox2.Controls.Add(Me.InvoiceRecipientsBillerID_lbl)
        Me.GroupBox2.Controls.Add(Me.InvoiceRecipientsBillerID)
        Me.GroupBox2.Controls.Add(Me.Label40)
        Me.GroupBox2.Controls.Add(Me.Biller_VATIdentificationNumber)
        Me.GroupBox2.Controls.Add(Me.Label41)
        Me.GroupBox2.Controls.Add(Me.IBAN)
        Me.GroupBox2.Controls.Add(Me.BIC)
        Me.GroupBox2.Controls.Add(Me.Label42)
        Me.GroupBox2.Controls.Add(Me.BankAccountOwner)
        Me.GroupBox2.Controls.Add(Me.Label43)
        Me.GroupBox2.Controls.Add(Me.PaymentReference)
        Me.GroupBox2.Location = New System.Drawing.Point(10, 10)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(750, 255)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Rechnungsleger und Bankverbindung"
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(10, 25)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(125, 16)
        Me.Label35.TabIndex = 0
        Me.Label35.Text = "Anrede / Name"
        '
        'Biller_Salutation
        '
        Me.Biller_Salutation.Location = New System.Drawing.Point(140, 22)
        Me.Biller_Salutation.Name = "Biller_Salutation"
        Me.Biller_Salutation.Size = New System.Drawing.Size(60, 21)
        Me.Biller_Salutation.TabIndex = 1
        '
        'Biller_Name
        '
        Me.Biller_Name.Location = New System.Drawing.Point(205, 22)
        Me.Biller_Name.Name = "Biller_Name"
        Me.Biller_Name.Size = New System.Drawing.Size(155, 21)
        Me.Biller_Name.TabIndex = 2
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(10, 50)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(125, 16)
        Me.Label36.TabIndex = 3
        Me.Label36.Text = "Straße"
        '
        'Biller_Street
        '
        Me.Biller_Street.Location = New System.Drawing.Point(140, 47)
        Me.Biller_Street.Name = "Biller_Street"
        Me.Biller_Street.Size = New System.Drawing.Size(220, 21)
        Me.Biller_Street.TabIndex = 4
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(10, 75)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(125, 16)
        Me.Label37.TabIndex = 5
        Me.Label37.Text = "Land / PLZ / Ort"
        '
        'Biller_CountryCode
        '
        Me.Biller_CountryCode.Location = New System.Drawing.Point(140, 72)
        Me.Biller_CountryCode.Name = "Biller_CountryCode"
        Me.Biller_CountryCode.Size = New System.Drawing.Size(30, 21)
        Me.Biller_CountryCode.TabIndex = 6
        '
        'Biller_ZIP
        '
        Me.Biller_ZIP.Location = New System.Drawing.Point(175, 72)
        Me.Biller_ZIP.Name = "Biller_ZIP"
        Me.Biller_ZIP.Size = New System.Drawing.Size(50, 21)
        Me.Biller_ZIP.TabIndex = 7
        '
        'Biller_Town
        '
        Me.Biller_Town.Location = New System.Drawing.Point(230, 72)
        Me.Biller_Town.Name = "Biller_Town"
        Me.Biller_Town.Size = New System.Drawing.Size(130, 21)
        Me.Biller_Town.TabIndex = 8
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(10, 100)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(125, 16)
        Me.Label38.TabIndex = 9
        Me.Label38.Text = "Kontaktperson"
        '
        'Biller_Contact
        '
        Me.Biller_Contact.Location = New System.Drawing.Point(140, 97)
        Me.Biller_Contact.Name = "Biller_Contact"
        Me.Biller_Contact.Size = New System.Drawing.Size(220, 21)
        Me.Biller_Contact.TabIndex = 10
        '
        'Label57
        '
        Me.Label57.Location = New System.Drawing.Point(10, 125)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(125, 16)
        Me.Label57.TabIndex = 11
        Me.Label57.Text = "Telefon"
        '
        'Biller_Phone
        '
        Me.Biller_Phone.Location = New System.Drawing.Point(140, 122)
        Me.Biller_Phone.Name = "Biller_Phone"
        Me.Biller_Phone.Size = New System.Drawing.Size(220, 21)
        Me.Biller_Phone.TabIndex = 12
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(10, 150)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(125, 16)
        Me.Label39.TabIndex = 13
        Me.Label39.Text = "eMail"
        '
        'Biller_Email
        '
        Me.Biller_Email.Location = New System.Drawing.Point(140, 147)
        Me.Biller_Email.Name = "Biller_Email"
        Me.Biller_Email.Size = New System.Drawing.Size(220, 21)
        Me.Biller_Email.TabIndex = 14
        '
        'InvoiceRecipientsBillerID_lbl
        '
        Me.InvoiceRecipientsBillerID_lbl.Location = New System.Drawing.Point(380, 25)
        Me.InvoiceRecipientsBillerID_lbl.Name = "InvoiceRecipientsBillerID_lbl"
        Me.InvoiceRecipientsBillerID_lbl.Size = New System.Drawing.Size(125, 16)
        Me.InvoiceRecipientsBillerID_lbl.TabIndex = 15
        Me.InvoiceRecipientsBillerID_lbl.Text = "Lieferantennummer"
        '
        'InvoiceRecipientsBillerID
        '
        Me.InvoiceRecipientsBillerID.Location = New System.Drawing.Point(510, 22)
        Me.InvoiceRecipientsBillerID.Name = "InvoiceRecipientsBillerID"
        Me.InvoiceRecipientsBillerID.Size = New System.Drawing.Size(220, 21)
        Me.InvoiceRecipientsBillerID.TabIndex = 16
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(380, 50)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(125, 16)
        Me.Label40.TabIndex = 17
        Me.Label40.Text = "UID-Nummer"
        '
        'Biller_VATIdentificationNumber
        '
        Me.Biller_VATIdentificationNumber.Location = New System.Drawing.Point(510, 47)
        Me.Biller_VATIdentificationNumber.Name = "Biller_VATIdentificationNumber"
        Me.Biller_VATIdentificationNumber.Size = New System.Drawing.Size(220, 21)
        Me.Biller_VATIdentificationNumber.TabIndex = 18
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(380, 75)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(125, 16)
        Me.Label41.TabIndex = 19
        Me.Label41.Text = "IBAN / BIC"
        '
        'IBAN
        '
        Me.IBAN.Location = New System.Drawing.Point(510, 72)
        Me.IBAN.Name = "IBAN"
        Me.IBAN.Size = New System.Drawing.Size(140, 21)
        Me.IBAN.TabIndex = 20
        '
        'BIC
        '
        Me.BIC.Location = New System.Drawing.Point(655, 72)
        Me.BIC.Name = "BIC"
        Me.BIC.Size = New System.Drawing.Size(75, 21)
        Me.BIC.TabIndex = 21
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(380, 100)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(125, 16)
        Me.Label42.TabIndex = 22
        Me.Label42.Text = "Kontoinhaber"
        '
        'BankAccountOwner
        '
        Me.BankAccountOwner.Location = New System.Drawing.Point(510, 97)
        Me.BankAccountOwner.Name = "BankAccountOwner"
        Me.BankAccountOwner.Size = New System.Drawing.Size(220, 21)
        Me.BankAccountOwner.TabIndex = 23
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(380, 125)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(125, 16)
        Me.Label43.TabIndex = 24
        Me.Label43.Text = "Zahlungsreferenz"
        '
        'PaymentReference
        '
        Me.PaymentReference.Location = New System.Drawing.Point(510, 122)
        Me.PaymentReference.Name = "PaymentReference"
        Me.PaymentReference.Size = New System.Drawing.Size(220, 21)
        Me.PaymentReference.TabIndex = 25
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.LinkLabel4)
        Me.TabPage5.Controls.Add(Me.LinkLabel5)
        Me.TabPage5.Controls.Add(Me.LinkLabel6)
        Me.TabPage5.Controls.Add(Me.LinkLabel7)
        Me.TabPage5.Controls.Add(Me.LinkLabel8)
        Me.TabPage5.Controls.Add(Me.LinkLabel10)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(1148, 554)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Text = "Hilfe"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'LinkLabel4
        '
        Me.LinkLabel4.AutoSize = True
        Me.LinkLabel4.Location = New System.Drawing.Point(10, 20)
        Me.LinkLabel4.Name = "LinkLabel4"
        Me.LinkLabel4.TabIndex = 0
        Me.LinkLabel4.Text = "Testupload von e-Rechnungen"
        Me.LinkLabel4.TabStop = True
        '
        'LinkLabel5
        '
        Me.LinkLabel5.AutoSize = True
        Me.LinkLabel5.Location = New System.Drawing.Point(10, 48)
        Me.LinkLabel5.Name = "LinkLabel5"
        Me.LinkLabel5.TabIndex = 1
        Me.LinkLabel5.Text = "ebInterface, aktuelle Version (WKO)"
        Me.LinkLabel5.TabStop = True
        '
        'LinkLabel6
        '
        Me.LinkLabel6.AutoSize = True
        Me.LinkLabel6.Location = New System.Drawing.Point(10, 76)
        Me.LinkLabel6.Name = "LinkLabel6"
        Me.LinkLabel6.TabIndex = 2
        Me.LinkLabel6.Text = "Dokumentation ebInterface 6.0 (PDF)"
        Me.LinkLabel6.TabStop = True
        '
        'LinkLabel7
        '
        Me.LinkLabel7.AutoSize = True
        Me.LinkLabel7.Location = New System.Drawing.Point(10, 104)
        Me.LinkLabel7.Name = "LinkLabel7"
        Me.LinkLabel7.TabIndex = 3
        Me.LinkLabel7.Text = "e-Rechnung an den Bund"
        Me.LinkLabel7.TabStop = True
        '
        'LinkLabel8
        '
        Me.LinkLabel8.AutoSize = True
        Me.LinkLabel8.Location = New System.Drawing.Point(10, 132)
        Me.LinkLabel8.Name = "LinkLabel8"
        Me.LinkLabel8.TabIndex = 4
        Me.LinkLabel8.Text = "ebInterface Service"
        Me.LinkLabel8.TabStop = True
        '
        'LinkLabel10
        '
        Me.LinkLabel10.AutoSize = True
        Me.LinkLabel10.Location = New System.Drawing.Point(10, 160)
        Me.LinkLabel10.Name = "LinkLabel10"
        Me.LinkLabel10.TabIndex = 5
        Me.LinkLabel10.Text = "Informationen zur e-Rechnung an den Bund"
        Me.LinkLabel10.TabStop = True
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.GroupBox9)
        Me.TabPage6.Controls.Add(Me.GroupBox8)
        Me.TabPage6.Controls.Add(Me.GroupBox11)
        Me.TabPage6.Controls.Add(Me.GroupBox10)
        Me.TabPage6.Controls.Add(Me.GroupBox12)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(1148, 554)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Text = "Einstellungen"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.Label44)
        Me.GroupBox9.Controls.Add(Me.e_Biller_Name)
        Me.GroupBox9.Controls.Add(Me.Label45)
        Me.GroupBox9.Controls.Add(Me.e_Biller_Street)
        Me.GroupBox9.Controls.Add(Me.Label46)
        Me.GroupBox9.Controls.Add(Me.e_Biller_CountryCode)
        Me.GroupBox9.Controls.Add(Me.e_Biller_ZIP)
        Me.GroupBox9.Controls.Add(Me.e_Biller_Town)
        Me.GroupBox9.Controls.Add(Me.Label47)
        Me.GroupBox9.Controls.Add(Me.e_Biller_Contact)
        Me.GroupBox9.Controls.Add(Me.Label56)
        Me.GroupBox9.Controls.Add(Me.e_Biller_Phone)
        Me.GroupBox9.Controls.Add(Me.Label48)
        Me.GroupBox9.Controls.Add(Me.e_Biller_Email)
        Me.GroupBox9.Controls.Add(Me.Label49)
        Me.GroupBox9.Controls.Add(Me.e_InvoiceRecipientsBillerID)
        Me.GroupBox9.Controls.Add(Me.Label50)
        Me.GroupBox9.Controls.Add(Me.e_Biller_VATIdentificationNumber)
        Me.GroupBox9.Controls.Add(Me.Label51)
        Me.GroupBox9.Controls.Add(Me.e_IBAN)
        Me.GroupBox9.Controls.Add(Me.e_BIC)
        Me.GroupBox9.Controls.Add(Me.Label52)
        Me.GroupBox9.Controls.Add(Me.e_BankAccountOwner)
        Me.GroupBox9.Location = New System.Drawing.Point(10, 10)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(370, 355)
        Me.GroupBox9.TabIndex = 0
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Rechnungsleger und Bankverbindung"
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(10, 25)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(125, 16)
        Me.Label44.TabIndex = 0
        Me.Label44.Text = "Name"
        '
        'e_Biller_Name
        '
        Me.e_Biller_Name.Location = New System.Drawing.Point(140, 22)
        Me.e_Biller_Name.Name = "e_Biller_Name"
        Me.e_Biller_Name.Size = New System.Drawing.Size(220, 21)
        Me.e_Biller_Name.TabIndex = 1
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(10, 50)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(125, 16)
        Me.Label45.TabIndex = 2
        Me.Label45.Text = "Straße"
        '
        'e_Biller_Street
        '
        Me.e_Biller_Street.Location = New System.Drawing.Point(140, 47)
        Me.e_Biller_Street.Name = "e_Biller_Street"
        Me.e_Biller_Street.Size = New System.Drawing.Size(220, 21)
        Me.e_Biller_Street.TabIndex = 3
        '
        'Label46
        '
        Me.Label46.Location = New System.Drawing.Point(10, 75)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(125, 16)
        Me.Label46.TabIndex = 4
        Me.Label46.Text = "Land / PLZ / Ort"
        '
        'e_Biller_CountryCode
        '
        Me.e_Biller_CountryCode.Location = New System.Drawing.Point(140, 72)
        Me.e_Biller_CountryCode.Name = "e_Biller_CountryCode"
        Me.e_Biller_CountryCode.Size = New System.Drawing.Size(30, 21)
        Me.e_Biller_CountryCode.TabIndex = 5
        '
        'e_Biller_ZIP
        '
        Me.e_Biller_ZIP.Location = New System.Drawing.Point(175, 72)
        Me.e_Biller_ZIP.Name = "e_Biller_ZIP"
        Me.e_Biller_ZIP.Size = New System.Drawing.Size(50, 21)
        Me.e_Biller_ZIP.TabIndex = 6
        '
        'e_Biller_Town
        '
        Me.e_Biller_Town.Location = New System.Drawing.Point(230, 72)
        Me.e_Biller_Town.Name = "e_Biller_Town"
        Me.e_Biller_Town.Size = New System.Drawing.Size(130, 21)
        Me.e_Biller_Town.TabIndex = 7
        '
        'Label47
        '
        Me.Label47.Location = New System.Drawing.Point(10, 100)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(125, 16)
        Me.Label47.TabIndex = 8
        Me.Label47.Text = "Kontaktperson"
        '
        'e_Biller_Contact
        '
        Me.e_Biller_Contact.Location = New System.Drawing.Point(140, 97)
        Me.e_Biller_Contact.Name = "e_Biller_Contact"
        Me.e_Biller_Contact.Size = New System.Drawing.Size(220, 21)
        Me.e_Biller_Contact.TabIndex = 9
        '
        'Label56
        '
        Me.Label56.Location = New System.Drawing.Point(10, 125)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(125, 16)
        Me.Label56.TabIndex = 10
        Me.Label56.Text = "Telefon"
        '
        'e_Biller_Phone
        '
        Me.e_Biller_Phone.Location = New System.Drawing.Point(140, 122)
        Me.e_Biller_Phone.Name = "e_Biller_Phone"
        Me.e_Biller_Phone.Size = New System.Drawing.Size(220, 21)
        Me.e_Biller_Phone.TabIndex = 11
        '
        'Label48
        '
        Me.Label48.Location = New System.Drawing.Point(10, 150)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(125, 16)
        Me.Label48.TabIndex = 12
        Me.Label48.Text = "eMail"
        '
        'e_Biller_Email
        '
        Me.e_Biller_Email.Location = New System.Drawing.Point(140, 147)
        Me.e_Biller_Email.Name = "e_Biller_Email"
        Me.e_Biller_Email.Size = New System.Drawing.Size(220, 21)
        Me.e_Biller_Email.TabIndex = 13
        '
        'Label49
        '
        Me.Label49.Location = New System.Drawing.Point(10, 175)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(125, 16)
        Me.Label49.TabIndex = 14
        Me.Label49.Text = "Lieferantennummer"
        '
        'e_InvoiceRecipientsBillerID
        '
        Me.e_InvoiceRecipientsBillerID.Location = New System.Drawing.Point(140, 172)
        Me.e_InvoiceRecipientsBillerID.Name = "e_InvoiceRecipientsBillerID"
        Me.e_InvoiceRecipientsBillerID.Size = New System.Drawing.Size(220, 21)
        Me.e_InvoiceRecipientsBillerID.TabIndex = 15
        '
        'Label50
        '
        Me.Label50.Location = New System.Drawing.Point(10, 200)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(125, 16)
        Me.Label50.TabIndex = 16
        Me.Label50.Text = "UID-Nummer"
        '
        'e_Biller_VATIdentificationNumber
        '
        Me.e_Biller_VATIdentificationNumber.Location = New System.Drawing.Point(140, 197)
        Me.e_Biller_VATIdentificationNumber.Name = "e_Biller_VATIdentificationNumber"
        Me.e_Biller_VATIdentificationNumber.Size = New System.Drawing.Size(220, 21)
        Me.e_Biller_VATIdentificationNumber.TabIndex = 17
        '
        'Label51
        '
        Me.Label51.Location = New System.Drawing.Point(10, 225)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(125, 16)
        Me.Label51.TabIndex = 18
        Me.Label51.Text = "IBAN / BIC"
        '
        'e_IBAN
        '
        Me.e_IBAN.Location = New System.Drawing.Point(140, 222)
        Me.e_IBAN.Name = "e_IBAN"
        Me.e_IBAN.Size = New System.Drawing.Size(140, 21)
        Me.e_IBAN.TabIndex = 19
        '
        'e_BIC
        '
        Me.e_BIC.Location = New System.Drawing.Point(285, 222)
        Me.e_BIC.Name = "e_BIC"
        Me.e_BIC.Size = New System.Drawing.Size(75, 21)
        Me.e_BIC.TabIndex = 20
        '
        'Label52
        '
        Me.Label52.Location = New System.Drawing.Point(10, 250)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(125, 16)
        Me.Label52.TabIndex = 21
        Me.Label52.Text = "Kontoinhaber"
        '
        'e_BankAccountOwner
        '
        Me.e_BankAccountOwner.Location = New System.Drawing.Point(140, 247)
        Me.e_BankAccountOwner.Name = "e_BankAccountOwner"
        Me.e_BankAccountOwner.Size = New System.Drawing.Size(220, 21)
        Me.e_BankAccountOwner.TabIndex = 22
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Label53)
        Me.GroupBox8.Controls.Add(Me.e_PaymentConditions_Days)
        Me.GroupBox8.Controls.Add(Me.Label54)
        Me.GroupBox8.Controls.Add(Me.e_Discount_Percentage)
        Me.GroupBox8.Controls.Add(Me.e_Discount_Days)
        Me.GroupBox8.Location = New System.Drawing.Point(10, 375)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(370, 105)
        Me.GroupBox8.TabIndex = 1
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Zahlungsbedingungen"
        '
        'Label53
        '
        Me.Label53.Location = New System.Drawing.Point(10, 25)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(125, 16)
        Me.Label53.TabIndex = 0
        Me.Label53.Text = "zahlbar in Tagen"
        '
        'e_PaymentConditions_Days
        '
        Me.e_PaymentConditions_Days.Location = New System.Drawing.Point(140, 22)
        Me.e_PaymentConditions_Days.Name = "e_PaymentConditions_Days"
        Me.e_PaymentConditions_Days.Size = New System.Drawing.Size(60, 21)
        Me.e_PaymentConditions_Days.TabIndex = 1
        '
        'Label54
        '
        Me.Label54.Location = New System.Drawing.Point(10, 50)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(125, 16)
        Me.Label54.TabIndex = 2
        Me.Label54.Text = "Skonto % / Tage"
        '
        'e_Discount_Percentage
        '
        Me.e_Discount_Percentage.Location = New System.Drawing.Point(140, 47)
        Me.e_Discount_Percentage.Name = "e_Discount_Percentage"
        Me.e_Discount_Percentage.Size = New System.Drawing.Size(60, 21)
        Me.e_Discount_Percentage.TabIndex = 3
        '
        'e_Discount_Days
        '
        Me.e_Discount_Days.Location = New System.Drawing.Point(205, 47)
        Me.e_Discount_Days.Name = "e_Discount_Days"
        Me.e_Discount_Days.Size = New System.Drawing.Size(60, 21)
        Me.e_Discount_Days.TabIndex = 4
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.e_SOAP_user_lbl)
        Me.GroupBox11.Controls.Add(Me.e_SOAP_user)
        Me.GroupBox11.Controls.Add(Me.e_SOAP_pwd_lbl)
        Me.GroupBox11.Controls.Add(Me.e_SOAP_pwd)
        Me.GroupBox11.Controls.Add(Me.Label55)
        Me.GroupBox11.Controls.Add(Me.e_SOAP_AdditionalResponseEmail)
        Me.GroupBox11.Controls.Add(Me.Label58)
        Me.GroupBox11.Controls.Add(Me.e_SOAP_success_move_directory)
        Me.GroupBox11.Controls.Add(Me.Label59)
        Me.GroupBox11.Controls.Add(Me.e_SOAP_mail_recipient)
        Me.GroupBox11.Controls.Add(Me.e_SOAP_mail_outlook)
        Me.GroupBox11.Controls.Add(Me.e_send_test)
        Me.GroupBox11.Controls.Add(Me.e_SOAP_success_show_response)
        Me.GroupBox11.Controls.Add(Me.LinkLabel9)
        Me.GroupBox11.Location = New System.Drawing.Point(390, 10)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(380, 255)
        Me.GroupBox11.TabIndex = 2
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Webservice"
        '
        'e_SOAP_user_lbl
        '
        Me.e_SOAP_user_lbl.Location = New System.Drawing.Point(10, 25)
        Me.e_SOAP_user_lbl.Name = "e_SOAP_user_lbl"
        Me.e_SOAP_user_lbl.Size = New System.Drawing.Size(130, 16)
        Me.e_SOAP_user_lbl.TabIndex = 0
        Me.e_SOAP_user_lbl.Text = "Benutzer"
        '
        'e_SOAP_user
        '
        Me.e_SOAP_user.Location = New System.Drawing.Point(145, 22)
        Me.e_SOAP_user.Name = "e_SOAP_user"
        Me.e_SOAP_user.Size = New System.Drawing.Size(220, 21)
        Me.e_SOAP_user.TabIndex = 1
        '
        'e_SOAP_pwd_lbl
        '
        Me.e_SOAP_pwd_lbl.Location = New System.Drawing.Point(10, 50)
        Me.e_SOAP_pwd_lbl.Name = "e_SOAP_pwd_lbl"
        Me.e_SOAP_pwd_lbl.Size = New System.Drawing.Size(130, 16)
        Me.e_SOAP_pwd_lbl.TabIndex = 2
        Me.e_SOAP_pwd_lbl.Text = "Kennwort"
        '
        'e_SOAP_pwd
        '
        Me.e_SOAP_pwd.Location = New System.Drawing.Point(145, 47)
        Me.e_SOAP_pwd.Name = "e_SOAP_pwd"
        Me.e_SOAP_pwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.e_SOAP_pwd.Size = New System.Drawing.Size(220, 21)
        Me.e_SOAP_pwd.TabIndex = 3
        '
        'Label55
        '
        Me.Label55.Location = New System.Drawing.Point(10, 75)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(130, 16)
        Me.Label55.TabIndex = 4
        Me.Label55.Text = "zus. eMail"
        '
        'e_SOAP_AdditionalResponseEmail
        '
        Me.e_SOAP_AdditionalResponseEmail.Location = New System.Drawing.Point(145, 72)
        Me.e_SOAP_AdditionalResponseEmail.Name = "e_SOAP_AdditionalResponseEmail"
        Me.e_SOAP_AdditionalResponseEmail.Size = New System.Drawing.Size(220, 21)
        Me.e_SOAP_AdditionalResponseEmail.TabIndex = 5
        '
        'Label58
        '
        Me.Label58.Location = New System.Drawing.Point(10, 100)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(130, 16)
        Me.Label58.TabIndex = 6
        Me.Label58.Text = "Verschieben nach"
        '
        'e_SOAP_success_move_directory
        '
        Me.e_SOAP_success_move_directory.Location = New System.Drawing.Point(145, 97)
        Me.e_SOAP_success_move_directory.Name = "e_SOAP_success_move_directory"
        Me.e_SOAP_success_move_directory.Size = New System.Drawing.Size(220, 21)
        Me.e_SOAP_success_move_directory.TabIndex = 7
        '
        'Label59
        '
        Me.Label59.Location = New System.Drawing.Point(10, 125)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(130, 16)
        Me.Label59.TabIndex = 8
        Me.Label59.Text = "Status-Mail an"
        '
        'e_SOAP_mail_recipient
        '
        Me.e_SOAP_mail_recipient.Location = New System.Drawing.Point(145, 122)
        Me.e_SOAP_mail_recipient.Name = "e_SOAP_mail_recipient"
        Me.e_SOAP_mail_recipient.Size = New System.Drawing.Size(220, 21)
        Me.e_SOAP_mail_recipient.TabIndex = 9
        '
        'e_SOAP_mail_outlook
        '
        Me.e_SOAP_mail_outlook.Location = New System.Drawing.Point(145, 147)
        Me.e_SOAP_mail_outlook.Name = "e_SOAP_mail_outlook"
        Me.e_SOAP_mail_outlook.Size = New System.Drawing.Size(220, 20)
        Me.e_SOAP_mail_outlook.TabIndex = 10
        Me.e_SOAP_mail_outlook.Text = "Status-Mail (Outlook)"
        Me.e_SOAP_mail_outlook.UseVisualStyleBackColor = True
        '
        'e_send_test
        '
        Me.e_send_test.Location = New System.Drawing.Point(145, 172)
        Me.e_send_test.Name = "e_send_test"
        Me.e_send_test.Size = New System.Drawing.Size(220, 20)
        Me.e_send_test.TabIndex = 11
        Me.e_send_test.Text = "Test-Modus"
        Me.e_send_test.UseVisualStyleBackColor = True
        '
        'e_SOAP_success_show_response
        '
        Me.e_SOAP_success_show_response.Location = New System.Drawing.Point(145, 197)
        Me.e_SOAP_success_show_response.Name = "e_SOAP_success_show_response"
        Me.e_SOAP_success_show_response.Size = New System.Drawing.Size(220, 20)
        Me.e_SOAP_success_show_response.TabIndex = 12
        Me.e_SOAP_success_show_response.Text = "Antwort immer anzeigen"
        Me.e_SOAP_success_show_response.UseVisualStyleBackColor = True
        '
        'LinkLabel9
        '
        Me.LinkLabel9.AutoSize = True
        Me.LinkLabel9.Location = New System.Drawing.Point(15, 225)
        Me.LinkLabel9.Name = "LinkLabel9"
        Me.LinkLabel9.TabIndex = 13
        Me.LinkLabel9.Text = "Zugang zum Webservice"
        Me.LinkLabel9.TabStop = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.e_output_path_lbl)
        Me.GroupBox10.Controls.Add(Me.e_output_path)
        Me.GroupBox10.Controls.Add(Me.e_output_path_btn)
        Me.GroupBox10.Controls.Add(Me.e_small_font)
        Me.GroupBox10.Controls.Add(Me.Label60)
        Me.GroupBox10.Controls.Add(Me.e_specialversion)
        Me.GroupBox10.Controls.Add(Me.e_ID)
        Me.GroupBox10.Location = New System.Drawing.Point(390, 275)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(380, 130)
        Me.GroupBox10.TabIndex = 3
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Programm"
        '
        'e_output_path_lbl
        '
        Me.e_output_path_lbl.Location = New System.Drawing.Point(10, 25)
        Me.e_output_path_lbl.Name = "e_output_path_lbl"
        Me.e_output_path_lbl.Size = New System.Drawing.Size(130, 16)
        Me.e_output_path_lbl.TabIndex = 0
        Me.e_output_path_lbl.Text = "Verzeichnis"
        '
        'e_output_path
        '
        Me.e_output_path.Location = New System.Drawing.Point(145, 22)
        Me.e_output_path.Name = "e_output_path"
        Me.e_output_path.Size = New System.Drawing.Size(190, 21)
        Me.e_output_path.TabIndex = 1
        '
        'e_output_path_btn
        '
        Me.e_output_path_btn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.e_output_path_btn.Location = New System.Drawing.Point(340, 21)
        Me.e_output_path_btn.Name = "e_output_path_btn"
        Me.e_output_path_btn.Size = New System.Drawing.Size(30, 23)
        Me.e_output_path_btn.TabIndex = 2
        Me.e_output_path_btn.Text = "..."
        Me.e_output_path_btn.UseVisualStyleBackColor = True
        '
        'e_small_font
        '
        Me.e_small_font.Location = New System.Drawing.Point(145, 47)
        Me.e_small_font.Name = "e_small_font"
        Me.e_small_font.Size = New System.Drawing.Size(220, 20)
        Me.e_small_font.TabIndex = 3
        Me.e_small_font.Text = "Kleine Schrift"
        Me.e_small_font.UseVisualStyleBackColor = True
        '
        'Label60
        '
        Me.Label60.Location = New System.Drawing.Point(10, 75)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(130, 16)
        Me.Label60.TabIndex = 4
        Me.Label60.Text = "Specialversion"
        '
        'e_specialversion
        '
        Me.e_specialversion.Location = New System.Drawing.Point(145, 72)
        Me.e_specialversion.Name = "e_specialversion"
        Me.e_specialversion.Size = New System.Drawing.Size(220, 21)
        Me.e_specialversion.TabIndex = 5
        '
        'e_ID
        '
        Me.e_ID.Location = New System.Drawing.Point(10, 100)
        Me.e_ID.Name = "e_ID"
        Me.e_ID.Size = New System.Drawing.Size(60, 21)
        Me.e_ID.TabIndex = 6
        Me.e_ID.Visible = False
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.Label61)
        Me.GroupBox12.Controls.Add(Me.e_HeaderDescription)
        Me.GroupBox12.Controls.Add(Me.Label62)
        Me.GroupBox12.Controls.Add(Me.e_FooterDescription)
        Me.GroupBox12.Location = New System.Drawing.Point(780, 10)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(355, 235)
        Me.GroupBox12.TabIndex = 4
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Texte"
        '
        'Label61
        '
        Me.Label61.Location = New System.Drawing.Point(10, 22)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(335, 16)
        Me.Label61.TabIndex = 0
        Me.Label61.Text = "Bemerkung vor den Positionen"
        '
        'e_HeaderDescription
        '
        Me.e_HeaderDescription.Location = New System.Drawing.Point(10, 40)
        Me.e_HeaderDescription.Multiline = True
        Me.e_HeaderDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.e_HeaderDescription.Name = "e_HeaderDescription"
        Me.e_HeaderDescription.Size = New System.Drawing.Size(335, 80)
        Me.e_HeaderDescription.TabIndex = 1
        '
        'Label62
        '
        Me.Label62.Location = New System.Drawing.Point(10, 128)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(335, 16)
        Me.Label62.TabIndex = 2
        Me.Label62.Text = "Bemerkung nach den Positionen"
        '
        'e_FooterDescription
        '
        Me.e_FooterDescription.Location = New System.Drawing.Point(10, 146)
        Me.e_FooterDescription.Multiline = True
        Me.e_FooterDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.e_FooterDescription.Name = "e_FooterDescription"
        Me.e_FooterDescription.Size = New System.Drawing.Size(335, 80)
        Me.e_FooterDescription.TabIndex = 3
        '
        'Status
        '
        Me.Status.Location = New System.Drawing.Point(12, 672)
        Me.Status.Name = "Status"
        Me.Status.Size = New System.Drawing.Size(700, 16)
        Me.Status.TabIndex = 15
        Me.Status.Text = ""
        '
        'status_fehler
        '
        Me.status_fehler.ForeColor = System.Drawing.Color.Red
        Me.status_fehler.Location = New System.Drawing.Point(12, 692)
        Me.status_fehler.Name = "status_fehler"
        Me.status_fehler.Size = New System.Drawing.Size(1040, 40)
        Me.status_fehler.TabIndex = 16
        Me.status_fehler.Text = ""
        '
        'Detail_ID
        '
        Me.Detail_ID.DataPropertyName = "ID"
        Me.Detail_ID.HeaderText = "ID"
        Me.Detail_ID.Name = "Detail_ID"
        Me.Detail_ID.ReadOnly = True
        Me.Detail_ID.Width = 40
        '
        'Detail_Quantity
        '
        Me.Detail_Quantity.DataPropertyName = "Quantity"
        Me.Detail_Quantity.HeaderText = "Anzahl"
        Me.Detail_Quantity.Name = "Detail_Quantity"
        Me.Detail_Quantity.ReadOnly = True
        Me.Detail_Quantity.Width = 80
        '
        'Detail_Unit
        '
        Me.Detail_Unit.DataPropertyName = "Unit"
        Me.Detail_Unit.HeaderText = "Art"
        Me.Detail_Unit.Name = "Detail_Unit"
        Me.Detail_Unit.ReadOnly = True
        Me.Detail_Unit.Width = 40
        '
        'Detail_Description
        '
        Me.Detail_Description.DataPropertyName = "Description"
        Me.Detail_Description.HeaderText = "Bezeichnung"
        Me.Detail_Description.Name = "Detail_Description"
        Me.Detail_Description.ReadOnly = True
        Me.Detail_Description.Width = 480
        '
        'Detail_OrderID
        '
        Me.Detail_OrderID.DataPropertyName = "OrderID"
        Me.Detail_OrderID.HeaderText = "Bestellung"
        Me.Detail_OrderID.Name = "Detail_OrderID"
        Me.Detail_OrderID.ReadOnly = True
        Me.Detail_OrderID.Width = 90
        '
        'Detail_OrderPositionNumber
        '
        Me.Detail_OrderPositionNumber.DataPropertyName = "OrderPositionNumber"
        Me.Detail_OrderPositionNumber.HeaderText = "Pos."
        Me.Detail_OrderPositionNumber.Name = "Detail_OrderPositionNumber"
        Me.Detail_OrderPositionNumber.ReadOnly = True
        Me.Detail_OrderPositionNumber.Width = 40
        '
        'Detail_UnitPrice
        '
        Me.Detail_UnitPrice.DataPropertyName = "UnitPrice"
        Me.Detail_UnitPrice.HeaderText = "Einzelbetrag"
        Me.Detail_UnitPrice.Name = "Detail_UnitPrice"
        Me.Detail_UnitPrice.ReadOnly = True
        Me.Detail_UnitPrice.Width = 85
        '
        'Detail_VATRate
        '
        Me.Detail_VATRate.DataPropertyName = "VATRate"
        Me.Detail_VATRate.HeaderText = "UST"
        Me.Detail_VATRate.Name = "Detail_VATRate"
        Me.Detail_VATRate.ReadOnly = True
        Me.Detail_VATRate.Width = 50
        '
        'Detail_LineItemAmount
        '
        Me.Detail_LineItemAmount.DataPropertyName = "LineItemAmount"
        Me.Detail_LineItemAmount.HeaderText = "Gesamtbetrag"
        Me.Detail_LineItemAmount.Name = "Detail_LineItemAmount"
        Me.Detail_LineItemAmount.ReadOnly = True
        Me.Detail_LineItemAmount.Width = 90
        '
        'Detail_Bearbeiten
        '
        Me.Detail_Bearbeiten.HeaderText = ""
        Me.Detail_Bearbeiten.Image = My.Resources.Resources.document_edit
        Me.Detail_Bearbeiten.Name = "Detail_Bearbeiten"
        Me.Detail_Bearbeiten.ReadOnly = True
        Me.Detail_Bearbeiten.Width = 30
        '
        'DataGridViewImageColumn1
        '
        Me.DataGridViewImageColumn1.HeaderText = ""
        Me.DataGridViewImageColumn1.Image = My.Resources.Resources.document_edit
        Me.DataGridViewImageColumn1.Name = "DataGridViewImageColumn1"
        Me.DataGridViewImageColumn1.Width = 30
        '
        'Timer_start
        '
        Me.Timer_start.Enabled = True
        Me.Timer_start.Interval = 20
        '
        'Timer_ende
        '
        Me.Timer_ende.Interval = 20
        '
        'Timer_autostart
        '
        Me.Timer_autostart.Interval = 1000
        '
        'Timer_status_ausblenden
        '
        Me.Timer_status_ausblenden.Interval = 1000
        '
        'start
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1180, 740)
        Me.Controls.Add(Me.Label_version)
        Me.Controls.Add(Me.ID_eRechnung_cbo)
        Me.Controls.Add(Me.ID_eRechnung_new_btn)
        Me.Controls.Add(Me.ID_eRechnung_clear_btn)
        Me.Controls.Add(Me.ID_eRechnung_delete_btn)
        Me.Controls.Add(Me.bearbeiten_btn)
        Me.Controls.Add(Me.bearbeiten_text)
        Me.Controls.Add(Me.Speichern_btn)
        Me.Controls.Add(Me.e_save)
        Me.Controls.Add(Me.Speichern_text)
        Me.Controls.Add(Me.ü_re)
        Me.Controls.Add(Me.ü_re_empfänger)
        Me.Controls.Add(Me.ü_re_betrag)
        Me.Controls.Add(Me.ü_xml)
        Me.Controls.Add(Me.TabControl0)
        Me.Controls.Add(Me.Status)
        Me.Controls.Add(Me.status_fehler)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "start"
        Me.Opacity = 0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "eRechnung"
        CType(Me.Detail_DataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.xml_send_groupbox.ResumeLayout(False)
        Me.xml_send_groupbox.PerformLayout()
        Me.xml_create_groupbox.ResumeLayout(False)
        Me.xml_create_groupbox.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabControl0.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


    Friend WithEvents Status As System.Windows.Forms.Label
    Friend WithEvents status_fehler As System.Windows.Forms.Label
    Friend WithEvents Timer_start As System.Windows.Forms.Timer
    Friend WithEvents Timer_ende As System.Windows.Forms.Timer
    Friend WithEvents Timer_autostart As System.Windows.Forms.Timer
    Friend WithEvents Label_version As System.Windows.Forms.Label
    Friend WithEvents Timer_status_ausblenden As System.Windows.Forms.Timer
    Friend WithEvents xml_create_btn As System.Windows.Forms.Button
    Friend WithEvents xml_open_btn As System.Windows.Forms.Button
    Friend WithEvents TabControl0 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents InvoiceDate_lbl As System.Windows.Forms.Label
    Friend WithEvents InvoiceDate As System.Windows.Forms.TextBox
    Friend WithEvents InvoiceNumber_lbl As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Recipient_Email As System.Windows.Forms.TextBox
    Friend WithEvents Recipient_Contact As System.Windows.Forms.TextBox
    Friend WithEvents Recipient_Town As System.Windows.Forms.TextBox
    Friend WithEvents Recipient_ZIP As System.Windows.Forms.TextBox
    Friend WithEvents Recipient_CountryCode As System.Windows.Forms.TextBox
    Friend WithEvents Recipient_Street As System.Windows.Forms.TextBox
    Friend WithEvents Recipient_Name As System.Windows.Forms.TextBox
    Friend WithEvents Recipient_Salutation As System.Windows.Forms.TextBox
    Friend WithEvents FooterDescription As System.Windows.Forms.TextBox
    Friend WithEvents HeaderDescription As System.Windows.Forms.TextBox
    Friend WithEvents Detail_DataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents ID_eRechnung_cbo As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ID As System.Windows.Forms.TextBox
    Friend WithEvents Recipient_VATIdentificationNumber As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Delivery_Date As System.Windows.Forms.TextBox
    Friend WithEvents Order_Description As System.Windows.Forms.TextBox
    Friend WithEvents OrderID As System.Windows.Forms.TextBox
    Friend WithEvents Order_ReferenceDate As System.Windows.Forms.TextBox
    Friend WithEvents Invoice_GeneratingSystem As System.Windows.Forms.TextBox
    Friend WithEvents Invoice_Language As System.Windows.Forms.TextBox
    Friend WithEvents Invoice_Currency As System.Windows.Forms.TextBox
    Friend WithEvents Invoice_DocumentType As System.Windows.Forms.TextBox
    Friend WithEvents PaymentConditions_Comment As System.Windows.Forms.TextBox
    Friend WithEvents Discount_PaymentDate As System.Windows.Forms.TextBox
    Friend WithEvents Discount_Percentage As System.Windows.Forms.TextBox
    Friend WithEvents PaymentConditions_DueDate As System.Windows.Forms.TextBox
    Friend WithEvents TotalGrossAmount As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents BIC As System.Windows.Forms.TextBox
    Friend WithEvents IBAN As System.Windows.Forms.TextBox
    Friend WithEvents BankAccountOwner As System.Windows.Forms.TextBox
    Friend WithEvents InvoiceRecipientsBillerID As System.Windows.Forms.TextBox
    Friend WithEvents Biller_VATIdentificationNumber As System.Windows.Forms.TextBox
    Friend WithEvents Biller_Email As System.Windows.Forms.TextBox
    Friend WithEvents Biller_Contact As System.Windows.Forms.TextBox
    Friend WithEvents Biller_Town As System.Windows.Forms.TextBox
    Friend WithEvents Biller_ZIP As System.Windows.Forms.TextBox
    Friend WithEvents Biller_CountryCode As System.Windows.Forms.TextBox
    Friend WithEvents Biller_Street As System.Windows.Forms.TextBox
    Friend WithEvents Biller_Name As System.Windows.Forms.TextBox
    Friend WithEvents Biller_Salutation As System.Windows.Forms.TextBox
    Friend WithEvents InvoiceNumber As TextBox
    Friend WithEvents Invoice_IsDuplicate As CheckBox
    Friend WithEvents Delivery_ToDate As TextBox
    Friend WithEvents XML_Datei As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label3 As Label
End Class
