<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BarcodesDrucken
    Inherits IntraSell_Net_Base.AbstractForm

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.dgvPositionen = New System.Windows.Forms.DataGridView
        Me.ArtNrDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.EANDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.BezeichnungDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.HerstellerDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Barcode = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Stk = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Drucken = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.ArtikelChargenBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DsArtikelBarcodes = New IntraSell_Net_Reports.dsArtikelBarcodes
        Me.ButtonDrucken = New System.Windows.Forms.Button
        Me.ButtonDruckenEineZeile = New System.Windows.Forms.Button
        Me.ButtonBarcodesÜbernehmen = New System.Windows.Forms.Button
        Me.cbPrinterName = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkVorschau = New System.Windows.Forms.CheckBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cbVorlage = New System.Windows.Forms.ComboBox
        Me.chkSchliessenNachDrucken = New System.Windows.Forms.CheckBox
        Me.lblVorgangTypNr = New System.Windows.Forms.Label
        CType(Me.dgvPositionen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ArtikelChargenBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsArtikelBarcodes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ButtonSchliessen
        '
        Me.ButtonSchliessen.Location = New System.Drawing.Point(944, 380)
        '
        'dgvPositionen
        '
        Me.dgvPositionen.AllowUserToAddRows = False
        Me.dgvPositionen.AllowUserToDeleteRows = False
        Me.dgvPositionen.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvPositionen.AutoGenerateColumns = False
        Me.dgvPositionen.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPositionen.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ArtNrDataGridViewTextBoxColumn, Me.EANDataGridViewTextBoxColumn, Me.BezeichnungDataGridViewTextBoxColumn, Me.HerstellerDataGridViewTextBoxColumn, Me.Barcode, Me.Stk, Me.Drucken})
        Me.dgvPositionen.DataSource = Me.ArtikelChargenBindingSource
        Me.dgvPositionen.Location = New System.Drawing.Point(12, 56)
        Me.dgvPositionen.Name = "dgvPositionen"
        Me.dgvPositionen.Size = New System.Drawing.Size(996, 309)
        Me.dgvPositionen.TabIndex = 95
        '
        'ArtNrDataGridViewTextBoxColumn
        '
        Me.ArtNrDataGridViewTextBoxColumn.DataPropertyName = "ArtNr"
        Me.ArtNrDataGridViewTextBoxColumn.FillWeight = 50.0!
        Me.ArtNrDataGridViewTextBoxColumn.HeaderText = "ArtNr"
        Me.ArtNrDataGridViewTextBoxColumn.Name = "ArtNrDataGridViewTextBoxColumn"
        Me.ArtNrDataGridViewTextBoxColumn.Width = 75
        '
        'EANDataGridViewTextBoxColumn
        '
        Me.EANDataGridViewTextBoxColumn.DataPropertyName = "EAN"
        Me.EANDataGridViewTextBoxColumn.FillWeight = 50.0!
        Me.EANDataGridViewTextBoxColumn.HeaderText = "EAN"
        Me.EANDataGridViewTextBoxColumn.Name = "EANDataGridViewTextBoxColumn"
        '
        'BezeichnungDataGridViewTextBoxColumn
        '
        Me.BezeichnungDataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.BezeichnungDataGridViewTextBoxColumn.DataPropertyName = "Bezeichnung"
        Me.BezeichnungDataGridViewTextBoxColumn.HeaderText = "Bezeichnung"
        Me.BezeichnungDataGridViewTextBoxColumn.Name = "BezeichnungDataGridViewTextBoxColumn"
        '
        'HerstellerDataGridViewTextBoxColumn
        '
        Me.HerstellerDataGridViewTextBoxColumn.DataPropertyName = "Hersteller"
        Me.HerstellerDataGridViewTextBoxColumn.HeaderText = "Hersteller"
        Me.HerstellerDataGridViewTextBoxColumn.Name = "HerstellerDataGridViewTextBoxColumn"
        '
        'Barcode
        '
        Me.Barcode.DataPropertyName = "Barcode"
        Me.Barcode.HeaderText = "Barcode"
        Me.Barcode.Name = "Barcode"
        '
        'Stk
        '
        Me.Stk.DataPropertyName = "Stk"
        Me.Stk.HeaderText = "Stk"
        Me.Stk.Name = "Stk"
        '
        'Drucken
        '
        Me.Drucken.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Drucken.DataPropertyName = "Drucken"
        Me.Drucken.HeaderText = "Drucken"
        Me.Drucken.Name = "Drucken"
        Me.Drucken.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Drucken.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Drucken.Width = 73
        '
        'ArtikelChargenBindingSource
        '
        Me.ArtikelChargenBindingSource.DataMember = "ArtikelChargen"
        Me.ArtikelChargenBindingSource.DataSource = Me.DsArtikelBarcodes
        '
        'DsArtikelBarcodes
        '
        Me.DsArtikelBarcodes.DataSetName = "dsArtikelBarcodes"
        Me.DsArtikelBarcodes.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ButtonDrucken
        '
        Me.ButtonDrucken.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonDrucken.Image = Global.IntraSell_Net_Reports.My.Resources.Resources.print_32x32
        Me.ButtonDrucken.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonDrucken.Location = New System.Drawing.Point(731, 380)
        Me.ButtonDrucken.Name = "ButtonDrucken"
        Me.ButtonDrucken.Size = New System.Drawing.Size(207, 64)
        Me.ButtonDrucken.TabIndex = 96
        Me.ButtonDrucken.Text = "Barcodes Drucken"
        Me.ButtonDrucken.UseVisualStyleBackColor = True
        '
        'ButtonDruckenEineZeile
        '
        Me.ButtonDruckenEineZeile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonDruckenEineZeile.Image = Global.IntraSell_Net_Reports.My.Resources.Resources.print_32x32
        Me.ButtonDruckenEineZeile.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonDruckenEineZeile.Location = New System.Drawing.Point(518, 380)
        Me.ButtonDruckenEineZeile.Name = "ButtonDruckenEineZeile"
        Me.ButtonDruckenEineZeile.Size = New System.Drawing.Size(207, 64)
        Me.ButtonDruckenEineZeile.TabIndex = 97
        Me.ButtonDruckenEineZeile.Text = "1 Barcode Drucken"
        Me.ButtonDruckenEineZeile.UseVisualStyleBackColor = True
        '
        'ButtonBarcodesÜbernehmen
        '
        Me.ButtonBarcodesÜbernehmen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonBarcodesÜbernehmen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonBarcodesÜbernehmen.Location = New System.Drawing.Point(305, 380)
        Me.ButtonBarcodesÜbernehmen.Name = "ButtonBarcodesÜbernehmen"
        Me.ButtonBarcodesÜbernehmen.Size = New System.Drawing.Size(207, 64)
        Me.ButtonBarcodesÜbernehmen.TabIndex = 98
        Me.ButtonBarcodesÜbernehmen.Text = "Barcodes speichern"
        Me.ButtonBarcodesÜbernehmen.UseVisualStyleBackColor = True
        '
        'cbPrinterName
        '
        Me.cbPrinterName.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbPrinterName.FormattingEnabled = True
        Me.cbPrinterName.Items.AddRange(New Object() {"Microsoft Print to PDF", "Windows Drucker Name hier eintippen"})
        Me.cbPrinterName.Location = New System.Drawing.Point(66, 377)
        Me.cbPrinterName.Name = "cbPrinterName"
        Me.cbPrinterName.Size = New System.Drawing.Size(186, 21)
        Me.cbPrinterName.TabIndex = 99
        Me.cbPrinterName.Text = "Microsoft Print to PDF"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 380)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 13)
        Me.Label1.TabIndex = 100
        Me.Label1.Text = "Drucker:"
        '
        'chkVorschau
        '
        Me.chkVorschau.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkVorschau.AutoSize = True
        Me.chkVorschau.Location = New System.Drawing.Point(66, 404)
        Me.chkVorschau.Name = "chkVorschau"
        Me.chkVorschau.Size = New System.Drawing.Size(99, 17)
        Me.chkVorschau.TabIndex = 102
        Me.chkVorschau.Text = "zeige Vorschau"
        Me.chkVorschau.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 426)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 13)
        Me.Label2.TabIndex = 104
        Me.Label2.Text = "Vorlage:"
        '
        'cbVorlage
        '
        Me.cbVorlage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbVorlage.FormattingEnabled = True
        Me.cbVorlage.Items.AddRange(New Object() {"ArtikelChargenNr_57x19.rdlc", "ArtikelEtikette.rdlc", "ArtikelPreis.rdlc", "ArtikelPreis40x25.rdlc", "ArtikelPreis80x50.rdlc"})
        Me.cbVorlage.Location = New System.Drawing.Point(66, 423)
        Me.cbVorlage.Name = "cbVorlage"
        Me.cbVorlage.Size = New System.Drawing.Size(186, 21)
        Me.cbVorlage.TabIndex = 103
        Me.cbVorlage.Text = "ArtikelChargenNr_57x19.rdlc"
        '
        'chkSchliessenNachDrucken
        '
        Me.chkSchliessenNachDrucken.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkSchliessenNachDrucken.AutoSize = True
        Me.chkSchliessenNachDrucken.Location = New System.Drawing.Point(153, 405)
        Me.chkSchliessenNachDrucken.Name = "chkSchliessenNachDrucken"
        Me.chkSchliessenNachDrucken.Size = New System.Drawing.Size(146, 17)
        Me.chkSchliessenNachDrucken.TabIndex = 105
        Me.chkSchliessenNachDrucken.Text = "nach Drucken schliessen"
        Me.chkSchliessenNachDrucken.UseVisualStyleBackColor = True
        '
        'lblVorgangTypNr
        '
        Me.lblVorgangTypNr.AutoSize = True
        Me.lblVorgangTypNr.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVorgangTypNr.Location = New System.Drawing.Point(15, 30)
        Me.lblVorgangTypNr.Name = "lblVorgangTypNr"
        Me.lblVorgangTypNr.Size = New System.Drawing.Size(104, 20)
        Me.lblVorgangTypNr.TabIndex = 106
        Me.lblVorgangTypNr.Text = "TYP-Nummer"
        '
        'BarcodesDrucken
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1017, 450)
        Me.Controls.Add(Me.lblVorgangTypNr)
        Me.Controls.Add(Me.chkSchliessenNachDrucken)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cbVorlage)
        Me.Controls.Add(Me.chkVorschau)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cbPrinterName)
        Me.Controls.Add(Me.ButtonBarcodesÜbernehmen)
        Me.Controls.Add(Me.ButtonDruckenEineZeile)
        Me.Controls.Add(Me.ButtonDrucken)
        Me.Controls.Add(Me.dgvPositionen)
        Me.Name = "BarcodesDrucken"
        Me.Text = "Barcodes Drucken für einen Vorgang"
        Me.Controls.SetChildIndex(Me.ButtonSchliessen, 0)
        Me.Controls.SetChildIndex(Me.dgvPositionen, 0)
        Me.Controls.SetChildIndex(Me.ButtonDrucken, 0)
        Me.Controls.SetChildIndex(Me.ButtonDruckenEineZeile, 0)
        Me.Controls.SetChildIndex(Me.ButtonBarcodesÜbernehmen, 0)
        Me.Controls.SetChildIndex(Me.cbPrinterName, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.chkVorschau, 0)
        Me.Controls.SetChildIndex(Me.cbVorlage, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.chkSchliessenNachDrucken, 0)
        Me.Controls.SetChildIndex(Me.lblVorgangTypNr, 0)
        CType(Me.dgvPositionen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ArtikelChargenBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsArtikelBarcodes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ChargennrDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ArtikelChargenBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents DsArtikelBarcodes As IntraSell_Net_Reports.dsArtikelBarcodes
    Friend WithEvents ButtonDrucken As System.Windows.Forms.Button
    Friend WithEvents ButtonDruckenEineZeile As System.Windows.Forms.Button
    Friend WithEvents ButtonBarcodesÜbernehmen As System.Windows.Forms.Button
    Friend WithEvents ArtNrDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EANDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BezeichnungDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HerstellerDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Barcode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Stk As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Drucken As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents cbPrinterName As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkVorschau As System.Windows.Forms.CheckBox
    Public WithEvents dgvPositionen As System.Windows.Forms.DataGridView
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbVorlage As System.Windows.Forms.ComboBox
    Friend WithEvents chkSchliessenNachDrucken As System.Windows.Forms.CheckBox
    Friend WithEvents lblVorgangTypNr As System.Windows.Forms.Label

End Class
