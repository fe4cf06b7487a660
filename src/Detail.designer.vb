<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Detail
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Detail))
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.FooterDescription = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Articlenumber = New System.Windows.Forms.TextBox()
        Me.ArticleNumberType_cbo = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Description = New System.Windows.Forms.TextBox()
        Me.Quantity_text = New System.Windows.Forms.Label()
        Me.Quantity = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Unit = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.UnitPrice = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.VATRate = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.LineItemAmount = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.OrderID = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.OrderPositionNumber = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.AdditionalInformation_SerialNumber = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.AdditionalInformation_ChargeNumber = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.AdditionalInformation_Boxes = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.AdditionalInformation_Weight = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.AdditionalInformation_Weight_Unit = New System.Windows.Forms.TextBox()
        Me.ID = New System.Windows.Forms.TextBox()
        Me.ID_eRechnung = New System.Windows.Forms.TextBox()
        Me.speichern_text = New System.Windows.Forms.Label()
        Me.HeaderDescription = New System.Windows.Forms.TextBox()
        Me.Delete_text = New System.Windows.Forms.Label()
        Me.Delete_btn = New System.Windows.Forms.Button()
        Me.Speichern_btn = New System.Windows.Forms.Button()
        Me.PositionNumber = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'Label53
        '
        Me.Label53.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.ForeColor = System.Drawing.Color.Gray
        Me.Label53.Location = New System.Drawing.Point(15, 18)
        Me.Label53.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(329, 16)
        Me.Label53.TabIndex = 23
        Me.Label53.Text = "Bemerkung vor dieser Position"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Gray
        Me.Label1.Location = New System.Drawing.Point(15, 333)
        Me.Label1.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(329, 16)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Bemerkung nach dieser Position"
        '
        'FooterDescription
        '
        Me.FooterDescription.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FooterDescription.ForeColor = System.Drawing.Color.Black
        Me.FooterDescription.Location = New System.Drawing.Point(15, 349)
        Me.FooterDescription.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.FooterDescription.Name = "FooterDescription"
        Me.FooterDescription.Size = New System.Drawing.Size(678, 23)
        Me.FooterDescription.TabIndex = 17
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Gray
        Me.Label8.Location = New System.Drawing.Point(15, 73)
        Me.Label8.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(211, 16)
        Me.Label8.TabIndex = 27
        Me.Label8.Text = "Artikelnummer"
        '
        'Articlenumber
        '
        Me.Articlenumber.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Articlenumber.ForeColor = System.Drawing.Color.Black
        Me.Articlenumber.Location = New System.Drawing.Point(15, 89)
        Me.Articlenumber.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.Articlenumber.Name = "Articlenumber"
        Me.Articlenumber.Size = New System.Drawing.Size(210, 21)
        Me.Articlenumber.TabIndex = 2
        '
        'ArticleNumberType_cbo
        '
        Me.ArticleNumberType_cbo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ArticleNumberType_cbo.ForeColor = System.Drawing.Color.Black
        Me.ArticleNumberType_cbo.FormattingEnabled = True
        Me.ArticleNumberType_cbo.Location = New System.Drawing.Point(260, 91)
        Me.ArticleNumberType_cbo.Name = "ArticleNumberType_cbo"
        Me.ArticleNumberType_cbo.Size = New System.Drawing.Size(432, 21)
        Me.ArticleNumberType_cbo.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Gray
        Me.Label2.Location = New System.Drawing.Point(258, 73)
        Me.Label2.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(211, 16)
        Me.Label2.TabIndex = 29
        Me.Label2.Text = "Typ (Artikelnummer)"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(15, 126)
        Me.Label3.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(678, 16)
        Me.Label3.TabIndex = 31
        Me.Label3.Text = "Bezeichnung"
        '
        'Description
        '
        Me.Description.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Description.ForeColor = System.Drawing.Color.Black
        Me.Description.Location = New System.Drawing.Point(15, 142)
        Me.Description.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.Description.Name = "Description"
        Me.Description.Size = New System.Drawing.Size(677, 23)
        Me.Description.TabIndex = 4
        '
        'Quantity_text
        '
        Me.Quantity_text.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Quantity_text.ForeColor = System.Drawing.Color.Black
        Me.Quantity_text.Location = New System.Drawing.Point(15, 181)
        Me.Quantity_text.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Quantity_text.Name = "Quantity_text"
        Me.Quantity_text.Size = New System.Drawing.Size(75, 16)
        Me.Quantity_text.TabIndex = 33
        Me.Quantity_text.Text = "Anzahl"
        Me.Quantity_text.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Quantity
        '
        Me.Quantity.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Quantity.ForeColor = System.Drawing.Color.Black
        Me.Quantity.Location = New System.Drawing.Point(15, 197)
        Me.Quantity.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.Quantity.Name = "Quantity"
        Me.Quantity.Size = New System.Drawing.Size(75, 23)
        Me.Quantity.TabIndex = 5
        Me.Quantity.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(100, 181)
        Me.Label4.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(89, 16)
        Me.Label4.TabIndex = 35
        Me.Label4.Text = "Art"
        '
        'Unit
        '
        Me.Unit.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Unit.ForeColor = System.Drawing.Color.Black
        Me.Unit.Location = New System.Drawing.Point(100, 197)
        Me.Unit.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.Unit.Name = "Unit"
        Me.Unit.Size = New System.Drawing.Size(88, 21)
        Me.Unit.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(429, 181)
        Me.Label5.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(89, 16)
        Me.Label5.TabIndex = 37
        Me.Label5.Text = "Einzelpreis"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'UnitPrice
        '
        Me.UnitPrice.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UnitPrice.ForeColor = System.Drawing.Color.Black
        Me.UnitPrice.Location = New System.Drawing.Point(429, 197)
        Me.UnitPrice.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.UnitPrice.Name = "UnitPrice"
        Me.UnitPrice.Size = New System.Drawing.Size(88, 23)
        Me.UnitPrice.TabIndex = 7
        Me.UnitPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(527, 181)
        Me.Label6.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(66, 16)
        Me.Label6.TabIndex = 39
        Me.Label6.Text = "UST %"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'VATRate
        '
        Me.VATRate.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VATRate.ForeColor = System.Drawing.Color.Black
        Me.VATRate.Location = New System.Drawing.Point(527, 197)
        Me.VATRate.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.VATRate.Name = "VATRate"
        Me.VATRate.Size = New System.Drawing.Size(66, 23)
        Me.VATRate.TabIndex = 8
        Me.VATRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(603, 181)
        Me.Label7.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(89, 16)
        Me.Label7.TabIndex = 41
        Me.Label7.Text = "Gesamtpreis"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LineItemAmount
        '
        Me.LineItemAmount.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LineItemAmount.ForeColor = System.Drawing.Color.Black
        Me.LineItemAmount.Location = New System.Drawing.Point(603, 197)
        Me.LineItemAmount.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.LineItemAmount.Name = "LineItemAmount"
        Me.LineItemAmount.Size = New System.Drawing.Size(88, 23)
        Me.LineItemAmount.TabIndex = 9
        Me.LineItemAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Gray
        Me.Label9.Location = New System.Drawing.Point(15, 239)
        Me.Label9.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(131, 16)
        Me.Label9.TabIndex = 43
        Me.Label9.Text = "Bestellung"
        '
        'OrderID
        '
        Me.OrderID.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OrderID.ForeColor = System.Drawing.Color.Black
        Me.OrderID.Location = New System.Drawing.Point(15, 255)
        Me.OrderID.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.OrderID.Name = "OrderID"
        Me.OrderID.Size = New System.Drawing.Size(601, 21)
        Me.OrderID.TabIndex = 10
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Gray
        Me.Label10.Location = New System.Drawing.Point(626, 239)
        Me.Label10.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(66, 16)
        Me.Label10.TabIndex = 45
        Me.Label10.Text = "Pos."
        '
        'OrderPositionNumber
        '
        Me.OrderPositionNumber.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OrderPositionNumber.ForeColor = System.Drawing.Color.Black
        Me.OrderPositionNumber.Location = New System.Drawing.Point(626, 255)
        Me.OrderPositionNumber.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.OrderPositionNumber.Name = "OrderPositionNumber"
        Me.OrderPositionNumber.Size = New System.Drawing.Size(66, 21)
        Me.OrderPositionNumber.TabIndex = 11
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Gray
        Me.Label11.Location = New System.Drawing.Point(15, 282)
        Me.Label11.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(131, 16)
        Me.Label11.TabIndex = 47
        Me.Label11.Text = "Seriennummer"
        '
        'AdditionalInformation_SerialNumber
        '
        Me.AdditionalInformation_SerialNumber.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AdditionalInformation_SerialNumber.ForeColor = System.Drawing.Color.Black
        Me.AdditionalInformation_SerialNumber.Location = New System.Drawing.Point(15, 298)
        Me.AdditionalInformation_SerialNumber.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.AdditionalInformation_SerialNumber.Name = "AdditionalInformation_SerialNumber"
        Me.AdditionalInformation_SerialNumber.Size = New System.Drawing.Size(183, 21)
        Me.AdditionalInformation_SerialNumber.TabIndex = 12
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Gray
        Me.Label12.Location = New System.Drawing.Point(208, 282)
        Me.Label12.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(211, 16)
        Me.Label12.TabIndex = 49
        Me.Label12.Text = "Chargenumber"
        '
        'AdditionalInformation_ChargeNumber
        '
        Me.AdditionalInformation_ChargeNumber.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AdditionalInformation_ChargeNumber.ForeColor = System.Drawing.Color.Black
        Me.AdditionalInformation_ChargeNumber.Location = New System.Drawing.Point(208, 298)
        Me.AdditionalInformation_ChargeNumber.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.AdditionalInformation_ChargeNumber.Name = "AdditionalInformation_ChargeNumber"
        Me.AdditionalInformation_ChargeNumber.Size = New System.Drawing.Size(210, 21)
        Me.AdditionalInformation_ChargeNumber.TabIndex = 13
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Gray
        Me.Label13.Location = New System.Drawing.Point(428, 282)
        Me.Label13.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(66, 16)
        Me.Label13.TabIndex = 51
        Me.Label13.Text = "Boxes"
        '
        'AdditionalInformation_Boxes
        '
        Me.AdditionalInformation_Boxes.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AdditionalInformation_Boxes.ForeColor = System.Drawing.Color.Black
        Me.AdditionalInformation_Boxes.Location = New System.Drawing.Point(428, 298)
        Me.AdditionalInformation_Boxes.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.AdditionalInformation_Boxes.Name = "AdditionalInformation_Boxes"
        Me.AdditionalInformation_Boxes.Size = New System.Drawing.Size(66, 21)
        Me.AdditionalInformation_Boxes.TabIndex = 14
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Gray
        Me.Label14.Location = New System.Drawing.Point(504, 282)
        Me.Label14.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(66, 16)
        Me.Label14.TabIndex = 53
        Me.Label14.Text = "Gewicht"
        '
        'AdditionalInformation_Weight
        '
        Me.AdditionalInformation_Weight.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AdditionalInformation_Weight.ForeColor = System.Drawing.Color.Black
        Me.AdditionalInformation_Weight.Location = New System.Drawing.Point(504, 298)
        Me.AdditionalInformation_Weight.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.AdditionalInformation_Weight.Name = "AdditionalInformation_Weight"
        Me.AdditionalInformation_Weight.Size = New System.Drawing.Size(66, 21)
        Me.AdditionalInformation_Weight.TabIndex = 15
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Gray
        Me.Label15.Location = New System.Drawing.Point(580, 282)
        Me.Label15.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(115, 16)
        Me.Label15.TabIndex = 55
        Me.Label15.Text = "Einheit (Gewicht)"
        '
        'AdditionalInformation_Weight_Unit
        '
        Me.AdditionalInformation_Weight_Unit.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AdditionalInformation_Weight_Unit.ForeColor = System.Drawing.Color.Black
        Me.AdditionalInformation_Weight_Unit.Location = New System.Drawing.Point(580, 298)
        Me.AdditionalInformation_Weight_Unit.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.AdditionalInformation_Weight_Unit.Name = "AdditionalInformation_Weight_Unit"
        Me.AdditionalInformation_Weight_Unit.Size = New System.Drawing.Size(115, 21)
        Me.AdditionalInformation_Weight_Unit.TabIndex = 16
        '
        'ID
        '
        Me.ID.Location = New System.Drawing.Point(586, 5)
        Me.ID.Name = "ID"
        Me.ID.Size = New System.Drawing.Size(30, 21)
        Me.ID.TabIndex = 56
        Me.ID.Visible = False
        '
        'ID_eRechnung
        '
        Me.ID_eRechnung.Location = New System.Drawing.Point(623, 5)
        Me.ID_eRechnung.Name = "ID_eRechnung"
        Me.ID_eRechnung.Size = New System.Drawing.Size(30, 21)
        Me.ID_eRechnung.TabIndex = 57
        Me.ID_eRechnung.Visible = False
        '
        'speichern_text
        '
        Me.speichern_text.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.speichern_text.Location = New System.Drawing.Point(96, 424)
        Me.speichern_text.Name = "speichern_text"
        Me.speichern_text.Size = New System.Drawing.Size(293, 16)
        Me.speichern_text.TabIndex = 59
        Me.speichern_text.Text = "Position speichern"
        Me.speichern_text.Visible = False
        '
        'HeaderDescription
        '
        Me.HeaderDescription.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeaderDescription.Location = New System.Drawing.Point(17, 32)
        Me.HeaderDescription.Name = "HeaderDescription"
        Me.HeaderDescription.Size = New System.Drawing.Size(675, 23)
        Me.HeaderDescription.TabIndex = 1
        '
        'Delete_text
        '
        Me.Delete_text.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Delete_text.Location = New System.Drawing.Point(482, 426)
        Me.Delete_text.Name = "Delete_text"
        Me.Delete_text.Size = New System.Drawing.Size(171, 16)
        Me.Delete_text.TabIndex = 61
        Me.Delete_text.Text = "Position löschen"
        Me.Delete_text.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Delete_text.Visible = False
        '
        'Delete_btn
        '
        Me.Delete_btn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Delete_btn.Image = My.Resources.Resources.delete2
        Me.Delete_btn.Location = New System.Drawing.Point(653, 411)
        Me.Delete_btn.Name = "Delete_btn"
        Me.Delete_btn.Size = New System.Drawing.Size(40, 32)
        Me.Delete_btn.TabIndex = 60
        Me.Delete_btn.UseVisualStyleBackColor = True
        Me.Delete_btn.Visible = False
        '
        'Speichern_btn
        '
        Me.Speichern_btn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Speichern_btn.Image = My.Resources.Resources.disk_blue
        Me.Speichern_btn.Location = New System.Drawing.Point(18, 399)
        Me.Speichern_btn.Name = "Speichern_btn"
        Me.Speichern_btn.Size = New System.Drawing.Size(72, 44)
        Me.Speichern_btn.TabIndex = 18
        Me.Speichern_btn.UseVisualStyleBackColor = True
        Me.Speichern_btn.Visible = False
        '
        'PositionNumber
        '
        Me.PositionNumber.Location = New System.Drawing.Point(540, 5)
        Me.PositionNumber.Name = "PositionNumber"
        Me.PositionNumber.Size = New System.Drawing.Size(30, 21)
        Me.PositionNumber.TabIndex = 62
        Me.PositionNumber.Visible = False
        '
        'Detail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(709, 452)
        Me.Controls.Add(Me.PositionNumber)
        Me.Controls.Add(Me.Delete_text)
        Me.Controls.Add(Me.Delete_btn)
        Me.Controls.Add(Me.HeaderDescription)
        Me.Controls.Add(Me.speichern_text)
        Me.Controls.Add(Me.Speichern_btn)
        Me.Controls.Add(Me.ID_eRechnung)
        Me.Controls.Add(Me.ID)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.AdditionalInformation_Weight_Unit)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.AdditionalInformation_Weight)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.AdditionalInformation_Boxes)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.AdditionalInformation_ChargeNumber)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.AdditionalInformation_SerialNumber)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.OrderPositionNumber)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.OrderID)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.LineItemAmount)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.VATRate)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.UnitPrice)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Unit)
        Me.Controls.Add(Me.Quantity_text)
        Me.Controls.Add(Me.Quantity)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Description)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ArticleNumberType_cbo)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Articlenumber)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.FooterDescription)
        Me.Controls.Add(Me.Label53)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Detail"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Detail"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label53 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents FooterDescription As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents Articlenumber As TextBox
    Friend WithEvents ArticleNumberType_cbo As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Description As TextBox
    Friend WithEvents Quantity_text As Label
    Friend WithEvents Quantity As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Unit As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents UnitPrice As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents VATRate As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents LineItemAmount As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents OrderID As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents OrderPositionNumber As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents AdditionalInformation_SerialNumber As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents AdditionalInformation_ChargeNumber As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents AdditionalInformation_Boxes As TextBox
    Friend WithEvents Label14 As Label
    Friend WithEvents AdditionalInformation_Weight As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents AdditionalInformation_Weight_Unit As TextBox
    Friend WithEvents ID As TextBox
    Friend WithEvents ID_eRechnung As TextBox
    Friend WithEvents Speichern_btn As Button
    Friend WithEvents speichern_text As Label
    Friend WithEvents HeaderDescription As TextBox
    Friend WithEvents Delete_btn As Button
    Friend WithEvents Delete_text As Label
    Friend WithEvents PositionNumber As TextBox
End Class
