<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_LPSuche
    Inherits System.Windows.Forms.Form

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_LPSuche))
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.LehrplanVolksschuleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LehrplanVorschulstufeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LehrplanAllgSonderschuleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BildungsstandardsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DidaktischeGrundsätzeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VolksschuleToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.VorschuleToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AllgSonderschuleToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.LehraufgabenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VolksschuleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VorschuleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AllgSonderschuleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SchulgesetzToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StartfensterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.chkGliederungsheader = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkSeitenverweisUE = New System.Windows.Forms.CheckBox()
        Me.txtResult = New System.Windows.Forms.TextBox()
        Me.chkSeitenverweis = New System.Windows.Forms.CheckBox()
        Me.btnSuche = New System.Windows.Forms.Button()
        Me.btnVorlagen = New System.Windows.Forms.Button()
        Me.cboGegenstand = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtSearchText = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblBereich = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblSearchText = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboBereich = New System.Windows.Forms.ComboBox()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.chkSearchGliederung = New System.Windows.Forms.CheckBox()
        Me.cboSearchOperator = New System.Windows.Forms.ComboBox()
        Me.btnCopy = New System.Windows.Forms.Button()
        Me.chkGegenstand = New System.Windows.Forms.CheckBox()
        Me.chkGliederungstext = New System.Windows.Forms.CheckBox()
        Me.chkSchulstufe = New System.Windows.Forms.CheckBox()
        Me.chkBereich = New System.Windows.Forms.CheckBox()
        Me.StatusStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 568)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(714, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 20
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(111, 17)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel1"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.MenuStrip1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.BildungsstandardsToolStripMenuItem, Me.DidaktischeGrundsätzeToolStripMenuItem, Me.LehraufgabenToolStripMenuItem, Me.SchulgesetzToolStripMenuItem, Me.StartfensterToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(714, 24)
        Me.MenuStrip1.TabIndex = 59
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LehrplanVolksschuleToolStripMenuItem, Me.LehrplanVorschulstufeToolStripMenuItem, Me.LehrplanAllgSonderschuleToolStripMenuItem})
        Me.ToolStripMenuItem1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStripMenuItem1.ForeColor = System.Drawing.Color.Black
        Me.ToolStripMenuItem1.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(65, 20)
        Me.ToolStripMenuItem1.Text = "Lehrplan"
        '
        'LehrplanVolksschuleToolStripMenuItem
        '
        Me.LehrplanVolksschuleToolStripMenuItem.BackColor = System.Drawing.SystemColors.Control
        Me.LehrplanVolksschuleToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.LehrplanVolksschuleToolStripMenuItem.Name = "LehrplanVolksschuleToolStripMenuItem"
        Me.LehrplanVolksschuleToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.LehrplanVolksschuleToolStripMenuItem.Text = "Lehrplan Volksschule"
        '
        'LehrplanVorschulstufeToolStripMenuItem
        '
        Me.LehrplanVorschulstufeToolStripMenuItem.BackColor = System.Drawing.SystemColors.Control
        Me.LehrplanVorschulstufeToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.LehrplanVorschulstufeToolStripMenuItem.Name = "LehrplanVorschulstufeToolStripMenuItem"
        Me.LehrplanVorschulstufeToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.LehrplanVorschulstufeToolStripMenuItem.Text = "Lehrplan Vorschulstufe"
        '
        'LehrplanAllgSonderschuleToolStripMenuItem
        '
        Me.LehrplanAllgSonderschuleToolStripMenuItem.BackColor = System.Drawing.SystemColors.Control
        Me.LehrplanAllgSonderschuleToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.LehrplanAllgSonderschuleToolStripMenuItem.Name = "LehrplanAllgSonderschuleToolStripMenuItem"
        Me.LehrplanAllgSonderschuleToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.LehrplanAllgSonderschuleToolStripMenuItem.Text = "Lehrplan Allg. Sonderschule"
        '
        'BildungsstandardsToolStripMenuItem
        '
        Me.BildungsstandardsToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.BildungsstandardsToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.BildungsstandardsToolStripMenuItem.Name = "BildungsstandardsToolStripMenuItem"
        Me.BildungsstandardsToolStripMenuItem.Size = New System.Drawing.Size(116, 20)
        Me.BildungsstandardsToolStripMenuItem.Text = "Bildungsstandards"
        '
        'DidaktischeGrundsätzeToolStripMenuItem
        '
        Me.DidaktischeGrundsätzeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VolksschuleToolStripMenuItem1, Me.VorschuleToolStripMenuItem1, Me.AllgSonderschuleToolStripMenuItem1})
        Me.DidaktischeGrundsätzeToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.DidaktischeGrundsätzeToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.DidaktischeGrundsätzeToolStripMenuItem.Name = "DidaktischeGrundsätzeToolStripMenuItem"
        Me.DidaktischeGrundsätzeToolStripMenuItem.Size = New System.Drawing.Size(142, 20)
        Me.DidaktischeGrundsätzeToolStripMenuItem.Text = "Didaktische Grundsätze"
        '
        'VolksschuleToolStripMenuItem1
        '
        Me.VolksschuleToolStripMenuItem1.Name = "VolksschuleToolStripMenuItem1"
        Me.VolksschuleToolStripMenuItem1.Size = New System.Drawing.Size(172, 22)
        Me.VolksschuleToolStripMenuItem1.Text = "Volksschule"
        '
        'VorschuleToolStripMenuItem1
        '
        Me.VorschuleToolStripMenuItem1.Name = "VorschuleToolStripMenuItem1"
        Me.VorschuleToolStripMenuItem1.Size = New System.Drawing.Size(172, 22)
        Me.VorschuleToolStripMenuItem1.Text = "Vorschule"
        '
        'AllgSonderschuleToolStripMenuItem1
        '
        Me.AllgSonderschuleToolStripMenuItem1.Name = "AllgSonderschuleToolStripMenuItem1"
        Me.AllgSonderschuleToolStripMenuItem1.Size = New System.Drawing.Size(172, 22)
        Me.AllgSonderschuleToolStripMenuItem1.Text = "Allg. Sonderschule"
        '
        'LehraufgabenToolStripMenuItem
        '
        Me.LehraufgabenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VolksschuleToolStripMenuItem, Me.VorschuleToolStripMenuItem, Me.AllgSonderschuleToolStripMenuItem})
        Me.LehraufgabenToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.LehraufgabenToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.LehraufgabenToolStripMenuItem.Name = "LehraufgabenToolStripMenuItem"
        Me.LehraufgabenToolStripMenuItem.Size = New System.Drawing.Size(92, 20)
        Me.LehraufgabenToolStripMenuItem.Text = "Lehraufgaben"
        '
        'VolksschuleToolStripMenuItem
        '
        Me.VolksschuleToolStripMenuItem.Name = "VolksschuleToolStripMenuItem"
        Me.VolksschuleToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.VolksschuleToolStripMenuItem.Text = "Volksschule"
        '
        'VorschuleToolStripMenuItem
        '
        Me.VorschuleToolStripMenuItem.Name = "VorschuleToolStripMenuItem"
        Me.VorschuleToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.VorschuleToolStripMenuItem.Text = "Vorschule"
        '
        'AllgSonderschuleToolStripMenuItem
        '
        Me.AllgSonderschuleToolStripMenuItem.Name = "AllgSonderschuleToolStripMenuItem"
        Me.AllgSonderschuleToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.AllgSonderschuleToolStripMenuItem.Text = "Allg. Sonderschule"
        '
        'SchulgesetzToolStripMenuItem
        '
        Me.SchulgesetzToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.SchulgesetzToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.SchulgesetzToolStripMenuItem.Name = "SchulgesetzToolStripMenuItem"
        Me.SchulgesetzToolStripMenuItem.Size = New System.Drawing.Size(81, 20)
        Me.SchulgesetzToolStripMenuItem.Text = "Schulgesetz"
        '
        'StartfensterToolStripMenuItem
        '
        Me.StartfensterToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.StartfensterToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.StartfensterToolStripMenuItem.Name = "StartfensterToolStripMenuItem"
        Me.StartfensterToolStripMenuItem.Size = New System.Drawing.Size(77, 20)
        Me.StartfensterToolStripMenuItem.Text = "Info-Lizenz"
        '
        'chkGliederungsheader
        '
        Me.chkGliederungsheader.AutoSize = True
        Me.chkGliederungsheader.Location = New System.Drawing.Point(425, 184)
        Me.chkGliederungsheader.Margin = New System.Windows.Forms.Padding(4)
        Me.chkGliederungsheader.Name = "chkGliederungsheader"
        Me.chkGliederungsheader.Size = New System.Drawing.Size(96, 21)
        Me.chkGliederungsheader.TabIndex = 58
        Me.chkGliederungsheader.TabStop = False
        Me.chkGliederungsheader.Text = "Überschrift"
        Me.chkGliederungsheader.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.Location = New System.Drawing.Point(11, 38)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(101, 17)
        Me.Label4.TabIndex = 43
        Me.Label4.Text = "Gegenstand:"
        '
        'chkSeitenverweisUE
        '
        Me.chkSeitenverweisUE.AutoSize = True
        Me.chkSeitenverweisUE.Location = New System.Drawing.Point(302, 213)
        Me.chkSeitenverweisUE.Margin = New System.Windows.Forms.Padding(4)
        Me.chkSeitenverweisUE.Name = "chkSeitenverweisUE"
        Me.chkSeitenverweisUE.Size = New System.Drawing.Size(210, 21)
        Me.chkSeitenverweisUE.TabIndex = 57
        Me.chkSeitenverweisUE.TabStop = False
        Me.chkSeitenverweisUE.Text = "Seitenverweis bei Überschrift"
        Me.chkSeitenverweisUE.UseVisualStyleBackColor = True
        '
        'txtResult
        '
        Me.txtResult.AcceptsReturn = True
        Me.txtResult.AcceptsTab = True
        Me.txtResult.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.txtResult.Location = New System.Drawing.Point(14, 289)
        Me.txtResult.Margin = New System.Windows.Forms.Padding(4)
        Me.txtResult.Multiline = True
        Me.txtResult.Name = "txtResult"
        Me.txtResult.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtResult.Size = New System.Drawing.Size(687, 268)
        Me.txtResult.TabIndex = 36
        Me.txtResult.TabStop = False
        '
        'chkSeitenverweis
        '
        Me.chkSeitenverweis.AutoSize = True
        Me.chkSeitenverweis.Location = New System.Drawing.Point(131, 213)
        Me.chkSeitenverweis.Margin = New System.Windows.Forms.Padding(4)
        Me.chkSeitenverweis.Name = "chkSeitenverweis"
        Me.chkSeitenverweis.Size = New System.Drawing.Size(168, 21)
        Me.chkSeitenverweis.TabIndex = 56
        Me.chkSeitenverweis.TabStop = False
        Me.chkSeitenverweis.Text = "Seitenverweis bei Text"
        Me.chkSeitenverweis.UseVisualStyleBackColor = True
        '
        'btnSuche
        '
        Me.btnSuche.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnSuche.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSuche.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnSuche.ForeColor = System.Drawing.Color.White
        Me.btnSuche.Location = New System.Drawing.Point(547, 250)
        Me.btnSuche.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSuche.Name = "btnSuche"
        Me.btnSuche.Size = New System.Drawing.Size(154, 31)
        Me.btnSuche.TabIndex = 37
        Me.btnSuche.TabStop = False
        Me.btnSuche.Text = "Suchen"
        Me.btnSuche.UseVisualStyleBackColor = False
        '
        'btnVorlagen
        '
        Me.btnVorlagen.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnVorlagen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnVorlagen.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnVorlagen.ForeColor = System.Drawing.Color.White
        Me.btnVorlagen.Location = New System.Drawing.Point(14, 250)
        Me.btnVorlagen.Margin = New System.Windows.Forms.Padding(4)
        Me.btnVorlagen.Name = "btnVorlagen"
        Me.btnVorlagen.Size = New System.Drawing.Size(153, 31)
        Me.btnVorlagen.TabIndex = 55
        Me.btnVorlagen.TabStop = False
        Me.btnVorlagen.Text = "Vorlagen"
        Me.btnVorlagen.UseVisualStyleBackColor = False
        '
        'cboGegenstand
        '
        Me.cboGegenstand.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboGegenstand.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboGegenstand.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.cboGegenstand.FormattingEnabled = True
        Me.cboGegenstand.Location = New System.Drawing.Point(165, 35)
        Me.cboGegenstand.Margin = New System.Windows.Forms.Padding(4)
        Me.cboGegenstand.Name = "cboGegenstand"
        Me.cboGegenstand.Size = New System.Drawing.Size(333, 23)
        Me.cboGegenstand.TabIndex = 35
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.Label8.Location = New System.Drawing.Point(515, 124)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(71, 13)
        Me.Label8.TabIndex = 54
        Me.Label8.Text = "Suchoperator"
        '
        'txtSearchText
        '
        Me.txtSearchText.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.txtSearchText.Location = New System.Drawing.Point(165, 97)
        Me.txtSearchText.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSearchText.MaximumSize = New System.Drawing.Size(333, 23)
        Me.txtSearchText.MinimumSize = New System.Drawing.Size(333, 23)
        Me.txtSearchText.Name = "txtSearchText"
        Me.txtSearchText.Size = New System.Drawing.Size(333, 21)
        Me.txtSearchText.TabIndex = 39
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label5.Location = New System.Drawing.Point(11, 150)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(112, 17)
        Me.Label5.TabIndex = 53
        Me.Label5.Text = "Suchoptionen:"
        '
        'lblBereich
        '
        Me.lblBereich.AutoSize = True
        Me.lblBereich.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblBereich.Location = New System.Drawing.Point(11, 69)
        Me.lblBereich.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblBereich.Name = "lblBereich"
        Me.lblBereich.Size = New System.Drawing.Size(93, 17)
        Me.lblBereich.TabIndex = 41
        Me.lblBereich.Text = "LP-Bereich:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.Label7.Location = New System.Drawing.Point(162, 124)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(164, 13)
        Me.Label7.TabIndex = 52
        Me.Label7.Text = "Mehrere Begriff durch '+' trennen!"
        '
        'lblSearchText
        '
        Me.lblSearchText.AutoSize = True
        Me.lblSearchText.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblSearchText.Location = New System.Drawing.Point(11, 100)
        Me.lblSearchText.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSearchText.Name = "lblSearchText"
        Me.lblSearchText.Size = New System.Drawing.Size(100, 17)
        Me.lblSearchText.TabIndex = 42
        Me.lblSearchText.Text = "LP-Suchtext:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.Location = New System.Drawing.Point(11, 185)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 17)
        Me.Label6.TabIndex = 51
        Me.Label6.Text = "Anzeigen:"
        '
        'cboBereich
        '
        Me.cboBereich.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboBereich.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboBereich.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.cboBereich.FormattingEnabled = True
        Me.cboBereich.Location = New System.Drawing.Point(165, 66)
        Me.cboBereich.Margin = New System.Windows.Forms.Padding(4)
        Me.cboBereich.Name = "cboBereich"
        Me.cboBereich.Size = New System.Drawing.Size(422, 23)
        Me.cboBereich.TabIndex = 38
        '
        'btnClear
        '
        Me.btnClear.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnClear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClear.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnClear.ForeColor = System.Drawing.Color.White
        Me.btnClear.Location = New System.Drawing.Point(191, 250)
        Me.btnClear.Margin = New System.Windows.Forms.Padding(4)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(154, 31)
        Me.btnClear.TabIndex = 44
        Me.btnClear.TabStop = False
        Me.btnClear.Text = "Zurücksetzen"
        Me.btnClear.UseVisualStyleBackColor = False
        '
        'chkSearchGliederung
        '
        Me.chkSearchGliederung.AutoSize = True
        Me.chkSearchGliederung.Location = New System.Drawing.Point(131, 149)
        Me.chkSearchGliederung.Margin = New System.Windows.Forms.Padding(4)
        Me.chkSearchGliederung.Name = "chkSearchGliederung"
        Me.chkSearchGliederung.Size = New System.Drawing.Size(270, 21)
        Me.chkSearchGliederung.TabIndex = 50
        Me.chkSearchGliederung.TabStop = False
        Me.chkSearchGliederung.Text = "Gliederungsüberschrift miteinbeziehen"
        Me.chkSearchGliederung.UseVisualStyleBackColor = True
        '
        'cboSearchOperator
        '
        Me.cboSearchOperator.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.cboSearchOperator.FormattingEnabled = True
        Me.cboSearchOperator.Items.AddRange(New Object() {"AND", "OR"})
        Me.cboSearchOperator.Location = New System.Drawing.Point(518, 97)
        Me.cboSearchOperator.Margin = New System.Windows.Forms.Padding(4)
        Me.cboSearchOperator.Name = "cboSearchOperator"
        Me.cboSearchOperator.Size = New System.Drawing.Size(69, 23)
        Me.cboSearchOperator.TabIndex = 40
        '
        'btnCopy
        '
        Me.btnCopy.BackColor = System.Drawing.Color.Blue
        Me.btnCopy.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCopy.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnCopy.ForeColor = System.Drawing.Color.White
        Me.btnCopy.Location = New System.Drawing.Point(367, 250)
        Me.btnCopy.Margin = New System.Windows.Forms.Padding(4)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(154, 31)
        Me.btnCopy.TabIndex = 49
        Me.btnCopy.TabStop = False
        Me.btnCopy.Text = "alles kopieren"
        Me.btnCopy.UseVisualStyleBackColor = False
        '
        'chkGegenstand
        '
        Me.chkGegenstand.AutoSize = True
        Me.chkGegenstand.Location = New System.Drawing.Point(131, 184)
        Me.chkGegenstand.Margin = New System.Windows.Forms.Padding(4)
        Me.chkGegenstand.Name = "chkGegenstand"
        Me.chkGegenstand.Size = New System.Drawing.Size(105, 21)
        Me.chkGegenstand.TabIndex = 45
        Me.chkGegenstand.TabStop = False
        Me.chkGegenstand.Text = "Gegenstand"
        Me.chkGegenstand.UseVisualStyleBackColor = True
        '
        'chkGliederungstext
        '
        Me.chkGliederungstext.AutoSize = True
        Me.chkGliederungstext.Location = New System.Drawing.Point(558, 184)
        Me.chkGliederungstext.Margin = New System.Windows.Forms.Padding(4)
        Me.chkGliederungstext.Name = "chkGliederungstext"
        Me.chkGliederungstext.Size = New System.Drawing.Size(126, 21)
        Me.chkGliederungstext.TabIndex = 48
        Me.chkGliederungstext.TabStop = False
        Me.chkGliederungstext.Text = "Gliederungstext"
        Me.chkGliederungstext.UseVisualStyleBackColor = True
        '
        'chkSchulstufe
        '
        Me.chkSchulstufe.AutoSize = True
        Me.chkSchulstufe.Location = New System.Drawing.Point(558, 213)
        Me.chkSchulstufe.Margin = New System.Windows.Forms.Padding(4)
        Me.chkSchulstufe.Name = "chkSchulstufe"
        Me.chkSchulstufe.Size = New System.Drawing.Size(93, 21)
        Me.chkSchulstufe.TabIndex = 46
        Me.chkSchulstufe.TabStop = False
        Me.chkSchulstufe.Text = "Schulstufe"
        Me.chkSchulstufe.UseVisualStyleBackColor = True
        '
        'chkBereich
        '
        Me.chkBereich.AutoSize = True
        Me.chkBereich.Location = New System.Drawing.Point(302, 184)
        Me.chkBereich.Margin = New System.Windows.Forms.Padding(4)
        Me.chkBereich.Name = "chkBereich"
        Me.chkBereich.Size = New System.Drawing.Size(75, 21)
        Me.chkBereich.TabIndex = 47
        Me.chkBereich.TabStop = False
        Me.chkBereich.Text = "Bereich"
        Me.chkBereich.UseVisualStyleBackColor = True
        '
        'Form_LPSuche
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Lavender
        Me.ClientSize = New System.Drawing.Size(714, 590)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.chkGliederungsheader)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.chkSeitenverweisUE)
        Me.Controls.Add(Me.txtResult)
        Me.Controls.Add(Me.chkSeitenverweis)
        Me.Controls.Add(Me.btnSuche)
        Me.Controls.Add(Me.btnVorlagen)
        Me.Controls.Add(Me.cboGegenstand)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtSearchText)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblBereich)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblSearchText)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cboBereich)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.chkSearchGliederung)
        Me.Controls.Add(Me.cboSearchOperator)
        Me.Controls.Add(Me.btnCopy)
        Me.Controls.Add(Me.chkGegenstand)
        Me.Controls.Add(Me.chkGliederungstext)
        Me.Controls.Add(Me.chkSchulstufe)
        Me.Controls.Add(Me.chkBereich)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "Form_LPSuche"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Lehrplansuche"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LehrplanVolksschuleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LehrplanVorschulstufeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LehrplanAllgSonderschuleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BildungsstandardsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DidaktischeGrundsätzeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LehraufgabenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SchulgesetzToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StartfensterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkGliederungsheader As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkSeitenverweisUE As System.Windows.Forms.CheckBox
    Friend WithEvents txtResult As System.Windows.Forms.TextBox
    Friend WithEvents chkSeitenverweis As System.Windows.Forms.CheckBox
    Friend WithEvents btnSuche As System.Windows.Forms.Button
    Friend WithEvents btnVorlagen As System.Windows.Forms.Button
    Friend WithEvents cboGegenstand As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtSearchText As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblBereich As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblSearchText As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cboBereich As System.Windows.Forms.ComboBox
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents chkSearchGliederung As System.Windows.Forms.CheckBox
    Friend WithEvents cboSearchOperator As System.Windows.Forms.ComboBox
    Friend WithEvents btnCopy As System.Windows.Forms.Button
    Friend WithEvents chkGegenstand As System.Windows.Forms.CheckBox
    Friend WithEvents chkGliederungstext As System.Windows.Forms.CheckBox
    Friend WithEvents chkSchulstufe As System.Windows.Forms.CheckBox
    Friend WithEvents chkBereich As System.Windows.Forms.CheckBox
    Friend WithEvents VolksschuleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VorschuleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllgSonderschuleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VolksschuleToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VorschuleToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllgSonderschuleToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem

End Class
