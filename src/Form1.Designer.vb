Imports System.IO
Imports System.IO.Compression
Imports System.Management

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Form Initialization"
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.rbp = New System.Windows.Forms.RadioButton
        Me.rbl = New System.Windows.Forms.RadioButton
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.rb6point5 = New System.Windows.Forms.RadioButton
        Me.rbwm5 = New System.Windows.Forms.RadioButton
        Me.wm6 = New System.Windows.Forms.RadioButton
        Me.Button1 = New System.Windows.Forms.Button
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.Panel17 = New System.Windows.Forms.Panel
        Me.Label18 = New System.Windows.Forms.Label
        Me.Button8 = New System.Windows.Forms.Button
        Me.Panel19 = New System.Windows.Forms.Panel
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.Label19 = New System.Windows.Forms.Label
        Me.Button9 = New System.Windows.Forms.Button
        Me.Panel23 = New System.Windows.Forms.Panel
        Me.RichTextBox2 = New System.Windows.Forms.RichTextBox
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel
        Me.Label22 = New System.Windows.Forms.Label
        Me.Button10 = New System.Windows.Forms.Button
        Me.Panel24 = New System.Windows.Forms.Panel
        Me.RichTextBox3 = New System.Windows.Forms.RichTextBox
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel
        Me.Label23 = New System.Windows.Forms.Label
        Me.Button11 = New System.Windows.Forms.Button
        Me.Panel25 = New System.Windows.Forms.Panel
        Me.Label25 = New System.Windows.Forms.Label
        Me.Button12 = New System.Windows.Forms.Button
        Me.Panel27 = New System.Windows.Forms.Panel
        Me.Label26 = New System.Windows.Forms.Label
        Me.Button13 = New System.Windows.Forms.Button
        Me.fb1 = New System.Windows.Forms.FolderBrowserDialog
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.pnthemes = New System.Windows.Forms.Panel
        Me.listpc = New System.Windows.Forms.CheckedListBox
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SetActiveThemeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyThemeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.DeleteThemeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.SellectAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UncheckAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.DeleteCheckedThemesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyAllCheckedThemesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.DownloadThemesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tbthemecount = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.tsshowing = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txthemename = New System.Windows.Forms.TextBox
        Me.lbunsupported = New System.Windows.Forms.Label
        Me.lbcopied = New System.Windows.Forms.Label
        Me.chset = New System.Windows.Forms.CheckBox
        Me.chsetblackbars = New System.Windows.Forms.CheckBox
        Me.btncopy = New System.Windows.Forms.Button
        Me.pnview = New System.Windows.Forms.Panel
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.rbsquare = New System.Windows.Forms.RadioButton
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.pbtheme = New System.Windows.Forms.PictureBox
        Me.lbthemetype = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.tsdefault = New System.Windows.Forms.ToolStripButton
        Me.tsopen = New System.Windows.Forms.ToolStripButton
        Me.tsconnect = New System.Windows.Forms.ToolStripButton
        Me.tsdevice = New System.Windows.Forms.ToolStripButton
        Me.tsview = New System.Windows.Forms.ToolStripButton
        Me.tsoptions = New System.Windows.Forms.ToolStripButton
        Me.tsdownload = New System.Windows.Forms.ToolStripButton
        Me.Panel5.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.Panel23.SuspendLayout()
        Me.Panel24.SuspendLayout()
        Me.Panel25.SuspendLayout()
        Me.Panel27.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.pnthemes.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnview.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbtheme, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'rbp
        '
        Me.rbp.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.rbp, "rbp")
        Me.rbp.ForeColor = System.Drawing.Color.White
        Me.rbp.Name = "rbp"
        Me.rbp.UseVisualStyleBackColor = False
        '
        'rbl
        '
        Me.rbl.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.rbl, "rbl")
        Me.rbl.ForeColor = System.Drawing.Color.White
        Me.rbl.Name = "rbl"
        Me.rbl.UseVisualStyleBackColor = False
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Transparent
        Me.Panel5.Controls.Add(Me.rb6point5)
        Me.Panel5.Controls.Add(Me.rbwm5)
        Me.Panel5.Controls.Add(Me.wm6)
        Me.Panel5.ForeColor = System.Drawing.Color.White
        resources.ApplyResources(Me.Panel5, "Panel5")
        Me.Panel5.Name = "Panel5"
        '
        'rb6point5
        '
        resources.ApplyResources(Me.rb6point5, "rb6point5")
        Me.rb6point5.Name = "rb6point5"
        Me.rb6point5.TabStop = True
        Me.rb6point5.UseVisualStyleBackColor = True
        '
        'rbwm5
        '
        resources.ApplyResources(Me.rbwm5, "rbwm5")
        Me.rbwm5.ForeColor = System.Drawing.Color.White
        Me.rbwm5.Name = "rbwm5"
        '
        'wm6
        '
        Me.wm6.Checked = True
        resources.ApplyResources(Me.wm6, "wm6")
        Me.wm6.ForeColor = System.Drawing.Color.White
        Me.wm6.Name = "wm6"
        Me.wm6.TabStop = True
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Maroon
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.ForeColor = System.Drawing.Color.White
        Me.Button1.Name = "Button1"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'ProgressBar1
        '
        resources.ApplyResources(Me.ProgressBar1, "ProgressBar1")
        Me.ProgressBar1.Name = "ProgressBar1"
        '
        'Panel17
        '
        Me.Panel17.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel17.Controls.Add(Me.Label18)
        Me.Panel17.Controls.Add(Me.Button8)
        resources.ApplyResources(Me.Panel17, "Panel17")
        Me.Panel17.Name = "Panel17"
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.ForeColor = System.Drawing.Color.PowderBlue
        Me.Label18.Name = "Label18"
        '
        'Button8
        '
        Me.Button8.BackColor = System.Drawing.Color.Maroon
        resources.ApplyResources(Me.Button8, "Button8")
        Me.Button8.ForeColor = System.Drawing.Color.White
        Me.Button8.Name = "Button8"
        Me.Button8.UseVisualStyleBackColor = False
        '
        'Panel19
        '
        Me.Panel19.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel19.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel19.Controls.Add(Me.RichTextBox1)
        Me.Panel19.Controls.Add(Me.LinkLabel1)
        Me.Panel19.Controls.Add(Me.Label19)
        Me.Panel19.Controls.Add(Me.Button9)
        resources.ApplyResources(Me.Panel19, "Panel19")
        Me.Panel19.Name = "Panel19"
        '
        'RichTextBox1
        '
        resources.ApplyResources(Me.RichTextBox1, "RichTextBox1")
        Me.RichTextBox1.Name = "RichTextBox1"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.LinkLabel1, "LinkLabel1")
        Me.LinkLabel1.LinkColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.TabStop = True
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.ForeColor = System.Drawing.Color.White
        Me.Label19.Name = "Label19"
        '
        'Button9
        '
        Me.Button9.BackColor = System.Drawing.Color.Maroon
        resources.ApplyResources(Me.Button9, "Button9")
        Me.Button9.ForeColor = System.Drawing.Color.White
        Me.Button9.Name = "Button9"
        Me.Button9.UseVisualStyleBackColor = False
        '
        'Panel23
        '
        Me.Panel23.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel23.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel23.Controls.Add(Me.RichTextBox2)
        Me.Panel23.Controls.Add(Me.LinkLabel2)
        Me.Panel23.Controls.Add(Me.Label22)
        Me.Panel23.Controls.Add(Me.Button10)
        resources.ApplyResources(Me.Panel23, "Panel23")
        Me.Panel23.Name = "Panel23"
        '
        'RichTextBox2
        '
        resources.ApplyResources(Me.RichTextBox2, "RichTextBox2")
        Me.RichTextBox2.Name = "RichTextBox2"
        '
        'LinkLabel2
        '
        Me.LinkLabel2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.LinkLabel2, "LinkLabel2")
        Me.LinkLabel2.LinkColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.TabStop = True
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label22, "Label22")
        Me.Label22.ForeColor = System.Drawing.Color.White
        Me.Label22.Name = "Label22"
        '
        'Button10
        '
        Me.Button10.BackColor = System.Drawing.Color.Maroon
        resources.ApplyResources(Me.Button10, "Button10")
        Me.Button10.ForeColor = System.Drawing.Color.White
        Me.Button10.Name = "Button10"
        Me.Button10.UseVisualStyleBackColor = False
        '
        'Panel24
        '
        Me.Panel24.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel24.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel24.Controls.Add(Me.RichTextBox3)
        Me.Panel24.Controls.Add(Me.LinkLabel3)
        Me.Panel24.Controls.Add(Me.Label23)
        Me.Panel24.Controls.Add(Me.Button11)
        resources.ApplyResources(Me.Panel24, "Panel24")
        Me.Panel24.Name = "Panel24"
        '
        'RichTextBox3
        '
        resources.ApplyResources(Me.RichTextBox3, "RichTextBox3")
        Me.RichTextBox3.Name = "RichTextBox3"
        '
        'LinkLabel3
        '
        Me.LinkLabel3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.LinkLabel3, "LinkLabel3")
        Me.LinkLabel3.LinkColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.TabStop = True
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label23, "Label23")
        Me.Label23.ForeColor = System.Drawing.Color.White
        Me.Label23.Name = "Label23"
        '
        'Button11
        '
        Me.Button11.BackColor = System.Drawing.Color.Maroon
        resources.ApplyResources(Me.Button11, "Button11")
        Me.Button11.ForeColor = System.Drawing.Color.White
        Me.Button11.Name = "Button11"
        Me.Button11.UseVisualStyleBackColor = False
        '
        'Panel25
        '
        Me.Panel25.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel25.Controls.Add(Me.Label25)
        Me.Panel25.Controls.Add(Me.Button12)
        resources.ApplyResources(Me.Panel25, "Panel25")
        Me.Panel25.Name = "Panel25"
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label25, "Label25")
        Me.Label25.ForeColor = System.Drawing.Color.PowderBlue
        Me.Label25.Name = "Label25"
        '
        'Button12
        '
        Me.Button12.BackColor = System.Drawing.Color.Maroon
        resources.ApplyResources(Me.Button12, "Button12")
        Me.Button12.ForeColor = System.Drawing.Color.White
        Me.Button12.Name = "Button12"
        Me.Button12.UseVisualStyleBackColor = False
        '
        'Panel27
        '
        Me.Panel27.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel27.Controls.Add(Me.Label26)
        Me.Panel27.Controls.Add(Me.Button13)
        resources.ApplyResources(Me.Panel27, "Panel27")
        Me.Panel27.Name = "Panel27"
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label26, "Label26")
        Me.Label26.ForeColor = System.Drawing.Color.PowderBlue
        Me.Label26.Name = "Label26"
        '
        'Button13
        '
        Me.Button13.BackColor = System.Drawing.Color.Maroon
        resources.ApplyResources(Me.Button13, "Button13")
        Me.Button13.ForeColor = System.Drawing.Color.White
        Me.Button13.Name = "Button13"
        Me.Button13.UseVisualStyleBackColor = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.Color.Gray
        Me.SplitContainer1.Panel1.Controls.Add(Me.pnthemes)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.Color.Black
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txthemename)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lbunsupported)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lbcopied)
        Me.SplitContainer1.Panel2.Controls.Add(Me.chset)
        Me.SplitContainer1.Panel2.Controls.Add(Me.chsetblackbars)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btncopy)
        Me.SplitContainer1.Panel2.Controls.Add(Me.pnview)
        Me.SplitContainer1.Panel2.Controls.Add(Me.PictureBox1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.pbtheme)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lbthemetype)
        '
        'pnthemes
        '
        Me.pnthemes.BackColor = System.Drawing.Color.FromArgb(CType(CType(24, Byte), Integer), CType(CType(24, Byte), Integer), CType(CType(24, Byte), Integer))
        Me.pnthemes.Controls.Add(Me.listpc)
        Me.pnthemes.Controls.Add(Me.tbthemecount)
        Me.pnthemes.Controls.Add(Me.Panel2)
        resources.ApplyResources(Me.pnthemes, "pnthemes")
        Me.pnthemes.Name = "pnthemes"
        '
        'listpc
        '
        Me.listpc.BackColor = System.Drawing.Color.FromArgb(CType(CType(24, Byte), Integer), CType(CType(24, Byte), Integer), CType(CType(24, Byte), Integer))
        Me.listpc.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.listpc.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.listpc, "listpc")
        Me.listpc.ForeColor = System.Drawing.Color.Gray
        Me.listpc.Name = "listpc"
        Me.listpc.Sorted = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetActiveThemeToolStripMenuItem, Me.CopyThemeToolStripMenuItem, Me.ToolStripSeparator2, Me.DeleteThemeToolStripMenuItem, Me.ToolStripSeparator1, Me.SellectAllToolStripMenuItem, Me.UncheckAllToolStripMenuItem, Me.ToolStripSeparator4, Me.DeleteCheckedThemesToolStripMenuItem, Me.CopyAllCheckedThemesToolStripMenuItem, Me.ToolStripSeparator3, Me.DownloadThemesToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        '
        'SetActiveThemeToolStripMenuItem
        '
        Me.SetActiveThemeToolStripMenuItem.Name = "SetActiveThemeToolStripMenuItem"
        resources.ApplyResources(Me.SetActiveThemeToolStripMenuItem, "SetActiveThemeToolStripMenuItem")
        '
        'CopyThemeToolStripMenuItem
        '
        Me.CopyThemeToolStripMenuItem.Name = "CopyThemeToolStripMenuItem"
        resources.ApplyResources(Me.CopyThemeToolStripMenuItem, "CopyThemeToolStripMenuItem")
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'DeleteThemeToolStripMenuItem
        '
        Me.DeleteThemeToolStripMenuItem.Name = "DeleteThemeToolStripMenuItem"
        resources.ApplyResources(Me.DeleteThemeToolStripMenuItem, "DeleteThemeToolStripMenuItem")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'SellectAllToolStripMenuItem
        '
        Me.SellectAllToolStripMenuItem.Name = "SellectAllToolStripMenuItem"
        resources.ApplyResources(Me.SellectAllToolStripMenuItem, "SellectAllToolStripMenuItem")
        '
        'UncheckAllToolStripMenuItem
        '
        Me.UncheckAllToolStripMenuItem.Name = "UncheckAllToolStripMenuItem"
        resources.ApplyResources(Me.UncheckAllToolStripMenuItem, "UncheckAllToolStripMenuItem")
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'DeleteCheckedThemesToolStripMenuItem
        '
        Me.DeleteCheckedThemesToolStripMenuItem.Name = "DeleteCheckedThemesToolStripMenuItem"
        resources.ApplyResources(Me.DeleteCheckedThemesToolStripMenuItem, "DeleteCheckedThemesToolStripMenuItem")
        '
        'CopyAllCheckedThemesToolStripMenuItem
        '
        Me.CopyAllCheckedThemesToolStripMenuItem.Name = "CopyAllCheckedThemesToolStripMenuItem"
        resources.ApplyResources(Me.CopyAllCheckedThemesToolStripMenuItem, "CopyAllCheckedThemesToolStripMenuItem")
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'DownloadThemesToolStripMenuItem
        '
        Me.DownloadThemesToolStripMenuItem.Name = "DownloadThemesToolStripMenuItem"
        resources.ApplyResources(Me.DownloadThemesToolStripMenuItem, "DownloadThemesToolStripMenuItem")
        '
        'tbthemecount
        '
        Me.tbthemecount.BackColor = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer))
        resources.ApplyResources(Me.tbthemecount, "tbthemecount")
        Me.tbthemecount.ForeColor = System.Drawing.Color.DarkGray
        Me.tbthemecount.Name = "tbthemecount"
        '
        'Panel2
        '
        Me.Panel2.BackgroundImage = My.Resources.Resources.toolback
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Controls.Add(Me.tsshowing)
        Me.Panel2.Name = "Panel2"
        '
        'tsshowing
        '
        Me.tsshowing.BackColor = System.Drawing.Color.Transparent
        Me.tsshowing.ForeColor = System.Drawing.Color.White
        resources.ApplyResources(Me.tsshowing, "tsshowing")
        Me.tsshowing.Name = "tsshowing"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label2.Name = "Label2"
        '
        'txthemename
        '
        resources.ApplyResources(Me.txthemename, "txthemename")
        Me.txthemename.Name = "txthemename"
        '
        'lbunsupported
        '
        resources.ApplyResources(Me.lbunsupported, "lbunsupported")
        Me.lbunsupported.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbunsupported.Name = "lbunsupported"
        '
        'lbcopied
        '
        resources.ApplyResources(Me.lbcopied, "lbcopied")
        Me.lbcopied.BackColor = System.Drawing.Color.Transparent
        Me.lbcopied.ForeColor = System.Drawing.Color.Silver
        Me.lbcopied.Name = "lbcopied"
        '
        'chset
        '
        resources.ApplyResources(Me.chset, "chset")
        Me.chset.ForeColor = System.Drawing.Color.Silver
        Me.chset.Name = "chset"
        Me.chset.UseVisualStyleBackColor = True
        '
        'chsetblackbars
        '
        resources.ApplyResources(Me.chsetblackbars, "chsetblackbars")
        Me.chsetblackbars.ForeColor = System.Drawing.Color.Silver
        Me.chsetblackbars.Name = "chsetblackbars"
        Me.chsetblackbars.UseVisualStyleBackColor = True
        '
        'btncopy
        '
        resources.ApplyResources(Me.btncopy, "btncopy")
        Me.btncopy.BackgroundImage = My.Resources.Resources.copy
        Me.btncopy.Name = "btncopy"
        Me.btncopy.UseVisualStyleBackColor = True
        '
        'pnview
        '
        Me.pnview.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnview.Controls.Add(Me.PictureBox2)
        Me.pnview.Controls.Add(Me.rbp)
        Me.pnview.Controls.Add(Me.rbsquare)
        Me.pnview.Controls.Add(Me.rbl)
        Me.pnview.Controls.Add(Me.Panel5)
        resources.ApplyResources(Me.pnview, "pnview")
        Me.pnview.Name = "pnview"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.back_with_border
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.TabStop = False
        '
        'rbsquare
        '
        resources.ApplyResources(Me.rbsquare, "rbsquare")
        Me.rbsquare.BackColor = System.Drawing.Color.Transparent
        Me.rbsquare.ForeColor = System.Drawing.Color.White
        Me.rbsquare.Name = "rbsquare"
        Me.rbsquare.TabStop = True
        Me.rbsquare.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'pbtheme
        '
        Me.pbtheme.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbtheme.Image = My.Resources.Resources.topright
        resources.ApplyResources(Me.pbtheme, "pbtheme")
        Me.pbtheme.Name = "pbtheme"
        Me.pbtheme.TabStop = False
        '
        'lbthemetype
        '
        resources.ApplyResources(Me.lbthemetype, "lbthemetype")
        Me.lbthemetype.BackColor = System.Drawing.Color.Transparent
        Me.lbthemetype.ForeColor = System.Drawing.Color.Gray
        Me.lbthemetype.Name = "lbthemetype"
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = My.Resources.Resources.backblack
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.ToolStrip1)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Name = "Label1"
        '
        'ToolStrip1
        '
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.BackgroundImage = My.Resources.Resources.toolback
        Me.ToolStrip1.CanOverflow = False
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsdefault, Me.tsopen, Me.tsconnect, Me.tsdevice, Me.tsview, Me.tsoptions, Me.tsdownload})
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'tsdefault
        '
        resources.ApplyResources(Me.tsdefault, "tsdefault")
        Me.tsdefault.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.tsdefault.Image = My.Resources.Resources.default_folder
        Me.tsdefault.Name = "tsdefault"
        '
        'tsopen
        '
        resources.ApplyResources(Me.tsopen, "tsopen")
        Me.tsopen.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.tsopen.Image = My.Resources.Resources.load
        Me.tsopen.Name = "tsopen"
        '
        'tsconnect
        '
        resources.ApplyResources(Me.tsconnect, "tsconnect")
        Me.tsconnect.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.tsconnect.Image = My.Resources.Resources.connect
        Me.tsconnect.Name = "tsconnect"
        '
        'tsdevice
        '
        resources.ApplyResources(Me.tsdevice, "tsdevice")
        Me.tsdevice.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.tsdevice.Image = My.Resources.Resources.devicep
        Me.tsdevice.Name = "tsdevice"
        '
        'tsview
        '
        resources.ApplyResources(Me.tsview, "tsview")
        Me.tsview.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.tsview.Image = My.Resources.Resources.view
        Me.tsview.Name = "tsview"
        '
        'tsoptions
        '
        resources.ApplyResources(Me.tsoptions, "tsoptions")
        Me.tsoptions.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.tsoptions.Image = My.Resources.Resources.optionsp
        Me.tsoptions.Name = "tsoptions"
        '
        'tsdownload
        '
        Me.tsdownload.ForeColor = System.Drawing.Color.White
        Me.tsdownload.Image = My.Resources.Resources.download
        resources.ApplyResources(Me.tsdownload, "tsdownload")
        Me.tsdownload.Name = "tsdownload"
        '
        'Form1
        '
        Me.BackColor = System.Drawing.Color.Black
        Me.BackgroundImage = My.Resources.Resources.back_with_border
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Panel17)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.Panel19)
        Me.Controls.Add(Me.Panel23)
        Me.Controls.Add(Me.Panel24)
        Me.Controls.Add(Me.Panel25)
        Me.Controls.Add(Me.Panel27)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "Form1"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel17.ResumeLayout(False)
        Me.Panel19.ResumeLayout(False)
        Me.Panel23.ResumeLayout(False)
        Me.Panel24.ResumeLayout(False)
        Me.Panel25.ResumeLayout(False)
        Me.Panel27.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        Me.pnthemes.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.pnview.ResumeLayout(False)
        Me.pnview.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbtheme, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region

    Private Sub CallProcess(ByVal path As String, ByVal args As String)
        Dim proc As New Process
        proc.StartInfo.FileName = path
        proc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        proc.StartInfo.Arguments = args
        proc.Start()
        ' Blocks until the helper exits, so a call from the UI thread freezes the window
        ' meanwhile.
        proc.WaitForExit()
        proc.Close()
    End Sub


End Class
