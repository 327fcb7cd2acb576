Partial Class Form1
    Inherits JK_Bibliotekax_4.Form_Pusta

    'UWAGA: następująca procedura jest wymagana przez Projektanta formularzy systemu Windows
    'Możesz to modyfikować, używając Projektanta formularzy systemu Windows.  Nie należy modyfikować za pomocą edytora kodu.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Button_Zapisz = New System.Windows.Forms.Button()
        Me.Button_Wczytaj = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ComboBox_Odszukaj = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button_Eksportuj = New System.Windows.Forms.Button()
        Me.Button_Kasuj_Rabaty = New System.Windows.Forms.Button()
        Me.RB_Rabaty = New System.Windows.Forms.RadioButton()
        Me.RB_Ceny = New System.Windows.Forms.RadioButton()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel_KNT = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel_NB = New System.Windows.Forms.Panel()
        Me.RadioButton18 = New System.Windows.Forms.RadioButton()
        Me.RadioButton17 = New System.Windows.Forms.RadioButton()
        Me.RB__11 = New System.Windows.Forms.RadioButton()
        Me.RB__13 = New System.Windows.Forms.RadioButton()
        Me.RB__10 = New System.Windows.Forms.RadioButton()
        Me.RB__9 = New System.Windows.Forms.RadioButton()
        Me.RB__12 = New System.Windows.Forms.RadioButton()
        Me.RB__8 = New System.Windows.Forms.RadioButton()
        Me.RB__7 = New System.Windows.Forms.RadioButton()
        Me.RB__6 = New System.Windows.Forms.RadioButton()
        Me.RB__5 = New System.Windows.Forms.RadioButton()
        Me.RB__4 = New System.Windows.Forms.RadioButton()
        Me.RB__3 = New System.Windows.Forms.RadioButton()
        Me.RB__2 = New System.Windows.Forms.RadioButton()
        Me.RB__1 = New System.Windows.Forms.RadioButton()
        Me.RB_KNT_NIP = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.RB_KNT_Kod = New System.Windows.Forms.RadioButton()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label_Wynik = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TextBox_Przy = New System.Windows.Forms.TextBox()
        Me.RB_Przy_TXT = New System.Windows.Forms.RadioButton()
        Me.RB_Przy_All = New System.Windows.Forms.RadioButton()
        Me.RB_Przy_Brak = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TextBox_Prze = New System.Windows.Forms.TextBox()
        Me.RB_Prze_TXT = New System.Windows.Forms.RadioButton()
        Me.RB_Prze_All = New System.Windows.Forms.RadioButton()
        Me.RB_Prze_Brak = New System.Windows.Forms.RadioButton()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.Panel_KNT.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel_NB.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        '_Form_Opcje
        '
        Me._Form_Opcje.ClientSize = New System.Drawing.Size(0, 0)
        Me._Form_Opcje.Location = New System.Drawing.Point(-32000, -32000)
        Me._Form_Opcje.WindowState = System.Windows.Forms.FormWindowState.Minimized
        '
        'Button_Zapisz
        '
        Me.Button_Zapisz.BackgroundImage = CType(resources.GetObject("Button_Zapisz.BackgroundImage"), System.Drawing.Image)
        Me.Button_Zapisz.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Zapisz.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_Zapisz.Enabled = False
        Me.Button_Zapisz.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button_Zapisz.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_Zapisz.Image = CType(resources.GetObject("Button_Zapisz.Image"), System.Drawing.Image)
        Me.Button_Zapisz.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button_Zapisz.Location = New System.Drawing.Point(402, 3)
        Me.Button_Zapisz.Name = "Button_Zapisz"
        Me.Button_Zapisz.Size = New System.Drawing.Size(127, 41)
        Me.Button_Zapisz.TabIndex = 76
        Me.Button_Zapisz.Text = "Rozpocznij import"
        Me.Button_Zapisz.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.Button_Zapisz, "Rozpocznij aktualizację cen.")
        Me.Button_Zapisz.UseVisualStyleBackColor = True
        '
        'Button_Wczytaj
        '
        Me.Button_Wczytaj.BackgroundImage = CType(resources.GetObject("Button_Wczytaj.BackgroundImage"), System.Drawing.Image)
        Me.Button_Wczytaj.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Wczytaj.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_Wczytaj.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button_Wczytaj.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_Wczytaj.Image = CType(resources.GetObject("Button_Wczytaj.Image"), System.Drawing.Image)
        Me.Button_Wczytaj.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button_Wczytaj.Location = New System.Drawing.Point(3, 3)
        Me.Button_Wczytaj.Name = "Button_Wczytaj"
        Me.Button_Wczytaj.Size = New System.Drawing.Size(127, 41)
        Me.Button_Wczytaj.TabIndex = 77
        Me.Button_Wczytaj.Text = "Wczytaj plik"
        Me.Button_Wczytaj.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.Button_Wczytaj, "Wczytaj plik Excela (XLS)")
        Me.Button_Wczytaj.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.AccessibleName = ""
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView1.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.Orange
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView1.EnableHeadersVisualStyles = False
        Me.DataGridView1.GridColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DataGridView1.Location = New System.Drawing.Point(5, 5)
        Me.DataGridView1.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.Black
        Me.DataGridView1.RowsDefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridView1.RowTemplate.Height = 18
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(520, 136)
        Me.DataGridView1.TabIndex = 78
        Me.DataGridView1.VirtualMode = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "*.xls"
        Me.OpenFileDialog1.Filter = "Excel 2007|*.xlsx|Excel 97-2003|*.xls"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.DataGridView1)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(1, 1)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(530, 147)
        Me.Panel1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Location = New System.Drawing.Point(5, 105)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(520, 23)
        Me.Label1.TabIndex = 79
        Me.Label1.Text = "Brak danych."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.ComboBox_Odszukaj)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(1, 240)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(530, 40)
        Me.Panel2.TabIndex = 1
        '
        'ComboBox_Odszukaj
        '
        Me.ComboBox_Odszukaj.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Odszukaj.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboBox_Odszukaj.FormattingEnabled = True
        Me.ComboBox_Odszukaj.Location = New System.Drawing.Point(182, 11)
        Me.ComboBox_Odszukaj.Name = "ComboBox_Odszukaj"
        Me.ComboBox_Odszukaj.Size = New System.Drawing.Size(219, 21)
        Me.ComboBox_Odszukaj.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(5, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(171, 30)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Odszukaj towar po" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- kolumna KOD zawiera:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button_Eksportuj
        '
        Me.Button_Eksportuj.BackgroundImage = CType(resources.GetObject("Button_Eksportuj.BackgroundImage"), System.Drawing.Image)
        Me.Button_Eksportuj.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Eksportuj.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_Eksportuj.Enabled = False
        Me.Button_Eksportuj.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button_Eksportuj.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_Eksportuj.Image = CType(resources.GetObject("Button_Eksportuj.Image"), System.Drawing.Image)
        Me.Button_Eksportuj.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button_Eksportuj.Location = New System.Drawing.Point(269, 3)
        Me.Button_Eksportuj.Name = "Button_Eksportuj"
        Me.Button_Eksportuj.Size = New System.Drawing.Size(127, 41)
        Me.Button_Eksportuj.TabIndex = 77
        Me.Button_Eksportuj.Text = "Eksportuj rabaty"
        Me.Button_Eksportuj.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.Button_Eksportuj, "Eksport wybranych rabatów do CSV.")
        Me.Button_Eksportuj.UseVisualStyleBackColor = True
        '
        'Button_Kasuj_Rabaty
        '
        Me.Button_Kasuj_Rabaty.BackgroundImage = CType(resources.GetObject("Button_Kasuj_Rabaty.BackgroundImage"), System.Drawing.Image)
        Me.Button_Kasuj_Rabaty.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Kasuj_Rabaty.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_Kasuj_Rabaty.Enabled = False
        Me.Button_Kasuj_Rabaty.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button_Kasuj_Rabaty.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_Kasuj_Rabaty.Image = CType(resources.GetObject("Button_Kasuj_Rabaty.Image"), System.Drawing.Image)
        Me.Button_Kasuj_Rabaty.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button_Kasuj_Rabaty.Location = New System.Drawing.Point(136, 3)
        Me.Button_Kasuj_Rabaty.Name = "Button_Kasuj_Rabaty"
        Me.Button_Kasuj_Rabaty.Size = New System.Drawing.Size(127, 41)
        Me.Button_Kasuj_Rabaty.TabIndex = 78
        Me.Button_Kasuj_Rabaty.Text = "Kasuj rabaty"
        Me.Button_Kasuj_Rabaty.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.Button_Kasuj_Rabaty, "Rozpocznij aktualizację cen.")
        Me.Button_Kasuj_Rabaty.UseVisualStyleBackColor = True
        '
        'RB_Rabaty
        '
        Me.RB_Rabaty.Appearance = System.Windows.Forms.Appearance.Button
        Me.RB_Rabaty.BackColor = System.Drawing.Color.Transparent
        Me.RB_Rabaty.BackgroundImage = CType(resources.GetObject("RB_Rabaty.BackgroundImage"), System.Drawing.Image)
        Me.RB_Rabaty.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.RB_Rabaty.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RB_Rabaty.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.RB_Rabaty.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RB_Rabaty.Location = New System.Drawing.Point(269, 4)
        Me.RB_Rabaty.Name = "RB_Rabaty"
        Me.RB_Rabaty.Size = New System.Drawing.Size(259, 43)
        Me.RB_Rabaty.TabIndex = 126
        Me.RB_Rabaty.Text = "Import rabatów"
        Me.RB_Rabaty.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RB_Rabaty.UseVisualStyleBackColor = False
        '
        'RB_Ceny
        '
        Me.RB_Ceny.Appearance = System.Windows.Forms.Appearance.Button
        Me.RB_Ceny.BackColor = System.Drawing.Color.Transparent
        Me.RB_Ceny.BackgroundImage = CType(resources.GetObject("RB_Ceny.BackgroundImage"), System.Drawing.Image)
        Me.RB_Ceny.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.RB_Ceny.Checked = True
        Me.RB_Ceny.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RB_Ceny.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.RB_Ceny.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RB_Ceny.Location = New System.Drawing.Point(4, 4)
        Me.RB_Ceny.Name = "RB_Ceny"
        Me.RB_Ceny.Size = New System.Drawing.Size(258, 43)
        Me.RB_Ceny.TabIndex = 127
        Me.RB_Ceny.TabStop = True
        Me.RB_Ceny.Text = "Import cen towarów"
        Me.RB_Ceny.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RB_Ceny.UseVisualStyleBackColor = False
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel2.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.Controls.Add(Me.RB_Ceny, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.RB_Rabaty, 1, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(5, 27)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(532, 51)
        Me.TableLayoutPanel2.TabIndex = 129
        '
        'Panel_KNT
        '
        Me.Panel_KNT.Controls.Add(Me.Panel3)
        Me.Panel_KNT.Controls.Add(Me.RB_KNT_NIP)
        Me.Panel_KNT.Controls.Add(Me.Label3)
        Me.Panel_KNT.Controls.Add(Me.RB_KNT_Kod)
        Me.Panel_KNT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_KNT.Enabled = False
        Me.Panel_KNT.Location = New System.Drawing.Point(1, 281)
        Me.Panel_KNT.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel_KNT.Name = "Panel_KNT"
        Me.Panel_KNT.Size = New System.Drawing.Size(530, 180)
        Me.Panel_KNT.TabIndex = 130
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Panel_NB)
        Me.Panel3.Controls.Add(Me.RB__11)
        Me.Panel3.Controls.Add(Me.RB__13)
        Me.Panel3.Controls.Add(Me.RB__10)
        Me.Panel3.Controls.Add(Me.RB__9)
        Me.Panel3.Controls.Add(Me.RB__12)
        Me.Panel3.Controls.Add(Me.RB__8)
        Me.Panel3.Controls.Add(Me.RB__7)
        Me.Panel3.Controls.Add(Me.RB__6)
        Me.Panel3.Controls.Add(Me.RB__5)
        Me.Panel3.Controls.Add(Me.RB__4)
        Me.Panel3.Controls.Add(Me.RB__3)
        Me.Panel3.Controls.Add(Me.RB__2)
        Me.Panel3.Controls.Add(Me.RB__1)
        Me.Panel3.Location = New System.Drawing.Point(3, 35)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(518, 142)
        Me.Panel3.TabIndex = 5
        '
        'Panel_NB
        '
        Me.Panel_NB.Controls.Add(Me.RadioButton18)
        Me.Panel_NB.Controls.Add(Me.RadioButton17)
        Me.Panel_NB.Location = New System.Drawing.Point(430, 85)
        Me.Panel_NB.Name = "Panel_NB"
        Me.Panel_NB.Size = New System.Drawing.Size(85, 54)
        Me.Panel_NB.TabIndex = 16
        '
        'RadioButton18
        '
        Me.RadioButton18.AutoSize = True
        Me.RadioButton18.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioButton18.Location = New System.Drawing.Point(21, 23)
        Me.RadioButton18.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.RadioButton18.Name = "RadioButton18"
        Me.RadioButton18.Size = New System.Drawing.Size(51, 17)
        Me.RadioButton18.TabIndex = 17
        Me.RadioButton18.Text = "brutto"
        Me.RadioButton18.UseVisualStyleBackColor = True
        '
        'RadioButton17
        '
        Me.RadioButton17.AutoSize = True
        Me.RadioButton17.Checked = True
        Me.RadioButton17.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioButton17.Location = New System.Drawing.Point(21, 3)
        Me.RadioButton17.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.RadioButton17.Name = "RadioButton17"
        Me.RadioButton17.Size = New System.Drawing.Size(48, 17)
        Me.RadioButton17.TabIndex = 16
        Me.RadioButton17.TabStop = True
        Me.RadioButton17.Text = "netto"
        Me.RadioButton17.UseVisualStyleBackColor = True
        '
        'RB__11
        '
        Me.RB__11.AutoSize = True
        Me.RB__11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RB__11.Location = New System.Drawing.Point(228, 85)
        Me.RB__11.Margin = New System.Windows.Forms.Padding(3, 2, 3, 0)
        Me.RB__11.Name = "RB__11"
        Me.RB__11.Size = New System.Drawing.Size(182, 17)
        Me.RB__11.TabIndex = 15
        Me.RB__11.Text = "stała cena - wszyscy kontrahenci"
        Me.RB__11.UseVisualStyleBackColor = True
        '
        'RB__13
        '
        Me.RB__13.AutoSize = True
        Me.RB__13.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RB__13.Location = New System.Drawing.Point(228, 122)
        Me.RB__13.Margin = New System.Windows.Forms.Padding(3, 2, 3, 0)
        Me.RB__13.Name = "RB__13"
        Me.RB__13.Size = New System.Drawing.Size(164, 17)
        Me.RB__13.TabIndex = 11
        Me.RB__13.Text = "stała cena - jeden kontrahent"
        Me.RB__13.UseVisualStyleBackColor = True
        '
        'RB__10
        '
        Me.RB__10.AutoSize = True
        Me.RB__10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RB__10.Location = New System.Drawing.Point(228, 60)
        Me.RB__10.Margin = New System.Windows.Forms.Padding(3, 2, 3, 0)
        Me.RB__10.Name = "RB__10"
        Me.RB__10.Size = New System.Drawing.Size(170, 17)
        Me.RB__10.TabIndex = 10
        Me.RB__10.Text = "jeden towar / jeden kontrahent"
        Me.RB__10.UseVisualStyleBackColor = True
        '
        'RB__9
        '
        Me.RB__9.AutoSize = True
        Me.RB__9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RB__9.Location = New System.Drawing.Point(228, 41)
        Me.RB__9.Margin = New System.Windows.Forms.Padding(3, 2, 3, 0)
        Me.RB__9.Name = "RB__9"
        Me.RB__9.Size = New System.Drawing.Size(198, 17)
        Me.RB__9.TabIndex = 9
        Me.RB__9.Text = "grupa towarowa / grupa kontrahenta"
        Me.RB__9.UseVisualStyleBackColor = True
        '
        'RB__12
        '
        Me.RB__12.AutoSize = True
        Me.RB__12.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RB__12.Location = New System.Drawing.Point(228, 103)
        Me.RB__12.Margin = New System.Windows.Forms.Padding(3, 2, 3, 0)
        Me.RB__12.Name = "RB__12"
        Me.RB__12.Size = New System.Drawing.Size(179, 17)
        Me.RB__12.TabIndex = 8
        Me.RB__12.Text = "stała cena - grupa kontrahentów"
        Me.RB__12.UseVisualStyleBackColor = True
        '
        'RB__8
        '
        Me.RB__8.AutoSize = True
        Me.RB__8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RB__8.Location = New System.Drawing.Point(228, 22)
        Me.RB__8.Margin = New System.Windows.Forms.Padding(3, 2, 3, 0)
        Me.RB__8.Name = "RB__8"
        Me.RB__8.Size = New System.Drawing.Size(188, 17)
        Me.RB__8.TabIndex = 7
        Me.RB__8.Text = "jeden towar / wszyscy kontrahenci"
        Me.RB__8.UseVisualStyleBackColor = True
        '
        'RB__7
        '
        Me.RB__7.AutoSize = True
        Me.RB__7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RB__7.Location = New System.Drawing.Point(228, 3)
        Me.RB__7.Margin = New System.Windows.Forms.Padding(3, 2, 3, 0)
        Me.RB__7.Name = "RB__7"
        Me.RB__7.Size = New System.Drawing.Size(209, 17)
        Me.RB__7.TabIndex = 6
        Me.RB__7.Text = "grupa towarowa / wszyscy kontrahenci"
        Me.RB__7.UseVisualStyleBackColor = True
        '
        'RB__6
        '
        Me.RB__6.AutoSize = True
        Me.RB__6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RB__6.Location = New System.Drawing.Point(3, 98)
        Me.RB__6.Margin = New System.Windows.Forms.Padding(3, 2, 3, 0)
        Me.RB__6.Name = "RB__6"
        Me.RB__6.Size = New System.Drawing.Size(170, 17)
        Me.RB__6.TabIndex = 5
        Me.RB__6.Text = "jeden kontrahent / jeden towar"
        Me.RB__6.UseVisualStyleBackColor = True
        '
        'RB__5
        '
        Me.RB__5.AutoSize = True
        Me.RB__5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RB__5.Location = New System.Drawing.Point(3, 79)
        Me.RB__5.Margin = New System.Windows.Forms.Padding(3, 2, 3, 0)
        Me.RB__5.Name = "RB__5"
        Me.RB__5.Size = New System.Drawing.Size(191, 17)
        Me.RB__5.TabIndex = 4
        Me.RB__5.Text = "jeden kontrahent / grupa towarowa"
        Me.RB__5.UseVisualStyleBackColor = True
        '
        'RB__4
        '
        Me.RB__4.AutoSize = True
        Me.RB__4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RB__4.Location = New System.Drawing.Point(3, 60)
        Me.RB__4.Margin = New System.Windows.Forms.Padding(3, 2, 3, 0)
        Me.RB__4.Name = "RB__4"
        Me.RB__4.Size = New System.Drawing.Size(177, 17)
        Me.RB__4.TabIndex = 3
        Me.RB__4.Text = "grupa kontrahenta / jeden towar"
        Me.RB__4.UseVisualStyleBackColor = True
        '
        'RB__3
        '
        Me.RB__3.AutoSize = True
        Me.RB__3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RB__3.Location = New System.Drawing.Point(3, 41)
        Me.RB__3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 0)
        Me.RB__3.Name = "RB__3"
        Me.RB__3.Size = New System.Drawing.Size(198, 17)
        Me.RB__3.TabIndex = 2
        Me.RB__3.Text = "grupa kontrahenta / grupa towarowa"
        Me.RB__3.UseVisualStyleBackColor = True
        '
        'RB__2
        '
        Me.RB__2.AutoSize = True
        Me.RB__2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RB__2.Location = New System.Drawing.Point(3, 22)
        Me.RB__2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 0)
        Me.RB__2.Name = "RB__2"
        Me.RB__2.Size = New System.Drawing.Size(194, 17)
        Me.RB__2.TabIndex = 1
        Me.RB__2.Text = "jeden kontrahent / wszystkie towary"
        Me.RB__2.UseVisualStyleBackColor = True
        '
        'RB__1
        '
        Me.RB__1.AutoSize = True
        Me.RB__1.Checked = True
        Me.RB__1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RB__1.Location = New System.Drawing.Point(3, 3)
        Me.RB__1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 0)
        Me.RB__1.Name = "RB__1"
        Me.RB__1.Size = New System.Drawing.Size(201, 17)
        Me.RB__1.TabIndex = 0
        Me.RB__1.TabStop = True
        Me.RB__1.Text = "grupa kontrahenta / wszystkie towary"
        Me.RB__1.UseVisualStyleBackColor = True
        '
        'RB_KNT_NIP
        '
        Me.RB_KNT_NIP.AutoSize = True
        Me.RB_KNT_NIP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RB_KNT_NIP.Location = New System.Drawing.Point(398, 12)
        Me.RB_KNT_NIP.Name = "RB_KNT_NIP"
        Me.RB_KNT_NIP.Size = New System.Drawing.Size(42, 17)
        Me.RB_KNT_NIP.TabIndex = 4
        Me.RB_KNT_NIP.Text = "NIP"
        Me.RB_KNT_NIP.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(5, 5)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(142, 30)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Odszukaj kontrahenta po" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- kolumna KNT zawiera:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RB_KNT_Kod
        '
        Me.RB_KNT_Kod.AutoSize = True
        Me.RB_KNT_Kod.Checked = True
        Me.RB_KNT_Kod.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RB_KNT_Kod.Location = New System.Drawing.Point(231, 12)
        Me.RB_KNT_Kod.Name = "RB_KNT_Kod"
        Me.RB_KNT_Kod.Size = New System.Drawing.Size(103, 17)
        Me.RB_KNT_Kod.TabIndex = 0
        Me.RB_KNT_Kod.TabStop = True
        Me.RB_KNT_Kod.Text = "Kod kontrahenta"
        Me.RB_KNT_Kod.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel_KNT, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel4, 0, 1)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(5, 84)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 180.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(532, 462)
        Me.TableLayoutPanel1.TabIndex = 131
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Label6)
        Me.Panel4.Controls.Add(Me.Label_Wynik)
        Me.Panel4.Controls.Add(Me.GroupBox2)
        Me.Panel4.Controls.Add(Me.GroupBox1)
        Me.Panel4.Controls.Add(Me.CheckBox1)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(1, 149)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(530, 90)
        Me.Panel4.TabIndex = 131
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(9, 66)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(136, 17)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "wynik:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label_Wynik
        '
        Me.Label_Wynik.Location = New System.Drawing.Point(154, 66)
        Me.Label_Wynik.Name = "Label_Wynik"
        Me.Label_Wynik.Size = New System.Drawing.Size(326, 17)
        Me.Label_Wynik.TabIndex = 5
        Me.Label_Wynik.Text = "<kolumna KOD>"
        Me.Label_Wynik.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TextBox_Przy)
        Me.GroupBox2.Controls.Add(Me.RB_Przy_TXT)
        Me.GroupBox2.Controls.Add(Me.RB_Przy_All)
        Me.GroupBox2.Controls.Add(Me.RB_Przy_Brak)
        Me.GroupBox2.Enabled = False
        Me.GroupBox2.Location = New System.Drawing.Point(319, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(161, 60)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "przyrostek"
        '
        'TextBox_Przy
        '
        Me.TextBox_Przy.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox_Przy.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TextBox_Przy.Location = New System.Drawing.Point(26, 36)
        Me.TextBox_Przy.Name = "TextBox_Przy"
        Me.TextBox_Przy.Size = New System.Drawing.Size(100, 19)
        Me.TextBox_Przy.TabIndex = 3
        '
        'RB_Przy_TXT
        '
        Me.RB_Przy_TXT.AutoSize = True
        Me.RB_Przy_TXT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RB_Przy_TXT.Location = New System.Drawing.Point(6, 39)
        Me.RB_Przy_TXT.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.RB_Przy_TXT.Name = "RB_Przy_TXT"
        Me.RB_Przy_TXT.Size = New System.Drawing.Size(13, 12)
        Me.RB_Przy_TXT.TabIndex = 2
        Me.RB_Przy_TXT.UseVisualStyleBackColor = True
        '
        'RB_Przy_All
        '
        Me.RB_Przy_All.AutoSize = True
        Me.RB_Przy_All.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RB_Przy_All.Location = New System.Drawing.Point(83, 16)
        Me.RB_Przy_All.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.RB_Przy_All.Name = "RB_Przy_All"
        Me.RB_Przy_All.Size = New System.Drawing.Size(65, 17)
        Me.RB_Przy_All.TabIndex = 1
        Me.RB_Przy_All.Text = "Dowolny"
        Me.RB_Przy_All.UseVisualStyleBackColor = True
        '
        'RB_Przy_Brak
        '
        Me.RB_Przy_Brak.AutoSize = True
        Me.RB_Przy_Brak.Checked = True
        Me.RB_Przy_Brak.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RB_Przy_Brak.Location = New System.Drawing.Point(6, 16)
        Me.RB_Przy_Brak.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.RB_Przy_Brak.Name = "RB_Przy_Brak"
        Me.RB_Przy_Brak.Size = New System.Drawing.Size(46, 17)
        Me.RB_Przy_Brak.TabIndex = 0
        Me.RB_Przy_Brak.TabStop = True
        Me.RB_Przy_Brak.Text = "Brak"
        Me.RB_Przy_Brak.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TextBox_Prze)
        Me.GroupBox1.Controls.Add(Me.RB_Prze_TXT)
        Me.GroupBox1.Controls.Add(Me.RB_Prze_All)
        Me.GroupBox1.Controls.Add(Me.RB_Prze_Brak)
        Me.GroupBox1.Enabled = False
        Me.GroupBox1.Location = New System.Drawing.Point(151, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(161, 60)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "przedrostek"
        '
        'TextBox_Prze
        '
        Me.TextBox_Prze.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox_Prze.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TextBox_Prze.Location = New System.Drawing.Point(26, 36)
        Me.TextBox_Prze.Name = "TextBox_Prze"
        Me.TextBox_Prze.Size = New System.Drawing.Size(100, 19)
        Me.TextBox_Prze.TabIndex = 3
        '
        'RB_Prze_TXT
        '
        Me.RB_Prze_TXT.AutoSize = True
        Me.RB_Prze_TXT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RB_Prze_TXT.Location = New System.Drawing.Point(6, 39)
        Me.RB_Prze_TXT.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.RB_Prze_TXT.Name = "RB_Prze_TXT"
        Me.RB_Prze_TXT.Size = New System.Drawing.Size(13, 12)
        Me.RB_Prze_TXT.TabIndex = 2
        Me.RB_Prze_TXT.UseVisualStyleBackColor = True
        '
        'RB_Prze_All
        '
        Me.RB_Prze_All.AutoSize = True
        Me.RB_Prze_All.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RB_Prze_All.Location = New System.Drawing.Point(80, 16)
        Me.RB_Prze_All.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.RB_Prze_All.Name = "RB_Prze_All"
        Me.RB_Prze_All.Size = New System.Drawing.Size(65, 17)
        Me.RB_Prze_All.TabIndex = 1
        Me.RB_Prze_All.Text = "Dowolny"
        Me.RB_Prze_All.UseVisualStyleBackColor = True
        '
        'RB_Prze_Brak
        '
        Me.RB_Prze_Brak.AutoSize = True
        Me.RB_Prze_Brak.Checked = True
        Me.RB_Prze_Brak.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RB_Prze_Brak.Location = New System.Drawing.Point(6, 16)
        Me.RB_Prze_Brak.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.RB_Prze_Brak.Name = "RB_Prze_Brak"
        Me.RB_Prze_Brak.Size = New System.Drawing.Size(46, 17)
        Me.RB_Prze_Brak.TabIndex = 0
        Me.RB_Prze_Brak.TabStop = True
        Me.RB_Prze_Brak.Text = "Brak"
        Me.RB_Prze_Brak.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBox1.Location = New System.Drawing.Point(10, 12)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(135, 47)
        Me.CheckBox1.TabIndex = 0
        Me.CheckBox1.Text = "Użyj dopasowania" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "kodu przy imporcie" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "cen towarów."
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel3.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel3.ColumnCount = 4
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.Button_Kasuj_Rabaty, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Button_Eksportuj, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Button_Wczytaj, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Button_Zapisz, 2, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(5, 549)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(532, 47)
        Me.TableLayoutPanel3.TabIndex = 132
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.FileName = "*.csv"
        Me.SaveFileDialog1.Filter = "Plik CSV (rozdzielany średnikiem)|*.csv"
        '
        'Form1
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(551, 634)
        Me.Controls.Add(Me.TableLayoutPanel3)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MinimumSize = New System.Drawing.Size(557, 640)
        Me.Name = "Form1"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.Tag = ""
        Me.Text = "Aktualizacja Cen w Optimie"
        Me.Controls.SetChildIndex(Me.TableLayoutPanel2, 0)
        Me.Controls.SetChildIndex(Me.TableLayoutPanel1, 0)
        Me.Controls.SetChildIndex(Me.TableLayoutPanel3, 0)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.Panel_KNT.ResumeLayout(False)
        Me.Panel_KNT.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel_NB.ResumeLayout(False)
        Me.Panel_NB.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
