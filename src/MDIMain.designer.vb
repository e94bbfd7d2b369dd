Partial Class MDIMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MDIMain))
        Me.MenuStrip = New System.Windows.Forms.MenuStrip
        Me.StatusBar = New System.Windows.Forms.StatusStrip
        Me.tsFav = New System.Windows.Forms.ToolStrip
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RemoveFromFavoriteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.txtSearchMenu = New System.Windows.Forms.ToolStripTextBox
        Me.lblSearchMenu = New System.Windows.Forms.ToolStripLabel
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.mnuTab = New System.Windows.Forms.TabPage
        Me.tlpDBGen = New System.Windows.Forms.TableLayoutPanel
        Me.lvFavourites = New System.Windows.Forms.ListView
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.TVW = New System.Windows.Forms.TreeView
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmdAddToFav = New System.Windows.Forms.ToolStripMenuItem
        Me.cmdRemoveFav = New System.Windows.Forms.ToolStripMenuItem
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer
        Me.btnDocuments = New System.Windows.Forms.Button
        Me.btnMasterListing = New System.Windows.Forms.Button
        Me.btnFavorites = New System.Windows.Forms.Button
        Me.btnInBox = New System.Windows.Forms.Button
        Me.btnReports = New System.Windows.Forms.Button
        Me.btnTransactions = New System.Windows.Forms.Button
        Me.btnUtilities = New System.Windows.Forms.Button
        Me.btnMasters = New System.Windows.Forms.Button
        Me.btnTasks = New System.Windows.Forms.Button
        Me.mnuActions = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCloseAll = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripSeparator
        Me.mnuChangeFinancial = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuChangePwd = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.RegisterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuContactUS = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuLogOut = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMasters = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuListing = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTransactions = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuReports = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuUtility = New System.Windows.Forms.ToolStripMenuItem
        Me.tsInBox = New System.Windows.Forms.ToolStripMenuItem
        Me.tsTasks = New System.Windows.Forms.ToolStripMenuItem
        Me.cmdHome = New System.Windows.Forms.ToolStripButton
        Me.cmdHelp = New System.Windows.Forms.ToolStripButton
        Me.cmdBIDisplay = New System.Windows.Forms.ToolStripDropDownButton
        Me.DGV = New RightCLS.CustomDGV
        Me.GenDB2 = New RightCLS.GenDB
        Me.GenDB3 = New RightCLS.GenDB
        Me.GenDB4 = New RightCLS.GenDB
        Me.GenDB1 = New RightCLS.GenDB
        Me.MenuStrip.SuspendLayout()
        Me.tsFav.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.mnuTab.SuspendLayout()
        Me.tlpDBGen.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip
        '
        Me.MenuStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuActions, Me.mnuMasters, Me.mnuListing, Me.mnuTransactions, Me.mnuReports, Me.mnuUtility, Me.tsInBox, Me.tsTasks})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.MenuStrip.Size = New System.Drawing.Size(899, 26)
        Me.MenuStrip.TabIndex = 2
        Me.MenuStrip.Text = "MenuStrip1"
        '
        'StatusBar
        '
        Me.StatusBar.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.StatusBar.Location = New System.Drawing.Point(0, 541)
        Me.StatusBar.Name = "StatusBar"
        Me.StatusBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.StatusBar.Size = New System.Drawing.Size(899, 22)
        Me.StatusBar.TabIndex = 29
        Me.StatusBar.Text = "StatusStrip1"
        '
        'tsFav
        '
        Me.tsFav.AllowDrop = True
        Me.tsFav.ContextMenuStrip = Me.ContextMenuStrip2
        Me.tsFav.Dock = System.Windows.Forms.DockStyle.None
        Me.tsFav.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsFav.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdHome, Me.cmdHelp, Me.cmdBIDisplay, Me.txtSearchMenu, Me.lblSearchMenu})
        Me.tsFav.Location = New System.Drawing.Point(0, 26)
        Me.tsFav.Name = "tsFav"
        Me.tsFav.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.tsFav.Size = New System.Drawing.Size(899, 25)
        Me.tsFav.Stretch = True
        Me.tsFav.TabIndex = 30
        Me.tsFav.TabStop = True
        Me.tsFav.Text = "ToolStrip1"
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RemoveFromFavoriteToolStripMenuItem})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(194, 26)
        '
        'RemoveFromFavoriteToolStripMenuItem
        '
        Me.RemoveFromFavoriteToolStripMenuItem.Name = "RemoveFromFavoriteToolStripMenuItem"
        Me.RemoveFromFavoriteToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.RemoveFromFavoriteToolStripMenuItem.Text = "Remove From Favorite"
        '
        'txtSearchMenu
        '
        Me.txtSearchMenu.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.txtSearchMenu.Name = "txtSearchMenu"
        Me.txtSearchMenu.Size = New System.Drawing.Size(250, 25)
        '
        'lblSearchMenu
        '
        Me.lblSearchMenu.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.lblSearchMenu.Name = "lblSearchMenu"
        Me.lblSearchMenu.Size = New System.Drawing.Size(76, 22)
        Me.lblSearchMenu.Text = "Search Menu"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.mnuTab)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(645, 490)
        Me.TabControl1.TabIndex = 31
        '
        'mnuTab
        '
        Me.mnuTab.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.mnuTab.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.mnuTab.Controls.Add(Me.tlpDBGen)
        Me.mnuTab.Controls.Add(Me.lvFavourites)
        Me.mnuTab.Location = New System.Drawing.Point(4, 22)
        Me.mnuTab.Name = "mnuTab"
        Me.mnuTab.Padding = New System.Windows.Forms.Padding(3)
        Me.mnuTab.Size = New System.Drawing.Size(637, 464)
        Me.mnuTab.TabIndex = 0
        Me.mnuTab.Text = "Dashboard"
        Me.mnuTab.UseVisualStyleBackColor = True
        '
        'tlpDBGen
        '
        Me.tlpDBGen.ColumnCount = 2
        Me.tlpDBGen.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpDBGen.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpDBGen.Controls.Add(Me.GenDB2, 1, 0)
        Me.tlpDBGen.Controls.Add(Me.GenDB3, 0, 1)
        Me.tlpDBGen.Controls.Add(Me.GenDB4, 1, 1)
        Me.tlpDBGen.Controls.Add(Me.GenDB1, 0, 0)
        Me.tlpDBGen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpDBGen.Location = New System.Drawing.Point(3, 3)
        Me.tlpDBGen.Name = "tlpDBGen"
        Me.tlpDBGen.RowCount = 2
        Me.tlpDBGen.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpDBGen.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpDBGen.Size = New System.Drawing.Size(631, 458)
        Me.tlpDBGen.TabIndex = 1
        '
        'lvFavourites
        '
        Me.lvFavourites.BackColor = System.Drawing.SystemColors.Window
        Me.lvFavourites.BackgroundImageTiled = True
        Me.lvFavourites.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvFavourites.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvFavourites.Location = New System.Drawing.Point(3, 3)
        Me.lvFavourites.Name = "lvFavourites"
        Me.lvFavourites.Size = New System.Drawing.Size(631, 458)
        Me.lvFavourites.TabIndex = 0
        Me.lvFavourites.UseCompatibleStateImageBehavior = False
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.NotifyIcon1.BalloonTipText = "You have new items for approval in the inbox."
        Me.NotifyIcon1.BalloonTipTitle = "ObbeTor Inbox"
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "You have new items in the inbox."
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TableLayoutPanel1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.TabControl1)
        Me.SplitContainer1.Size = New System.Drawing.Size(899, 490)
        Me.SplitContainer1.SplitterDistance = 250
        Me.SplitContainer1.TabIndex = 33
        Me.SplitContainer1.TabStop = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnDocuments, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.btnMasterListing, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.TVW, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnFavorites, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btnInBox, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnReports, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.btnTransactions, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.btnUtilities, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.btnMasters, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.btnTasks, 0, 9)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 10
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 29.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 37.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(250, 490)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'TVW
        '
        Me.TVW.BackColor = System.Drawing.Color.AliceBlue
        Me.TVW.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TVW.CausesValidation = False
        Me.TVW.ContextMenuStrip = Me.ContextMenuStrip1
        Me.TVW.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TVW.FullRowSelect = True
        Me.TVW.HideSelection = False
        Me.TVW.HotTracking = True
        Me.TVW.ImageIndex = 0
        Me.TVW.ImageList = Me.ImageList1
        Me.TVW.Location = New System.Drawing.Point(3, 3)
        Me.TVW.Name = "TVW"
        Me.TVW.SelectedImageIndex = 0
        Me.TVW.ShowLines = False
        Me.TVW.Size = New System.Drawing.Size(244, 198)
        Me.TVW.TabIndex = 0
        Me.TVW.TabStop = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdAddToFav, Me.cmdRemoveFav})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(194, 48)
        '
        'cmdAddToFav
        '
        Me.cmdAddToFav.Name = "cmdAddToFav"
        Me.cmdAddToFav.Size = New System.Drawing.Size(193, 22)
        Me.cmdAddToFav.Text = "Add To Favorite"
        '
        'cmdRemoveFav
        '
        Me.cmdRemoveFav.Name = "cmdRemoveFav"
        Me.cmdRemoveFav.Size = New System.Drawing.Size(193, 22)
        Me.cmdRemoveFav.Text = "Remove From Favorite"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "home.png")
        Me.ImageList1.Images.SetKeyName(1, "data.png")
        Me.ImageList1.Images.SetKeyName(2, "trans.png")
        Me.ImageList1.Images.SetKeyName(3, "Report.png")
        Me.ImageList1.Images.SetKeyName(4, "Question.png")
        Me.ImageList1.Images.SetKeyName(5, "Utility.png")
        Me.ImageList1.Images.SetKeyName(6, "img_inbx.png")
        Me.ImageList1.Images.SetKeyName(7, "Item2.png")
        Me.ImageList1.Images.SetKeyName(8, "img_fav.png")
        Me.ImageList1.Images.SetKeyName(9, "List.png")
        '
        'ToolStripContainer1
        '
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.SplitContainer1)
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(899, 490)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.Size = New System.Drawing.Size(899, 541)
        Me.ToolStripContainer1.TabIndex = 35
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'ToolStripContainer1.TopToolStripPanel
        '
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.MenuStrip)
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.tsFav)
        '
        'btnDocuments
        '
        Me.btnDocuments.BackgroundImage = CType(resources.GetObject("btnDocuments.BackgroundImage"), System.Drawing.Image)
        Me.btnDocuments.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnDocuments.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnDocuments.FlatAppearance.BorderSize = 0
        Me.btnDocuments.FlatAppearance.MouseDownBackColor = System.Drawing.Color.SteelBlue
        Me.btnDocuments.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SteelBlue
        Me.btnDocuments.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDocuments.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDocuments.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnDocuments.Image = My.Resources.Resources.List
        Me.btnDocuments.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDocuments.Location = New System.Drawing.Point(0, 428)
        Me.btnDocuments.Margin = New System.Windows.Forms.Padding(0)
        Me.btnDocuments.Name = "btnDocuments"
        Me.btnDocuments.Size = New System.Drawing.Size(250, 30)
        Me.btnDocuments.TabIndex = 4
        Me.btnDocuments.Text = "          DMS"
        Me.btnDocuments.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDocuments.UseVisualStyleBackColor = True
        '
        'btnMasterListing
        '
        Me.btnMasterListing.BackgroundImage = CType(resources.GetObject("btnMasterListing.BackgroundImage"), System.Drawing.Image)
        Me.btnMasterListing.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnMasterListing.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnMasterListing.FlatAppearance.BorderSize = 0
        Me.btnMasterListing.FlatAppearance.MouseDownBackColor = System.Drawing.Color.SteelBlue
        Me.btnMasterListing.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SteelBlue
        Me.btnMasterListing.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMasterListing.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMasterListing.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnMasterListing.Image = My.Resources.Resources.List
        Me.btnMasterListing.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMasterListing.Location = New System.Drawing.Point(0, 391)
        Me.btnMasterListing.Margin = New System.Windows.Forms.Padding(0)
        Me.btnMasterListing.Name = "btnMasterListing"
        Me.btnMasterListing.Size = New System.Drawing.Size(250, 37)
        Me.btnMasterListing.TabIndex = 3
        Me.btnMasterListing.Text = "          Listing"
        Me.btnMasterListing.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMasterListing.UseVisualStyleBackColor = True
        '
        'btnFavorites
        '
        Me.btnFavorites.BackgroundImage = CType(resources.GetObject("btnFavorites.BackgroundImage"), System.Drawing.Image)
        Me.btnFavorites.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnFavorites.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnFavorites.FlatAppearance.BorderSize = 0
        Me.btnFavorites.FlatAppearance.MouseDownBackColor = System.Drawing.Color.SteelBlue
        Me.btnFavorites.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SteelBlue
        Me.btnFavorites.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFavorites.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFavorites.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnFavorites.Image = My.Resources.Resources.img_fav
        Me.btnFavorites.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFavorites.Location = New System.Drawing.Point(0, 204)
        Me.btnFavorites.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFavorites.Name = "btnFavorites"
        Me.btnFavorites.Size = New System.Drawing.Size(250, 33)
        Me.btnFavorites.TabIndex = 2
        Me.btnFavorites.Text = "          Favorites"
        Me.btnFavorites.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFavorites.UseVisualStyleBackColor = True
        '
        'btnInBox
        '
        Me.btnInBox.BackgroundImage = CType(resources.GetObject("btnInBox.BackgroundImage"), System.Drawing.Image)
        Me.btnInBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnInBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnInBox.FlatAppearance.BorderSize = 0
        Me.btnInBox.FlatAppearance.MouseDownBackColor = System.Drawing.Color.SteelBlue
        Me.btnInBox.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SteelBlue
        Me.btnInBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnInBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnInBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnInBox.Image = My.Resources.Resources.img_inbx
        Me.btnInBox.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnInBox.Location = New System.Drawing.Point(0, 237)
        Me.btnInBox.Margin = New System.Windows.Forms.Padding(0)
        Me.btnInBox.Name = "btnInBox"
        Me.btnInBox.Size = New System.Drawing.Size(250, 29)
        Me.btnInBox.TabIndex = 2
        Me.btnInBox.Text = "          Inbox"
        Me.btnInBox.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnInBox.UseVisualStyleBackColor = True
        '
        'btnReports
        '
        Me.btnReports.BackgroundImage = CType(resources.GetObject("btnReports.BackgroundImage"), System.Drawing.Image)
        Me.btnReports.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnReports.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnReports.FlatAppearance.BorderSize = 0
        Me.btnReports.FlatAppearance.MouseDownBackColor = System.Drawing.Color.SteelBlue
        Me.btnReports.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SteelBlue
        Me.btnReports.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnReports.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnReports.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnReports.Image = My.Resources.Resources.Report
        Me.btnReports.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReports.Location = New System.Drawing.Point(0, 266)
        Me.btnReports.Margin = New System.Windows.Forms.Padding(0)
        Me.btnReports.Name = "btnReports"
        Me.btnReports.Size = New System.Drawing.Size(250, 32)
        Me.btnReports.TabIndex = 2
        Me.btnReports.Text = "          Reports"
        Me.btnReports.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReports.UseVisualStyleBackColor = True
        '
        'btnTransactions
        '
        Me.btnTransactions.BackgroundImage = CType(resources.GetObject("btnTransactions.BackgroundImage"), System.Drawing.Image)
        Me.btnTransactions.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnTransactions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnTransactions.FlatAppearance.BorderSize = 0
        Me.btnTransactions.FlatAppearance.MouseDownBackColor = System.Drawing.Color.SteelBlue
        Me.btnTransactions.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SteelBlue
        Me.btnTransactions.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTransactions.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTransactions.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnTransactions.Image = My.Resources.Resources.trans
        Me.btnTransactions.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTransactions.Location = New System.Drawing.Point(0, 298)
        Me.btnTransactions.Margin = New System.Windows.Forms.Padding(0)
        Me.btnTransactions.Name = "btnTransactions"
        Me.btnTransactions.Size = New System.Drawing.Size(250, 33)
        Me.btnTransactions.TabIndex = 2
        Me.btnTransactions.Text = "          Transactions"
        Me.btnTransactions.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTransactions.UseVisualStyleBackColor = True
        '
        'btnUtilities
        '
        Me.btnUtilities.BackgroundImage = CType(resources.GetObject("btnUtilities.BackgroundImage"), System.Drawing.Image)
        Me.btnUtilities.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnUtilities.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnUtilities.FlatAppearance.BorderSize = 0
        Me.btnUtilities.FlatAppearance.MouseDownBackColor = System.Drawing.Color.SteelBlue
        Me.btnUtilities.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SteelBlue
        Me.btnUtilities.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUtilities.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUtilities.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnUtilities.Image = My.Resources.Resources.Utility
        Me.btnUtilities.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUtilities.Location = New System.Drawing.Point(0, 331)
        Me.btnUtilities.Margin = New System.Windows.Forms.Padding(0)
        Me.btnUtilities.Name = "btnUtilities"
        Me.btnUtilities.Size = New System.Drawing.Size(250, 28)
        Me.btnUtilities.TabIndex = 2
        Me.btnUtilities.Text = "          Utilities"
        Me.btnUtilities.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUtilities.UseVisualStyleBackColor = True
        '
        'btnMasters
        '
        Me.btnMasters.BackgroundImage = CType(resources.GetObject("btnMasters.BackgroundImage"), System.Drawing.Image)
        Me.btnMasters.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnMasters.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnMasters.FlatAppearance.BorderSize = 0
        Me.btnMasters.FlatAppearance.MouseDownBackColor = System.Drawing.Color.SteelBlue
        Me.btnMasters.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SteelBlue
        Me.btnMasters.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMasters.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMasters.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnMasters.Image = My.Resources.Resources.data
        Me.btnMasters.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMasters.Location = New System.Drawing.Point(0, 359)
        Me.btnMasters.Margin = New System.Windows.Forms.Padding(0)
        Me.btnMasters.Name = "btnMasters"
        Me.btnMasters.Size = New System.Drawing.Size(250, 32)
        Me.btnMasters.TabIndex = 0
        Me.btnMasters.Text = "          Masters"
        Me.btnMasters.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMasters.UseVisualStyleBackColor = True
        '
        'btnTasks
        '
        Me.btnTasks.BackgroundImage = CType(resources.GetObject("btnTasks.BackgroundImage"), System.Drawing.Image)
        Me.btnTasks.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnTasks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnTasks.FlatAppearance.BorderSize = 0
        Me.btnTasks.FlatAppearance.MouseDownBackColor = System.Drawing.Color.SteelBlue
        Me.btnTasks.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SteelBlue
        Me.btnTasks.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTasks.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTasks.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnTasks.Image = CType(resources.GetObject("btnTasks.Image"), System.Drawing.Image)
        Me.btnTasks.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTasks.Location = New System.Drawing.Point(0, 458)
        Me.btnTasks.Margin = New System.Windows.Forms.Padding(0)
        Me.btnTasks.Name = "btnTasks"
        Me.btnTasks.Size = New System.Drawing.Size(250, 32)
        Me.btnTasks.TabIndex = 5
        Me.btnTasks.Text = "          Task"
        Me.btnTasks.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTasks.UseVisualStyleBackColor = True
        Me.btnTasks.Visible = False
        '
        'mnuActions
        '
        Me.mnuActions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCloseAll, Me.ExitToolStripMenuItem, Me.mnuChangeFinancial, Me.mnuChangePwd, Me.ToolStripMenuItem2, Me.RegisterToolStripMenuItem, Me.mnuContactUS, Me.ToolStripMenuItem3, Me.mnuLogOut, Me.mnuExit})
        Me.mnuActions.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuActions.Image = CType(resources.GetObject("mnuActions.Image"), System.Drawing.Image)
        Me.mnuActions.Name = "mnuActions"
        Me.mnuActions.Size = New System.Drawing.Size(82, 22)
        Me.mnuActions.Text = "Actions"
        '
        'mnuCloseAll
        '
        Me.mnuCloseAll.Name = "mnuCloseAll"
        Me.mnuCloseAll.Size = New System.Drawing.Size(210, 22)
        Me.mnuCloseAll.Text = "Close All"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(207, 6)
        '
        'mnuChangeFinancial
        '
        Me.mnuChangeFinancial.Name = "mnuChangeFinancial"
        Me.mnuChangeFinancial.Size = New System.Drawing.Size(210, 22)
        Me.mnuChangeFinancial.Text = "Change Financial Year"
        '
        'mnuChangePwd
        '
        Me.mnuChangePwd.Name = "mnuChangePwd"
        Me.mnuChangePwd.Size = New System.Drawing.Size(210, 22)
        Me.mnuChangePwd.Text = "Change Password"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(207, 6)
        '
        'RegisterToolStripMenuItem
        '
        Me.RegisterToolStripMenuItem.Name = "RegisterToolStripMenuItem"
        Me.RegisterToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.RegisterToolStripMenuItem.Text = "Register ERP"
        '
        'mnuContactUS
        '
        Me.mnuContactUS.Name = "mnuContactUS"
        Me.mnuContactUS.Size = New System.Drawing.Size(210, 22)
        Me.mnuContactUS.Text = "Contact US"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(207, 6)
        '
        'mnuLogOut
        '
        Me.mnuLogOut.Name = "mnuLogOut"
        Me.mnuLogOut.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.mnuLogOut.Size = New System.Drawing.Size(210, 22)
        Me.mnuLogOut.Text = "Log Out"
        '
        'mnuExit
        '
        Me.mnuExit.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.mnuExit.ForeColor = System.Drawing.Color.DarkRed
        Me.mnuExit.Image = CType(resources.GetObject("mnuExit.Image"), System.Drawing.Image)
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Size = New System.Drawing.Size(210, 22)
        Me.mnuExit.Text = "Exit"
        '
        'mnuMasters
        '
        Me.mnuMasters.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuMasters.Image = CType(resources.GetObject("mnuMasters.Image"), System.Drawing.Image)
        Me.mnuMasters.Name = "mnuMasters"
        Me.mnuMasters.Size = New System.Drawing.Size(86, 22)
        Me.mnuMasters.Text = "Masters"
        '
        'mnuListing
        '
        Me.mnuListing.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuListing.Image = My.Resources.Resources.List
        Me.mnuListing.Name = "mnuListing"
        Me.mnuListing.Size = New System.Drawing.Size(76, 22)
        Me.mnuListing.Text = "Listing"
        '
        'mnuTransactions
        '
        Me.mnuTransactions.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuTransactions.Image = CType(resources.GetObject("mnuTransactions.Image"), System.Drawing.Image)
        Me.mnuTransactions.Name = "mnuTransactions"
        Me.mnuTransactions.Size = New System.Drawing.Size(112, 22)
        Me.mnuTransactions.Text = "Transactions"
        '
        'mnuReports
        '
        Me.mnuReports.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuReports.Image = CType(resources.GetObject("mnuReports.Image"), System.Drawing.Image)
        Me.mnuReports.Name = "mnuReports"
        Me.mnuReports.Size = New System.Drawing.Size(84, 22)
        Me.mnuReports.Text = "Reports"
        '
        'mnuUtility
        '
        Me.mnuUtility.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuUtility.Image = CType(resources.GetObject("mnuUtility.Image"), System.Drawing.Image)
        Me.mnuUtility.Name = "mnuUtility"
        Me.mnuUtility.Size = New System.Drawing.Size(86, 22)
        Me.mnuUtility.Text = "Utilities"
        '
        'tsInBox
        '
        Me.tsInBox.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsInBox.Image = CType(resources.GetObject("tsInBox.Image"), System.Drawing.Image)
        Me.tsInBox.Name = "tsInBox"
        Me.tsInBox.Size = New System.Drawing.Size(71, 22)
        Me.tsInBox.Text = "&Inbox"
        '
        'tsTasks
        '
        Me.tsTasks.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsTasks.Image = CType(resources.GetObject("tsTasks.Image"), System.Drawing.Image)
        Me.tsTasks.Name = "tsTasks"
        Me.tsTasks.Size = New System.Drawing.Size(62, 22)
        Me.tsTasks.Text = "&Task"
        Me.tsTasks.Visible = False
        '
        'cmdHome
        '
        Me.cmdHome.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdHome.Image = CType(resources.GetObject("cmdHome.Image"), System.Drawing.Image)
        Me.cmdHome.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdHome.Name = "cmdHome"
        Me.cmdHome.Size = New System.Drawing.Size(23, 22)
        Me.cmdHome.Text = "Show Menu List"
        '
        'cmdHelp
        '
        Me.cmdHelp.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.cmdHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdHelp.Image = CType(resources.GetObject("cmdHelp.Image"), System.Drawing.Image)
        Me.cmdHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.cmdHelp.Size = New System.Drawing.Size(23, 22)
        Me.cmdHelp.Text = "Help"
        Me.cmdHelp.ToolTipText = "Help (Press F1)"
        '
        'cmdBIDisplay
        '
        Me.cmdBIDisplay.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdBIDisplay.Image = My.Resources.Resources.Reports
        Me.cmdBIDisplay.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdBIDisplay.Name = "cmdBIDisplay"
        Me.cmdBIDisplay.Size = New System.Drawing.Size(29, 22)
        Me.cmdBIDisplay.Text = "BI display"
        '
        'DGV
        '
        Me.DGV.AllowDownOnEnterKey = False
        Me.DGV.AllowEnterKeyOnColumn = -1
        Me.DGV.AllowLNoChange = True
        Me.DGV.AllowUserToAddRows = False
        Me.DGV.AllowUserToDeleteRows = False
        Me.DGV.BackgroundColor = System.Drawing.Color.AliceBlue
        Me.DGV.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DGV.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.DGV.EnableHeadersVisualStyles = False
        Me.DGV.GridColor = System.Drawing.Color.AliceBlue
        Me.DGV.HelpMode = False
        Me.DGV.IsAccountingVoucher = False
        Me.DGV.Location = New System.Drawing.Point(635, 0)
        Me.DGV.MultiSelect = False
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.RowHeadersVisible = False
        Me.DGV.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.Size = New System.Drawing.Size(255, 180)
        Me.DGV.TabIndex = 37
        Me.DGV.TabStop = False
        Me.DGV.Visible = False
        '
        'GenDB2
        '
        Me.GenDB2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GenDB2.BackColor = System.Drawing.Color.AliceBlue
        Me.GenDB2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GenDB2.Location = New System.Drawing.Point(315, 0)
        Me.GenDB2.Margin = New System.Windows.Forms.Padding(0)
        Me.GenDB2.MinimumSize = New System.Drawing.Size(300, 200)
        Me.GenDB2.Name = "GenDB2"
        Me.GenDB2.Size = New System.Drawing.Size(316, 229)
        Me.GenDB2.TabIndex = 1
        '
        'GenDB3
        '
        Me.GenDB3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GenDB3.BackColor = System.Drawing.Color.AliceBlue
        Me.GenDB3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GenDB3.Location = New System.Drawing.Point(0, 229)
        Me.GenDB3.Margin = New System.Windows.Forms.Padding(0)
        Me.GenDB3.MinimumSize = New System.Drawing.Size(300, 200)
        Me.GenDB3.Name = "GenDB3"
        Me.GenDB3.Size = New System.Drawing.Size(315, 229)
        Me.GenDB3.TabIndex = 2
        '
        'GenDB4
        '
        Me.GenDB4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GenDB4.BackColor = System.Drawing.Color.AliceBlue
        Me.GenDB4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GenDB4.Location = New System.Drawing.Point(315, 229)
        Me.GenDB4.Margin = New System.Windows.Forms.Padding(0)
        Me.GenDB4.MinimumSize = New System.Drawing.Size(300, 200)
        Me.GenDB4.Name = "GenDB4"
        Me.GenDB4.Size = New System.Drawing.Size(316, 229)
        Me.GenDB4.TabIndex = 3
        '
        'GenDB1
        '
        Me.GenDB1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GenDB1.BackColor = System.Drawing.Color.AliceBlue
        Me.GenDB1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GenDB1.Location = New System.Drawing.Point(0, 0)
        Me.GenDB1.Margin = New System.Windows.Forms.Padding(0)
        Me.GenDB1.MinimumSize = New System.Drawing.Size(300, 200)
        Me.GenDB1.Name = "GenDB1"
        Me.GenDB1.Size = New System.Drawing.Size(315, 229)
        Me.GenDB1.TabIndex = 4
        '
        'MDIMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.ClientSize = New System.Drawing.Size(899, 563)
        Me.Controls.Add(Me.DGV)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Controls.Add(Me.StatusBar)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.Name = "MDIMain"
        Me.Text = "ObbeTor"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.tsFav.ResumeLayout(False)
        Me.tsFav.PerformLayout()
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.mnuTab.ResumeLayout(False)
        Me.tlpDBGen.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
