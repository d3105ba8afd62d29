Namespace MT
Partial Class MT_ITE_MAIN
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MAIN = New System.Windows.Forms.MenuStrip()
        Me.M_NEW = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_SAVE = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_DELETE = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_COPY = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_COPY_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_COPY_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_IMPORT = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_EXPORT = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_ATTACH = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_CLOSE = New System.Windows.Forms.ToolStripMenuItem()
        Me.L_ID = New System.Windows.Forms.Label()
        Me.T_ID = New System.Windows.Forms.TextBox()
        Me.B_ID = New System.Windows.Forms.Button()
        Me.B_F = New System.Windows.Forms.Button()
        Me.B_P = New System.Windows.Forms.Button()
        Me.B_N = New System.Windows.Forms.Button()
        Me.B_L = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.C_PREFIX = New System.Windows.Forms.ComboBox()
        Me.L_NAME_EN = New System.Windows.Forms.Label()
        Me.T_NAME_EN = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.K_INC = New System.Windows.Forms.CheckBox()
        Me.L_ITE_GRO = New System.Windows.Forms.Label()
        Me.T_GRO = New System.Windows.Forms.TextBox()
        Me.B_GRO = New System.Windows.Forms.Button()
        Me.L_UOM = New System.Windows.Forms.Label()
        Me.T_UOM = New System.Windows.Forms.TextBox()
        Me.B_UOM = New System.Windows.Forms.Button()
        Me.TC = New System.Windows.Forms.TabControl()
        Me.TP1 = New System.Windows.Forms.TabPage()
        Me.SC = New System.Windows.Forms.SplitContainer()
        Me.SC1 = New System.Windows.Forms.SplitContainer()
        Me.TC1 = New System.Windows.Forms.TabControl()
        Me.TC1_TP1 = New System.Windows.Forms.TabPage()
        Me.DGV1 = New CustomClass.CustomDataGridView()
        Me.TC1_TP2 = New System.Windows.Forms.TabPage()
        Me.DGV4 = New CustomClass.CustomDataGridView()
        Me.B_LINK = New System.Windows.Forms.Button()
        Me.B_UNLINK = New System.Windows.Forms.Button()
        Me.GB1 = New System.Windows.Forms.GroupBox()
        Me.TP2 = New System.Windows.Forms.TabPage()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.FLP = New System.Windows.Forms.FlowLayoutPanel()
        Me.B_ATTACH = New System.Windows.Forms.Button()
        Me.B_REMOVE = New System.Windows.Forms.Button()
        Me.B_REMOVE_ALL = New System.Windows.Forms.Button()
        Me.TP3 = New System.Windows.Forms.TabPage()
        Me.DGV2 = New CustomClass.CustomDataGridView()
        Me.TP4 = New System.Windows.Forms.TabPage()
        Me.DGV3 = New CustomClass.CustomDataGridView()
        Me.DGV5 = New CustomClass.CustomDataGridView()
        Me.DGV6 = New CustomClass.CustomDataGridView()
        Me.CTMS = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CTMS_ATTACH = New System.Windows.Forms.ToolStripMenuItem()
        Me.CTMS_REMOVE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.CTMS_PRICE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.CTMS_ATTRIBUTE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.CTMS_TURN_ON = New System.Windows.Forms.ToolStripMenuItem()
        Me.CTMS_TURN_OFF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.CTMS_SET = New System.Windows.Forms.ToolStripMenuItem()
        Me.CTMS_SET_NOT = New System.Windows.Forms.ToolStripMenuItem()
        Me.CTMS_RANGE = New System.Windows.Forms.ToolStripMenuItem()
        Me.MAIN.SuspendLayout()
        Me.TC.SuspendLayout()
        Me.TP1.SuspendLayout()
        CType(Me.SC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SC.Panel1.SuspendLayout()
        Me.SC.Panel2.SuspendLayout()
        Me.SC.SuspendLayout()
        CType(Me.SC1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SC1.Panel2.SuspendLayout()
        Me.SC1.SuspendLayout()
        Me.TC1.SuspendLayout()
        Me.TC1_TP1.SuspendLayout()
        CType(Me.DGV1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TC1_TP2.SuspendLayout()
        CType(Me.DGV4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TP2.SuspendLayout()
        Me.TP3.SuspendLayout()
        CType(Me.DGV2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TP4.SuspendLayout()
        CType(Me.DGV3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CTMS.SuspendLayout()
        Me.SuspendLayout()
        '
        'MAIN
        '
        Me.MAIN.AllowMerge = False
        Me.MAIN.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.MAIN.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MAIN.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.M_NEW, Me.M_SAVE, Me.M_DELETE, Me.M_COPY, Me.M_IMPORT, Me.M_EXPORT, Me.M_ATTACH, Me.M_CLOSE})
        Me.MAIN.Location = New System.Drawing.Point(0, 0)
        Me.MAIN.Name = "MAIN"
        Me.MAIN.Size = New System.Drawing.Size(984, 24)
        Me.MAIN.TabIndex = 0
        '
        'M_NEW
        '
        Me.M_NEW.Name = "M_NEW"
        Me.M_NEW.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.M_NEW.Size = New System.Drawing.Size(42, 20)
        Me.M_NEW.Text = "New"
        '
        'M_SAVE
        '
        Me.M_SAVE.Name = "M_SAVE"
        Me.M_SAVE.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.M_SAVE.Size = New System.Drawing.Size(44, 20)
        Me.M_SAVE.Text = "Save"
        '
        'M_DELETE
        '
        Me.M_DELETE.Name = "M_DELETE"
        Me.M_DELETE.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.M_DELETE.Size = New System.Drawing.Size(53, 20)
        Me.M_DELETE.Text = "Delete"
        '
        'M_COPY
        '
        Me.M_COPY.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.M_COPY_1, Me.M_COPY_2})
        Me.M_COPY.Name = "M_COPY"
        Me.M_COPY.Size = New System.Drawing.Size(47, 20)
        Me.M_COPY.Text = "Copy"
        '
        'M_COPY_1
        '
        Me.M_COPY_1.Name = "M_COPY_1"
        Me.M_COPY_1.Size = New System.Drawing.Size(152, 22)
        Me.M_COPY_1.Text = "Copy Current"
        '
        'M_COPY_2
        '
        Me.M_COPY_2.Name = "M_COPY_2"
        Me.M_COPY_2.Size = New System.Drawing.Size(152, 22)
        Me.M_COPY_2.Text = "Copy From"
        '
        'M_IMPORT
        '
        Me.M_IMPORT.Name = "M_IMPORT"
        Me.M_IMPORT.Size = New System.Drawing.Size(56, 20)
        Me.M_IMPORT.Text = "Import"
        '
        'M_EXPORT
        '
        Me.M_EXPORT.Name = "M_EXPORT"
        Me.M_EXPORT.Size = New System.Drawing.Size(54, 20)
        Me.M_EXPORT.Text = "Export"
        '
        'M_ATTACH
        '
        Me.M_ATTACH.Name = "M_ATTACH"
        Me.M_ATTACH.Size = New System.Drawing.Size(58, 20)
        Me.M_ATTACH.Text = "Attach"
        '
        'M_CLOSE
        '
        Me.M_CLOSE.Name = "M_CLOSE"
        Me.M_CLOSE.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
        Me.M_CLOSE.Size = New System.Drawing.Size(47, 20)
        Me.M_CLOSE.Text = "Close"
        '
        'L_ID
        '
        Me.L_ID.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_ID.Location = New System.Drawing.Point(12, 34)
        Me.L_ID.Name = "L_ID"
        Me.L_ID.Size = New System.Drawing.Size(110, 23)
        Me.L_ID.TabIndex = 1
        Me.L_ID.Text = "Item ID"
        Me.L_ID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'T_ID
        '
        Me.T_ID.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.T_ID.Location = New System.Drawing.Point(128, 34)
        Me.T_ID.MaxLength = 100
        Me.T_ID.Name = "T_ID"
        Me.T_ID.Size = New System.Drawing.Size(200, 23)
        Me.T_ID.TabIndex = 2
        '
        'B_ID
        '
        Me.B_ID.Cursor = System.Windows.Forms.Cursors.Hand
        Me.B_ID.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B_ID.Location = New System.Drawing.Point(334, 34)
        Me.B_ID.Name = "B_ID"
        Me.B_ID.Size = New System.Drawing.Size(24, 23)
        Me.B_ID.TabIndex = 3
        Me.B_ID.TabStop = False
        Me.B_ID.Text = "..."
        Me.B_ID.UseVisualStyleBackColor = True
        '
        'B_F
        '
        Me.B_F.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B_F.Location = New System.Drawing.Point(364, 34)
        Me.B_F.Name = "B_F"
        Me.B_F.Size = New System.Drawing.Size(30, 23)
        Me.B_F.TabIndex = 4
        Me.B_F.TabStop = False
        Me.B_F.Text = "|<"
        Me.B_F.UseVisualStyleBackColor = True
        '
        'B_P
        '
        Me.B_P.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B_P.Location = New System.Drawing.Point(394, 34)
        Me.B_P.Name = "B_P"
        Me.B_P.Size = New System.Drawing.Size(30, 23)
        Me.B_P.TabIndex = 5
        Me.B_P.TabStop = False
        Me.B_P.Text = "<"
        Me.B_P.UseVisualStyleBackColor = True
        '
        'B_N
        '
        Me.B_N.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B_N.Location = New System.Drawing.Point(424, 34)
        Me.B_N.Name = "B_N"
        Me.B_N.Size = New System.Drawing.Size(30, 23)
        Me.B_N.TabIndex = 6
        Me.B_N.TabStop = False
        Me.B_N.Text = ">"
        Me.B_N.UseVisualStyleBackColor = True
        '
        'B_L
        '
        Me.B_L.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B_L.Location = New System.Drawing.Point(454, 34)
        Me.B_L.Name = "B_L"
        Me.B_L.Size = New System.Drawing.Size(30, 23)
        Me.B_L.TabIndex = 7
        Me.B_L.TabStop = False
        Me.B_L.Text = ">|"
        Me.B_L.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(520, 34)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 23)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Number Prefix"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'C_PREFIX
        '
        Me.C_PREFIX.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C_PREFIX.FormattingEnabled = True
        Me.C_PREFIX.Location = New System.Drawing.Point(636, 34)
        Me.C_PREFIX.Name = "C_PREFIX"
        Me.C_PREFIX.Size = New System.Drawing.Size(200, 23)
        Me.C_PREFIX.TabIndex = 9
        '
        'L_NAME_EN
        '
        Me.L_NAME_EN.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_NAME_EN.Location = New System.Drawing.Point(12, 63)
        Me.L_NAME_EN.Name = "L_NAME_EN"
        Me.L_NAME_EN.Size = New System.Drawing.Size(110, 23)
        Me.L_NAME_EN.TabIndex = 10
        Me.L_NAME_EN.Text = "Item Name"
        Me.L_NAME_EN.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'T_NAME_EN
        '
        Me.T_NAME_EN.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.T_NAME_EN.Location = New System.Drawing.Point(128, 63)
        Me.T_NAME_EN.MaxLength = 200
        Me.T_NAME_EN.Name = "T_NAME_EN"
        Me.T_NAME_EN.Size = New System.Drawing.Size(356, 23)
        Me.T_NAME_EN.TabIndex = 11
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(520, 63)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(110, 23)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Status"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'K_INC
        '
        Me.K_INC.AutoSize = True
        Me.K_INC.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.K_INC.Location = New System.Drawing.Point(636, 65)
        Me.K_INC.Name = "K_INC"
        Me.K_INC.Size = New System.Drawing.Size(68, 19)
        Me.K_INC.TabIndex = 13
        Me.K_INC.Text = "Inactive"
        Me.K_INC.UseVisualStyleBackColor = True
        '
        'L_ITE_GRO
        '
        Me.L_ITE_GRO.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_ITE_GRO.Location = New System.Drawing.Point(12, 92)
        Me.L_ITE_GRO.Name = "L_ITE_GRO"
        Me.L_ITE_GRO.Size = New System.Drawing.Size(110, 23)
        Me.L_ITE_GRO.TabIndex = 14
        Me.L_ITE_GRO.Text = "Item Group"
        Me.L_ITE_GRO.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'T_GRO
        '
        Me.T_GRO.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.T_GRO.Location = New System.Drawing.Point(128, 92)
        Me.T_GRO.MaxLength = 100
        Me.T_GRO.Name = "T_GRO"
        Me.T_GRO.Size = New System.Drawing.Size(200, 23)
        Me.T_GRO.TabIndex = 15
        '
        'B_GRO
        '
        Me.B_GRO.Cursor = System.Windows.Forms.Cursors.Hand
        Me.B_GRO.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B_GRO.Location = New System.Drawing.Point(334, 92)
        Me.B_GRO.Name = "B_GRO"
        Me.B_GRO.Size = New System.Drawing.Size(24, 23)
        Me.B_GRO.TabIndex = 16
        Me.B_GRO.TabStop = False
        Me.B_GRO.Text = "..."
        Me.B_GRO.UseVisualStyleBackColor = True
        '
        'L_UOM
        '
        Me.L_UOM.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_UOM.Location = New System.Drawing.Point(520, 92)
        Me.L_UOM.Name = "L_UOM"
        Me.L_UOM.Size = New System.Drawing.Size(110, 23)
        Me.L_UOM.TabIndex = 17
        Me.L_UOM.Text = "Unit of Measure"
        Me.L_UOM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'T_UOM
        '
        Me.T_UOM.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.T_UOM.Location = New System.Drawing.Point(636, 92)
        Me.T_UOM.MaxLength = 100
        Me.T_UOM.Name = "T_UOM"
        Me.T_UOM.Size = New System.Drawing.Size(200, 23)
        Me.T_UOM.TabIndex = 18
        '
        'B_UOM
        '
        Me.B_UOM.Cursor = System.Windows.Forms.Cursors.Hand
        Me.B_UOM.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B_UOM.Location = New System.Drawing.Point(842, 92)
        Me.B_UOM.Name = "B_UOM"
        Me.B_UOM.Size = New System.Drawing.Size(24, 23)
        Me.B_UOM.TabIndex = 19
        Me.B_UOM.TabStop = False
        Me.B_UOM.Text = "..."
        Me.B_UOM.UseVisualStyleBackColor = True
        '
        'TC
        '
        Me.TC.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TC.Controls.Add(Me.TP1)
        Me.TC.Controls.Add(Me.TP2)
        Me.TC.Controls.Add(Me.TP3)
        Me.TC.Controls.Add(Me.TP4)
        Me.TC.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TC.Location = New System.Drawing.Point(12, 124)
        Me.TC.Name = "TC"
        Me.TC.SelectedIndex = 0
        Me.TC.Size = New System.Drawing.Size(960, 476)
        Me.TC.TabIndex = 20
        '
        'TP1
        '
        Me.TP1.Controls.Add(Me.SC)
        Me.TP1.Location = New System.Drawing.Point(4, 24)
        Me.TP1.Name = "TP1"
        Me.TP1.Padding = New System.Windows.Forms.Padding(3)
        Me.TP1.Size = New System.Drawing.Size(952, 448)
        Me.TP1.TabIndex = 0
        Me.TP1.Text = "Main"
        Me.TP1.UseVisualStyleBackColor = True
        '
        'SC
        '
        Me.SC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SC.Location = New System.Drawing.Point(3, 3)
        Me.SC.Name = "SC"
        '
        'SC.Panel1
        '
        Me.SC.Panel1.Controls.Add(Me.SC1)
        '
        'SC.Panel2
        '
        Me.SC.Panel2.Controls.Add(Me.GB1)
        Me.SC.Size = New System.Drawing.Size(946, 442)
        Me.SC.SplitterDistance = 720
        Me.SC.TabIndex = 0
        '
        'SC1
        '
        Me.SC1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SC1.Location = New System.Drawing.Point(0, 0)
        Me.SC1.Name = "SC1"
        Me.SC1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SC1.Panel1
        '
        Me.SC1.Panel1.AutoScroll = True
        Me.SC1.Panel1MinSize = 0
        '
        'SC1.Panel2
        '
        Me.SC1.Panel2.Controls.Add(Me.TC1)
        Me.SC1.Panel2.Controls.Add(Me.B_LINK)
        Me.SC1.Panel2.Controls.Add(Me.B_UNLINK)
        Me.SC1.Size = New System.Drawing.Size(720, 442)
        Me.SC1.SplitterDistance = 120
        Me.SC1.TabIndex = 0
        '
        'TC1
        '
        Me.TC1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TC1.Controls.Add(Me.TC1_TP1)
        Me.TC1.Controls.Add(Me.TC1_TP2)
        Me.TC1.Location = New System.Drawing.Point(0, 0)
        Me.TC1.Name = "TC1"
        Me.TC1.SelectedIndex = 0
        Me.TC1.Size = New System.Drawing.Size(720, 286)
        Me.TC1.TabIndex = 0
        '
        'TC1_TP1
        '
        Me.TC1_TP1.Controls.Add(Me.DGV1)
        Me.TC1_TP1.Location = New System.Drawing.Point(4, 24)
        Me.TC1_TP1.Name = "TC1_TP1"
        Me.TC1_TP1.Size = New System.Drawing.Size(712, 258)
        Me.TC1_TP1.TabIndex = 0
        Me.TC1_TP1.Text = "Variants"
        Me.TC1_TP1.UseVisualStyleBackColor = True
        '
        'DGV1
        '
        Me.DGV1.AllowUserToAddRows = False
        Me.DGV1.AllowUserToResizeRows = False
        Me.DGV1.BackgroundColor = System.Drawing.Color.White
        Me.DGV1.ColumnHeadersHeight = 24
        Me.DGV1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DGV1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV1.IsDisplayRowNumber = True
        Me.DGV1.Location = New System.Drawing.Point(0, 0)
        Me.DGV1.Name = "DGV1"
        Me.DGV1.RowHeadersWidth = 18
        Me.DGV1.RowTemplate.Height = 24
        Me.DGV1.Size = New System.Drawing.Size(712, 258)
        Me.DGV1.TabIndex = 0
        '
        'TC1_TP2
        '
        Me.TC1_TP2.Controls.Add(Me.DGV4)
        Me.TC1_TP2.Location = New System.Drawing.Point(4, 24)
        Me.TC1_TP2.Name = "TC1_TP2"
        Me.TC1_TP2.Size = New System.Drawing.Size(712, 258)
        Me.TC1_TP2.TabIndex = 1
        Me.TC1_TP2.Text = "Linked Items"
        Me.TC1_TP2.UseVisualStyleBackColor = True
        '
        'DGV4
        '
        Me.DGV4.AllowUserToAddRows = False
        Me.DGV4.AllowUserToResizeRows = False
        Me.DGV4.BackgroundColor = System.Drawing.Color.White
        Me.DGV4.ColumnHeadersHeight = 24
        Me.DGV4.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DGV4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV4.IsDisplayRowNumber = True
        Me.DGV4.Location = New System.Drawing.Point(0, 0)
        Me.DGV4.Name = "DGV4"
        Me.DGV4.RowHeadersWidth = 18
        Me.DGV4.RowTemplate.Height = 24
        Me.DGV4.Size = New System.Drawing.Size(712, 258)
        Me.DGV4.TabIndex = 0
        '
        'B_LINK
        '
        Me.B_LINK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.B_LINK.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B_LINK.Location = New System.Drawing.Point(3, 290)
        Me.B_LINK.Name = "B_LINK"
        Me.B_LINK.Size = New System.Drawing.Size(75, 25)
        Me.B_LINK.TabIndex = 1
        Me.B_LINK.Text = "Link"
        Me.B_LINK.UseVisualStyleBackColor = True
        '
        'B_UNLINK
        '
        Me.B_UNLINK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.B_UNLINK.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B_UNLINK.Location = New System.Drawing.Point(84, 290)
        Me.B_UNLINK.Name = "B_UNLINK"
        Me.B_UNLINK.Size = New System.Drawing.Size(75, 25)
        Me.B_UNLINK.TabIndex = 2
        Me.B_UNLINK.Text = "Unlink"
        Me.B_UNLINK.UseVisualStyleBackColor = True
        '
        'GB1
        '
        Me.GB1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GB1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GB1.Location = New System.Drawing.Point(0, 0)
        Me.GB1.Name = "GB1"
        Me.GB1.Size = New System.Drawing.Size(222, 442)
        Me.GB1.TabIndex = 0
        Me.GB1.TabStop = False
        Me.GB1.Text = "Type"
        '
        'TP2
        '
        Me.TP2.Controls.Add(Me.Label22)
        Me.TP2.Controls.Add(Me.FLP)
        Me.TP2.Controls.Add(Me.B_ATTACH)
        Me.TP2.Controls.Add(Me.B_REMOVE)
        Me.TP2.Controls.Add(Me.B_REMOVE_ALL)
        Me.TP2.Location = New System.Drawing.Point(4, 24)
        Me.TP2.Name = "TP2"
        Me.TP2.Padding = New System.Windows.Forms.Padding(3)
        Me.TP2.Size = New System.Drawing.Size(952, 448)
        Me.TP2.TabIndex = 1
        Me.TP2.Text = "Picture"
        Me.TP2.UseVisualStyleBackColor = True
        '
        'Label22
        '
        Me.Label22.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(6, 3)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(400, 23)
        Me.Label22.TabIndex = 0
        Me.Label22.Text = "Pictures of the item"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FLP
        '
        Me.FLP.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FLP.AutoScroll = True
        Me.FLP.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.FLP.Location = New System.Drawing.Point(6, 29)
        Me.FLP.Name = "FLP"
        Me.FLP.Size = New System.Drawing.Size(940, 382)
        Me.FLP.TabIndex = 1
        '
        'B_ATTACH
        '
        Me.B_ATTACH.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.B_ATTACH.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B_ATTACH.Location = New System.Drawing.Point(6, 417)
        Me.B_ATTACH.Name = "B_ATTACH"
        Me.B_ATTACH.Size = New System.Drawing.Size(90, 25)
        Me.B_ATTACH.TabIndex = 2
        Me.B_ATTACH.Text = "Attach"
        Me.B_ATTACH.UseVisualStyleBackColor = True
        '
        'B_REMOVE
        '
        Me.B_REMOVE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.B_REMOVE.Enabled = False
        Me.B_REMOVE.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B_REMOVE.Location = New System.Drawing.Point(102, 417)
        Me.B_REMOVE.Name = "B_REMOVE"
        Me.B_REMOVE.Size = New System.Drawing.Size(90, 25)
        Me.B_REMOVE.TabIndex = 3
        Me.B_REMOVE.Text = "Remove"
        Me.B_REMOVE.UseVisualStyleBackColor = True
        '
        'B_REMOVE_ALL
        '
        Me.B_REMOVE_ALL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.B_REMOVE_ALL.Enabled = False
        Me.B_REMOVE_ALL.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B_REMOVE_ALL.Location = New System.Drawing.Point(198, 417)
        Me.B_REMOVE_ALL.Name = "B_REMOVE_ALL"
        Me.B_REMOVE_ALL.Size = New System.Drawing.Size(90, 25)
        Me.B_REMOVE_ALL.TabIndex = 4
        Me.B_REMOVE_ALL.Text = "Remove All"
        Me.B_REMOVE_ALL.UseVisualStyleBackColor = True
        '
        'TP3
        '
        Me.TP3.Controls.Add(Me.DGV2)
        Me.TP3.Location = New System.Drawing.Point(4, 24)
        Me.TP3.Name = "TP3"
        Me.TP3.Padding = New System.Windows.Forms.Padding(3)
        Me.TP3.Size = New System.Drawing.Size(952, 448)
        Me.TP3.TabIndex = 2
        Me.TP3.Text = "Specific"
        Me.TP3.UseVisualStyleBackColor = True
        '
        'DGV2
        '
        Me.DGV2.AllowUserToResizeRows = False
        Me.DGV2.BackgroundColor = System.Drawing.Color.White
        Me.DGV2.ColumnHeadersHeight = 24
        Me.DGV2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DGV2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV2.IsDisplayRowNumber = True
        Me.DGV2.Location = New System.Drawing.Point(3, 3)
        Me.DGV2.Name = "DGV2"
        Me.DGV2.RowHeadersWidth = 18
        Me.DGV2.RowTemplate.Height = 24
        Me.DGV2.Size = New System.Drawing.Size(946, 442)
        Me.DGV2.TabIndex = 0
        '
        'TP4
        '
        Me.TP4.Controls.Add(Me.DGV3)
        Me.TP4.Location = New System.Drawing.Point(4, 24)
        Me.TP4.Name = "TP4"
        Me.TP4.Padding = New System.Windows.Forms.Padding(3)
        Me.TP4.Size = New System.Drawing.Size(952, 448)
        Me.TP4.TabIndex = 3
        Me.TP4.Text = "Package"
        Me.TP4.UseVisualStyleBackColor = True
        '
        'DGV3
        '
        Me.DGV3.AllowUserToResizeRows = False
        Me.DGV3.BackgroundColor = System.Drawing.Color.White
        Me.DGV3.ColumnHeadersHeight = 24
        Me.DGV3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DGV3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV3.IsDisplayRowNumber = True
        Me.DGV3.Location = New System.Drawing.Point(3, 3)
        Me.DGV3.Name = "DGV3"
        Me.DGV3.RowHeadersWidth = 18
        Me.DGV3.RowTemplate.Height = 24
        Me.DGV3.Size = New System.Drawing.Size(946, 442)
        Me.DGV3.TabIndex = 0
        '
        'DGV5
        '
        Me.DGV5.AllowUserToAddRows = False
        Me.DGV5.ColumnCount = 8
        Me.DGV5.Name = "DGV5"
        Me.DGV5.Visible = False
        '
        'DGV6
        '
        Me.DGV6.AllowUserToAddRows = False
        Me.DGV6.ColumnCount = 12
        Me.DGV6.Name = "DGV6"
        Me.DGV6.Visible = False
        '
        'CTMS
        '
        Me.CTMS.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CTMS.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CTMS_ATTACH, Me.CTMS_REMOVE, Me.ToolStripSeparator1, Me.CTMS_PRICE, Me.ToolStripSeparator2, Me.CTMS_ATTRIBUTE, Me.ToolStripSeparator3, Me.CTMS_TURN_ON, Me.CTMS_TURN_OFF, Me.ToolStripSeparator4, Me.CTMS_SET, Me.CTMS_SET_NOT, Me.CTMS_RANGE})
        Me.CTMS.Name = "CTMS"
        Me.CTMS.Size = New System.Drawing.Size(200, 226)
        '
        'CTMS_ATTACH
        '
        Me.CTMS_ATTACH.Name = "CTMS_ATTACH"
        Me.CTMS_ATTACH.Size = New System.Drawing.Size(199, 22)
        Me.CTMS_ATTACH.Text = "Attach Picture"
        '
        'CTMS_REMOVE
        '
        Me.CTMS_REMOVE.Name = "CTMS_REMOVE"
        Me.CTMS_REMOVE.Size = New System.Drawing.Size(199, 22)
        Me.CTMS_REMOVE.Text = "Remove Picture"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(196, 6)
        '
        'CTMS_PRICE
        '
        Me.CTMS_PRICE.Name = "CTMS_PRICE"
        Me.CTMS_PRICE.Size = New System.Drawing.Size(199, 22)
        Me.CTMS_PRICE.Text = "Change Price"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(196, 6)
        '
        'CTMS_ATTRIBUTE
        '
        Me.CTMS_ATTRIBUTE.Name = "CTMS_ATTRIBUTE"
        Me.CTMS_ATTRIBUTE.Size = New System.Drawing.Size(199, 22)
        Me.CTMS_ATTRIBUTE.Text = "Attribute"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(196, 6)
        '
        'CTMS_TURN_ON
        '
        Me.CTMS_TURN_ON.Name = "CTMS_TURN_ON"
        Me.CTMS_TURN_ON.Size = New System.Drawing.Size(199, 22)
        Me.CTMS_TURN_ON.Text = "Turn On Inventory"
        '
        'CTMS_TURN_OFF
        '
        Me.CTMS_TURN_OFF.Name = "CTMS_TURN_OFF"
        Me.CTMS_TURN_OFF.Size = New System.Drawing.Size(199, 22)
        Me.CTMS_TURN_OFF.Text = "Turn Off Inventory"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(196, 6)
        '
        'CTMS_SET
        '
        Me.CTMS_SET.Name = "CTMS_SET"
        Me.CTMS_SET.Size = New System.Drawing.Size(199, 22)
        Me.CTMS_SET.Text = "Set Delivery"
        '
        'CTMS_SET_NOT
        '
        Me.CTMS_SET_NOT.Name = "CTMS_SET_NOT"
        Me.CTMS_SET_NOT.Size = New System.Drawing.Size(199, 22)
        Me.CTMS_SET_NOT.Text = "Set No Delivery"
        '
        'CTMS_RANGE
        '
        Me.CTMS_RANGE.Name = "CTMS_RANGE"
        Me.CTMS_RANGE.Size = New System.Drawing.Size(199, 22)
        Me.CTMS_RANGE.Text = "Delivery Range"
        '
        'MT_ITE_MAIN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(984, 612)
        Me.Controls.Add(Me.TC)
        Me.Controls.Add(Me.B_UOM)
        Me.Controls.Add(Me.T_UOM)
        Me.Controls.Add(Me.L_UOM)
        Me.Controls.Add(Me.B_GRO)
        Me.Controls.Add(Me.T_GRO)
        Me.Controls.Add(Me.L_ITE_GRO)
        Me.Controls.Add(Me.K_INC)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.T_NAME_EN)
        Me.Controls.Add(Me.L_NAME_EN)
        Me.Controls.Add(Me.C_PREFIX)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.B_L)
        Me.Controls.Add(Me.B_N)
        Me.Controls.Add(Me.B_P)
        Me.Controls.Add(Me.B_F)
        Me.Controls.Add(Me.B_ID)
        Me.Controls.Add(Me.T_ID)
        Me.Controls.Add(Me.L_ID)
        Me.Controls.Add(Me.MAIN)
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MAIN
        Me.Name = "MT_ITE_MAIN"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Tag = "MT_ITE_MAIN"
        Me.Text = "Item Master"
        Me.MAIN.ResumeLayout(False)
        Me.MAIN.PerformLayout()
        Me.TC.ResumeLayout(False)
        Me.TP1.ResumeLayout(False)
        Me.SC.Panel1.ResumeLayout(False)
        Me.SC.Panel2.ResumeLayout(False)
        CType(Me.SC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SC.ResumeLayout(False)
        Me.SC1.Panel2.ResumeLayout(False)
        CType(Me.SC1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SC1.ResumeLayout(False)
        Me.TC1.ResumeLayout(False)
        Me.TC1_TP1.ResumeLayout(False)
        CType(Me.DGV1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TC1_TP2.ResumeLayout(False)
        CType(Me.DGV4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TP2.ResumeLayout(False)
        Me.TP3.ResumeLayout(False)
        CType(Me.DGV2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TP4.ResumeLayout(False)
        CType(Me.DGV3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CTMS.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    ''' <summary>
    ''' Hold the price and link rows of the item loaded by Sub_ButtonPagination; they are not shown.
    ''' </summary>
    Friend WithEvents DGV5 As CustomClass.CustomDataGridView
    Friend WithEvents DGV6 As CustomClass.CustomDataGridView
End Class
End Namespace
