<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class eRechnung_neu
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(eRechnung_neu))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Recipient_Town = New System.Windows.Forms.TextBox()
        Me.Recipient_ZIP = New System.Windows.Forms.TextBox()
        Me.Recipient_CountryCode = New System.Windows.Forms.TextBox()
        Me.Recipient_Street = New System.Windows.Forms.TextBox()
        Me.Recipient_Name = New System.Windows.Forms.TextBox()
        Me.Recipient_Salutation = New System.Windows.Forms.TextBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.InvoiceDate = New System.Windows.Forms.DateTimePicker()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.OrderID = New System.Windows.Forms.TextBox()
        Me.InvoiceDate_lbl = New System.Windows.Forms.Label()
        Me.InvoiceNumber_lbl = New System.Windows.Forms.Label()
        Me.InvoiceNumber = New System.Windows.Forms.TextBox()
        Me.Speichern_btn = New System.Windows.Forms.Button()
        Me.Abrechen_btn = New System.Windows.Forms.Button()
        Me.copy_chb = New System.Windows.Forms.CheckBox()
        Me.copy_detail_chb = New System.Windows.Forms.CheckBox()
        Me.ID_copy = New System.Windows.Forms.TextBox()
        Me.Status = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Recipient_Town)
        Me.GroupBox1.Controls.Add(Me.Recipient_ZIP)
        Me.GroupBox1.Controls.Add(Me.Recipient_CountryCode)
        Me.GroupBox1.Controls.Add(Me.Recipient_Street)
        Me.GroupBox1.Controls.Add(Me.Recipient_Name)
        Me.GroupBox1.Controls.Add(Me.Recipient_Salutation)
        Me.GroupBox1.ForeColor = System.Drawing.Color.RoyalBlue
        Me.GroupBox1.Location = New System.Drawing.Point(12, 113)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(591, 136)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Rechnungsempfänger"
        '
        'Recipient_Town
        '
        Me.Recipient_Town.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Recipient_Town.Location = New System.Drawing.Point(194, 89)
        Me.Recipient_Town.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.Recipient_Town.Name = "Recipient_Town"
        Me.Recipient_Town.Size = New System.Drawing.Size(378, 23)
        Me.Recipient_Town.TabIndex = 9
        '
        'Recipient_ZIP
        '
        Me.Recipient_ZIP.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Recipient_ZIP.Location = New System.Drawing.Point(103, 89)
        Me.Recipient_ZIP.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.Recipient_ZIP.Name = "Recipient_ZIP"
        Me.Recipient_ZIP.Size = New System.Drawing.Size(79, 23)
        Me.Recipient_ZIP.TabIndex = 8
        '
        'Recipient_CountryCode
        '
        Me.Recipient_CountryCode.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Recipient_CountryCode.Location = New System.Drawing.Point(10, 89)
        Me.Recipient_CountryCode.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.Recipient_CountryCode.Name = "Recipient_CountryCode"
        Me.Recipient_CountryCode.ReadOnly = True
        Me.Recipient_CountryCode.Size = New System.Drawing.Size(79, 23)
        Me.Recipient_CountryCode.TabIndex = 9
        Me.Recipient_CountryCode.TabStop = False
        Me.Recipient_CountryCode.Text = "AT"
        '
        'Recipient_Street
        '
        Me.Recipient_Street.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Recipient_Street.Location = New System.Drawing.Point(10, 56)
        Me.Recipient_Street.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.Recipient_Street.Name = "Recipient_Street"
        Me.Recipient_Street.Size = New System.Drawing.Size(562, 23)
        Me.Recipient_Street.TabIndex = 7
        '
        'Recipient_Name
        '
        Me.Recipient_Name.BackColor = System.Drawing.Color.White
        Me.Recipient_Name.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Recipient_Name.Location = New System.Drawing.Point(117, 25)
        Me.Recipient_Name.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.Recipient_Name.Name = "Recipient_Name"
        Me.Recipient_Name.Size = New System.Drawing.Size(455, 23)
        Me.Recipient_Name.TabIndex = 6
        '
        'Recipient_Salutation
        '
        Me.Recipient_Salutation.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Recipient_Salutation.Location = New System.Drawing.Point(9, 25)
        Me.Recipient_Salutation.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.Recipient_Salutation.Name = "Recipient_Salutation"
        Me.Recipient_Salutation.Size = New System.Drawing.Size(97, 23)
        Me.Recipient_Salutation.TabIndex = 5
        Me.Recipient_Salutation.TabStop = False
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.InvoiceDate)
        Me.GroupBox6.Controls.Add(Me.Label8)
        Me.GroupBox6.Controls.Add(Me.OrderID)
        Me.GroupBox6.Controls.Add(Me.InvoiceDate_lbl)
        Me.GroupBox6.Controls.Add(Me.InvoiceNumber_lbl)
        Me.GroupBox6.Controls.Add(Me.InvoiceNumber)
        Me.GroupBox6.ForeColor = System.Drawing.Color.RoyalBlue
        Me.GroupBox6.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(591, 85)
        Me.GroupBox6.TabIndex = 0
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Rechnung"
        '
        'InvoiceDate
        '
        Me.InvoiceDate.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InvoiceDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.InvoiceDate.Location = New System.Drawing.Point(194, 41)
        Me.InvoiceDate.MaxDate = New Date(2100, 12, 31, 0, 0, 0, 0)
        Me.InvoiceDate.MinDate = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.InvoiceDate.Name = "InvoiceDate"
        Me.InvoiceDate.Size = New System.Drawing.Size(127, 23)
        Me.InvoiceDate.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Gray
        Me.Label8.Location = New System.Drawing.Point(334, 23)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(128, 16)
        Me.Label8.TabIndex = 41
        Me.Label8.Text = "Auftragsreferenz"
        '
        'OrderID
        '
        Me.OrderID.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OrderID.ForeColor = System.Drawing.Color.Red
        Me.OrderID.Location = New System.Drawing.Point(334, 39)
        Me.OrderID.Margin = New System.Windows.Forms.Padding(4)
        Me.OrderID.Name = "OrderID"
        Me.OrderID.Size = New System.Drawing.Size(239, 23)
        Me.OrderID.TabIndex = 3
        '
        'InvoiceDate_lbl
        '
        Me.InvoiceDate_lbl.AutoSize = True
        Me.InvoiceDate_lbl.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InvoiceDate_lbl.ForeColor = System.Drawing.Color.Gray
        Me.InvoiceDate_lbl.Location = New System.Drawing.Point(193, 23)
        Me.InvoiceDate_lbl.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.InvoiceDate_lbl.Name = "InvoiceDate_lbl"
        Me.InvoiceDate_lbl.Size = New System.Drawing.Size(38, 12)
        Me.InvoiceDate_lbl.TabIndex = 3
        Me.InvoiceDate_lbl.Text = "Datum"
        '
        'InvoiceNumber_lbl
        '
        Me.InvoiceNumber_lbl.AutoSize = True
        Me.InvoiceNumber_lbl.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InvoiceNumber_lbl.ForeColor = System.Drawing.Color.Gray
        Me.InvoiceNumber_lbl.Location = New System.Drawing.Point(8, 23)
        Me.InvoiceNumber_lbl.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.InvoiceNumber_lbl.Name = "InvoiceNumber_lbl"
        Me.InvoiceNumber_lbl.Size = New System.Drawing.Size(100, 12)
        Me.InvoiceNumber_lbl.TabIndex = 1
        Me.InvoiceNumber_lbl.Text = "Rechnungsnummer"
        '
        'InvoiceNumber
        '
        Me.InvoiceNumber.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InvoiceNumber.ForeColor = System.Drawing.Color.Black
        Me.InvoiceNumber.Location = New System.Drawing.Point(8, 39)
        Me.InvoiceNumber.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.InvoiceNumber.Name = "InvoiceNumber"
        Me.InvoiceNumber.Size = New System.Drawing.Size(172, 23)
        Me.InvoiceNumber.TabIndex = 1
        '
        'Speichern_btn
        '
        Me.Speichern_btn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Speichern_btn.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Speichern_btn.Location = New System.Drawing.Point(125, 364)
        Me.Speichern_btn.Name = "Speichern_btn"
        Me.Speichern_btn.Size = New System.Drawing.Size(143, 34)
        Me.Speichern_btn.TabIndex = 12
        Me.Speichern_btn.Text = "Erstellen"
        Me.Speichern_btn.UseVisualStyleBackColor = True
        '
        'Abrechen_btn
        '
        Me.Abrechen_btn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Abrechen_btn.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Abrechen_btn.Location = New System.Drawing.Point(346, 364)
        Me.Abrechen_btn.Name = "Abrechen_btn"
        Me.Abrechen_btn.Size = New System.Drawing.Size(143, 34)
        Me.Abrechen_btn.TabIndex = 13
        Me.Abrechen_btn.Text = "Abbrechen"
        Me.Abrechen_btn.UseVisualStyleBackColor = True
        '
        'copy_chb
        '
        Me.copy_chb.AutoSize = True
        Me.copy_chb.Checked = True
        Me.copy_chb.CheckState = System.Windows.Forms.CheckState.Checked
        Me.copy_chb.Cursor = System.Windows.Forms.Cursors.Hand
        Me.copy_chb.Location = New System.Drawing.Point(15, 261)
        Me.copy_chb.Name = "copy_chb"
        Me.copy_chb.Size = New System.Drawing.Size(197, 17)
        Me.copy_chb.TabIndex = 10
        Me.copy_chb.Text = "Kopie der aktuellen Rechnung"
        Me.copy_chb.UseVisualStyleBackColor = True
        '
        'copy_detail_chb
        '
        Me.copy_detail_chb.AutoSize = True
        Me.copy_detail_chb.Cursor = System.Windows.Forms.Cursors.Hand
        Me.copy_detail_chb.Enabled = False
        Me.copy_detail_chb.Location = New System.Drawing.Point(15, 284)
        Me.copy_detail_chb.Name = "copy_detail_chb"
        Me.copy_detail_chb.Size = New System.Drawing.Size(160, 17)
        Me.copy_detail_chb.TabIndex = 11
        Me.copy_detail_chb.Text = "Positionen übernehmen"
        Me.copy_detail_chb.UseVisualStyleBackColor = True
        '
        'ID_copy
        '
        Me.ID_copy.Location = New System.Drawing.Point(12, 372)
        Me.ID_copy.Name = "ID_copy"
        Me.ID_copy.Size = New System.Drawing.Size(20, 21)
        Me.ID_copy.TabIndex = 30
        Me.ID_copy.Visible = False
        '
        'Status
        '
        Me.Status.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Status.ForeColor = System.Drawing.Color.Red
        Me.Status.Location = New System.Drawing.Point(12, 304)
        Me.Status.Name = "Status"
        Me.Status.Size = New System.Drawing.Size(590, 44)
        Me.Status.TabIndex = 31
        '
        'eRechnung_neu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(618, 410)
        Me.Controls.Add(Me.Status)
        Me.Controls.Add(Me.ID_copy)
        Me.Controls.Add(Me.copy_detail_chb)
        Me.Controls.Add(Me.copy_chb)
        Me.Controls.Add(Me.Abrechen_btn)
        Me.Controls.Add(Me.Speichern_btn)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "eRechnung_neu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "eRechnung_neu"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Recipient_Town As TextBox
    Friend WithEvents Recipient_ZIP As TextBox
    Friend WithEvents Recipient_CountryCode As TextBox
    Friend WithEvents Recipient_Street As TextBox
    Friend WithEvents Recipient_Name As TextBox
    Friend WithEvents Recipient_Salutation As TextBox
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents InvoiceDate_lbl As Label
    Friend WithEvents InvoiceNumber_lbl As Label
    Friend WithEvents InvoiceNumber As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents OrderID As TextBox
    Friend WithEvents Speichern_btn As Button
    Friend WithEvents Abrechen_btn As Button
    Friend WithEvents copy_chb As CheckBox
    Friend WithEvents copy_detail_chb As CheckBox
    Friend WithEvents ID_copy As TextBox
    Friend WithEvents Status As Label
    Friend WithEvents InvoiceDate As DateTimePicker
End Class
