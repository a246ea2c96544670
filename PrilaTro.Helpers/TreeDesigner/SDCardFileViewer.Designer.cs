namespace PrilaTro.TreeDesigner
{
    partial class SDCardFileViewer
    {
        /// <summary> 
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(SDCardFileViewer));
            this.barBasicToolbar = new System.Windows.Forms.ToolStrip();
            this.sbtnRefresh = new System.Windows.Forms.ToolStripButton();
            this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.sbtnOpen = new System.Windows.Forms.ToolStripSplitButton();
            this.smnuWordPad = new System.Windows.Forms.ToolStripMenuItem();
            this.smnuExcel = new System.Windows.Forms.ToolStripMenuItem();
            this.sbtnSaveToDisk = new System.Windows.Forms.ToolStripButton();
            this.toolStripSeparator3 = new System.Windows.Forms.ToolStripSeparator();
            this.sbtnDelete = new System.Windows.Forms.ToolStripButton();
            this.sbtnDeleteAll = new System.Windows.Forms.ToolStripButton();
            this.toolStripSeparator2 = new System.Windows.Forms.ToolStripSeparator();
            this.sbtnSearch = new System.Windows.Forms.ToolStripButton();
            this.toolStripSeparator4 = new System.Windows.Forms.ToolStripSeparator();
            this.ddView = new System.Windows.Forms.ToolStripDropDownButton();
            this.smnuTiles = new System.Windows.Forms.ToolStripMenuItem();
            this.smnuIcons = new System.Windows.Forms.ToolStripMenuItem();
            this.smnuList = new System.Windows.Forms.ToolStripMenuItem();
            this.smnuDetails = new System.Windows.Forms.ToolStripMenuItem();
            this.ddArrangeIcons = new System.Windows.Forms.ToolStripDropDownButton();
            this.smnuArrangeByName = new System.Windows.Forms.ToolStripMenuItem();
            this.smnuArrangeByDate = new System.Windows.Forms.ToolStripMenuItem();
            this.smnuArrangeBySize = new System.Windows.Forms.ToolStripMenuItem();
            this.lvFiles = new System.Windows.Forms.ListView();
            this.colName = new System.Windows.Forms.ColumnHeader();
            this.colSize = new System.Windows.Forms.ColumnHeader();
            this.colDate = new System.Windows.Forms.ColumnHeader();
            this.mnuContext = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.cmnuOpen = new System.Windows.Forms.ToolStripMenuItem();
            this.cmnuOpenWith = new System.Windows.Forms.ToolStripMenuItem();
            this.cmnuNotepad = new System.Windows.Forms.ToolStripMenuItem();
            this.cmnuWordPad = new System.Windows.Forms.ToolStripMenuItem();
            this.cmnuExcel = new System.Windows.Forms.ToolStripMenuItem();
            this.cmnuSaveToDisk = new System.Windows.Forms.ToolStripMenuItem();
            this.separator1 = new System.Windows.Forms.ToolStripSeparator();
            this.cmnuDelete = new System.Windows.Forms.ToolStripMenuItem();
            this.cmnuView = new System.Windows.Forms.ToolStripMenuItem();
            this.cmnuTiles = new System.Windows.Forms.ToolStripMenuItem();
            this.cmnuIcons = new System.Windows.Forms.ToolStripMenuItem();
            this.cmnuList = new System.Windows.Forms.ToolStripMenuItem();
            this.cmnuDetails = new System.Windows.Forms.ToolStripMenuItem();
            this.separator2 = new System.Windows.Forms.ToolStripSeparator();
            this.cmnuArrangeIcons = new System.Windows.Forms.ToolStripMenuItem();
            this.cmnuArrangeByName = new System.Windows.Forms.ToolStripMenuItem();
            this.cmnuArrangeByDate = new System.Windows.Forms.ToolStripMenuItem();
            this.cmnuArrangeBySize = new System.Windows.Forms.ToolStripMenuItem();
            this.cmnuRefresh = new System.Windows.Forms.ToolStripMenuItem();
            this.separator3 = new System.Windows.Forms.ToolStripSeparator();
            this.cmnuDeleteAll = new System.Windows.Forms.ToolStripMenuItem();
            this.largeIcons = new System.Windows.Forms.ImageList(this.components);
            this.smallIcons = new System.Windows.Forms.ImageList(this.components);
            this.extraLargeIcons = new System.Windows.Forms.ImageList(this.components);
            this.dlgSave = new System.Windows.Forms.SaveFileDialog();
            this.dlgSaveMultiple = new System.Windows.Forms.FolderBrowserDialog();
            this.barBasicToolbar.SuspendLayout();
            this.mnuContext.SuspendLayout();
            this.SuspendLayout();
            // 
            // barBasicToolbar
            // 
            this.barBasicToolbar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden;
            this.barBasicToolbar.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.sbtnRefresh,
            this.toolStripSeparator1,
            this.sbtnOpen,
            this.sbtnSaveToDisk,
            this.toolStripSeparator3,
            this.sbtnDelete,
            this.sbtnDeleteAll,
            this.toolStripSeparator2,
            this.sbtnSearch,
            this.toolStripSeparator4,
            this.ddView,
            this.ddArrangeIcons});
            this.barBasicToolbar.Location = new System.Drawing.Point(0, 0);
            this.barBasicToolbar.Name = "barBasicToolbar";
            this.barBasicToolbar.Size = new System.Drawing.Size(701, 25);
            this.barBasicToolbar.TabIndex = 0;
            this.barBasicToolbar.Text = "toolStrip1";
            // 
            // sbtnRefresh
            // 
            this.sbtnRefresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.sbtnRefresh.Image = global::PrilaTro.TreeDesigner.Properties.Resources.Refresh16;
            this.sbtnRefresh.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.sbtnRefresh.Name = "sbtnRefresh";
            this.sbtnRefresh.Size = new System.Drawing.Size(23, 22);
            this.sbtnRefresh.Text = "Refresh";
            this.sbtnRefresh.Click += new System.EventHandler(this.sbtnRefresh_Click);
            // 
            // toolStripSeparator1
            // 
            this.toolStripSeparator1.Name = "toolStripSeparator1";
            this.toolStripSeparator1.Size = new System.Drawing.Size(6, 25);
            // 
            // sbtnOpen
            // 
            this.sbtnOpen.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.smnuWordPad,
            this.smnuExcel});
            this.sbtnOpen.Image = global::PrilaTro.TreeDesigner.Properties.Resources.NotePad16;
            this.sbtnOpen.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.sbtnOpen.Name = "sbtnOpen";
            this.sbtnOpen.Size = new System.Drawing.Size(65, 22);
            this.sbtnOpen.Text = "Open";
            this.sbtnOpen.ButtonClick += new System.EventHandler(this.sbtnOpen_ButtonClick);
            // 
            // smnuWordPad
            // 
            this.smnuWordPad.Image = global::PrilaTro.TreeDesigner.Properties.Resources.WordPad16;
            this.smnuWordPad.Name = "smnuWordPad";
            this.smnuWordPad.Size = new System.Drawing.Size(178, 22);
            this.smnuWordPad.Text = "WordPad";
            this.smnuWordPad.Click += new System.EventHandler(this.smnuWordPad_Click);
            // 
            // smnuExcel
            // 
            this.smnuExcel.Image = global::PrilaTro.TreeDesigner.Properties.Resources.Excel16;
            this.smnuExcel.Name = "smnuExcel";
            this.smnuExcel.Size = new System.Drawing.Size(178, 22);
            this.smnuExcel.Text = "Microsoft Office Excel";
            this.smnuExcel.Click += new System.EventHandler(this.smnuExcel_Click);
            // 
            // sbtnSaveToDisk
            // 
            this.sbtnSaveToDisk.Image = global::PrilaTro.TreeDesigner.Properties.Resources.Save16;
            this.sbtnSaveToDisk.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.sbtnSaveToDisk.Name = "sbtnSaveToDisk";
            this.sbtnSaveToDisk.Size = new System.Drawing.Size(98, 22);
            this.sbtnSaveToDisk.Text = "Save to Disk...";
            this.sbtnSaveToDisk.Click += new System.EventHandler(this.sbtnSaveToDisk_Click);
            // 
            // toolStripSeparator3
            // 
            this.toolStripSeparator3.Name = "toolStripSeparator3";
            this.toolStripSeparator3.Size = new System.Drawing.Size(6, 25);
            // 
            // sbtnDelete
            // 
            this.sbtnDelete.Image = global::PrilaTro.TreeDesigner.Properties.Resources.Delete16;
            this.sbtnDelete.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.sbtnDelete.Name = "sbtnDelete";
            this.sbtnDelete.Size = new System.Drawing.Size(58, 22);
            this.sbtnDelete.Text = "Delete";
            this.sbtnDelete.Click += new System.EventHandler(this.sbtnDelete_Click);
            // 
            // sbtnDeleteAll
            // 
            this.sbtnDeleteAll.Image = global::PrilaTro.TreeDesigner.Properties.Resources.DeleteAll16;
            this.sbtnDeleteAll.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.sbtnDeleteAll.Name = "sbtnDeleteAll";
            this.sbtnDeleteAll.Size = new System.Drawing.Size(108, 22);
            this.sbtnDeleteAll.Text = "Erase SD Card...";
            this.sbtnDeleteAll.Click += new System.EventHandler(this.sbtnDeleteAll_Click);
            // 
            // toolStripSeparator2
            // 
            this.toolStripSeparator2.Name = "toolStripSeparator2";
            this.toolStripSeparator2.Size = new System.Drawing.Size(6, 25);
            // 
            // sbtnSearch
            // 
            this.sbtnSearch.Image = global::PrilaTro.TreeDesigner.Properties.Resources.Search16;
            this.sbtnSearch.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.sbtnSearch.Name = "sbtnSearch";
            this.sbtnSearch.Size = new System.Drawing.Size(72, 22);
            this.sbtnSearch.Text = "Search...";
            this.sbtnSearch.Click += new System.EventHandler(this.sbtnSearch_Click);
            // 
            // toolStripSeparator4
            // 
            this.toolStripSeparator4.Name = "toolStripSeparator4";
            this.toolStripSeparator4.Size = new System.Drawing.Size(6, 25);
            // 
            // ddView
            // 
            this.ddView.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.smnuTiles,
            this.smnuIcons,
            this.smnuList,
            this.smnuDetails});
            this.ddView.Image = global::PrilaTro.TreeDesigner.Properties.Resources.ViewIcons16;
            this.ddView.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.ddView.Name = "ddView";
            this.ddView.Size = new System.Drawing.Size(58, 22);
            this.ddView.Text = "View";
            this.ddView.DropDownOpening += new System.EventHandler(this.ddView_DropDownOpening);
            // 
            // smnuTiles
            // 
            this.smnuTiles.Name = "smnuTiles";
            this.smnuTiles.Size = new System.Drawing.Size(106, 22);
            this.smnuTiles.Text = "Tiles";
            this.smnuTiles.Click += new System.EventHandler(this.smnuTiles_Click);
            // 
            // smnuIcons
            // 
            this.smnuIcons.Name = "smnuIcons";
            this.smnuIcons.Size = new System.Drawing.Size(106, 22);
            this.smnuIcons.Text = "Icons";
            this.smnuIcons.Click += new System.EventHandler(this.smnuIcons_Click);
            // 
            // smnuList
            // 
            this.smnuList.Name = "smnuList";
            this.smnuList.Size = new System.Drawing.Size(106, 22);
            this.smnuList.Text = "List";
            this.smnuList.Click += new System.EventHandler(this.smnuList_Click);
            // 
            // smnuDetails
            // 
            this.smnuDetails.Checked = true;
            this.smnuDetails.CheckState = System.Windows.Forms.CheckState.Checked;
            this.smnuDetails.Name = "smnuDetails";
            this.smnuDetails.Size = new System.Drawing.Size(106, 22);
            this.smnuDetails.Text = "Details";
            this.smnuDetails.Click += new System.EventHandler(this.smnuDetails_Click);
            // 
            // ddArrangeIcons
            // 
            this.ddArrangeIcons.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.smnuArrangeByName,
            this.smnuArrangeByDate,
            this.smnuArrangeBySize});
            this.ddArrangeIcons.Image = ((System.Drawing.Image)(resources.GetObject("ddArrangeIcons.Image")));
            this.ddArrangeIcons.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.ddArrangeIcons.Name = "ddArrangeIcons";
            this.ddArrangeIcons.Size = new System.Drawing.Size(104, 22);
            this.ddArrangeIcons.Text = "Arrange Icons";
            this.ddArrangeIcons.DropDownOpening += new System.EventHandler(this.ddArrangeIcons_DropDownOpening);
            // 
            // smnuArrangeByName
            // 
            this.smnuArrangeByName.Checked = true;
            this.smnuArrangeByName.CheckState = System.Windows.Forms.CheckState.Checked;
            this.smnuArrangeByName.Name = "smnuArrangeByName";
            this.smnuArrangeByName.Size = new System.Drawing.Size(139, 22);
            this.smnuArrangeByName.Text = "Name";
            this.smnuArrangeByName.Click += new System.EventHandler(this.smnuArrangeByName_Click);
            // 
            // smnuArrangeByDate
            // 
            this.smnuArrangeByDate.Name = "smnuArrangeByDate";
            this.smnuArrangeByDate.Size = new System.Drawing.Size(139, 22);
            this.smnuArrangeByDate.Text = "Date Created";
            this.smnuArrangeByDate.Click += new System.EventHandler(this.smnuArrangeByDate_Click);
            // 
            // smnuArrangeBySize
            // 
            this.smnuArrangeBySize.Name = "smnuArrangeBySize";
            this.smnuArrangeBySize.Size = new System.Drawing.Size(139, 22);
            this.smnuArrangeBySize.Text = "Size";
            this.smnuArrangeBySize.Click += new System.EventHandler(this.smnuArrangeBySize_Click);
            // 
            // lvFiles
            // 
            this.lvFiles.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.colName,
            this.colSize,
            this.colDate});
            this.lvFiles.ContextMenuStrip = this.mnuContext;
            this.lvFiles.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lvFiles.HideSelection = false;
            this.lvFiles.LargeImageList = this.largeIcons;
            this.lvFiles.Location = new System.Drawing.Point(0, 25);
            this.lvFiles.Name = "lvFiles";
            this.lvFiles.Size = new System.Drawing.Size(701, 380);
            this.lvFiles.SmallImageList = this.smallIcons;
            this.lvFiles.TabIndex = 2;
            this.lvFiles.UseCompatibleStateImageBehavior = false;
            this.lvFiles.View = System.Windows.Forms.View.Details;
            this.lvFiles.ColumnClick += new System.Windows.Forms.ColumnClickEventHandler(this.lvFiles_ColumnClick);
            this.lvFiles.ItemActivate += new System.EventHandler(this.lvFiles_ItemActivate);
            this.lvFiles.SelectedIndexChanged += new System.EventHandler(this.lvFiles_SelectedIndexChanged);
            // 
            // colName
            // 
            this.colName.Text = "Name";
            this.colName.Width = 250;
            // 
            // colSize
            // 
            this.colSize.Text = "Size";
            this.colSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.colSize.Width = 100;
            // 
            // colDate
            // 
            this.colDate.Text = "Date Created";
            this.colDate.Width = 150;
            // 
            // mnuContext
            // 
            this.mnuContext.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.cmnuOpen,
            this.cmnuOpenWith,
            this.cmnuSaveToDisk,
            this.separator1,
            this.cmnuDelete,
            this.cmnuView,
            this.separator2,
            this.cmnuArrangeIcons,
            this.cmnuRefresh,
            this.separator3,
            this.cmnuDeleteAll});
            this.mnuContext.Name = "mnuContext";
            this.mnuContext.Size = new System.Drawing.Size(146, 198);
            this.mnuContext.Opening += new System.ComponentModel.CancelEventHandler(this.mnuContext_Opening);
            // 
            // cmnuOpen
            // 
            this.cmnuOpen.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.cmnuOpen.Image = global::PrilaTro.TreeDesigner.Properties.Resources.NotePad16;
            this.cmnuOpen.Name = "cmnuOpen";
            this.cmnuOpen.Size = new System.Drawing.Size(145, 22);
            this.cmnuOpen.Text = "Open";
            this.cmnuOpen.Click += new System.EventHandler(this.sbtnOpen_ButtonClick);
            // 
            // cmnuOpenWith
            // 
            this.cmnuOpenWith.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.cmnuNotepad,
            this.cmnuWordPad,
            this.cmnuExcel});
            this.cmnuOpenWith.Name = "cmnuOpenWith";
            this.cmnuOpenWith.Size = new System.Drawing.Size(145, 22);
            this.cmnuOpenWith.Text = "Open With";
            // 
            // cmnuNotepad
            // 
            this.cmnuNotepad.Image = global::PrilaTro.TreeDesigner.Properties.Resources.NotePad16;
            this.cmnuNotepad.Name = "cmnuNotepad";
            this.cmnuNotepad.Size = new System.Drawing.Size(178, 22);
            this.cmnuNotepad.Text = "Notepad";
            this.cmnuNotepad.Click += new System.EventHandler(this.sbtnOpen_ButtonClick);
            // 
            // cmnuWordPad
            // 
            this.cmnuWordPad.Image = global::PrilaTro.TreeDesigner.Properties.Resources.WordPad16;
            this.cmnuWordPad.Name = "cmnuWordPad";
            this.cmnuWordPad.Size = new System.Drawing.Size(178, 22);
            this.cmnuWordPad.Text = "WordPad";
            this.cmnuWordPad.Click += new System.EventHandler(this.smnuWordPad_Click);
            // 
            // cmnuExcel
            // 
            this.cmnuExcel.Image = global::PrilaTro.TreeDesigner.Properties.Resources.Excel16;
            this.cmnuExcel.Name = "cmnuExcel";
            this.cmnuExcel.Size = new System.Drawing.Size(178, 22);
            this.cmnuExcel.Text = "Microsoft Office Excel";
            this.cmnuExcel.Click += new System.EventHandler(this.smnuExcel_Click);
            // 
            // cmnuSaveToDisk
            // 
            this.cmnuSaveToDisk.Image = global::PrilaTro.TreeDesigner.Properties.Resources.Save16;
            this.cmnuSaveToDisk.Name = "cmnuSaveToDisk";
            this.cmnuSaveToDisk.Size = new System.Drawing.Size(145, 22);
            this.cmnuSaveToDisk.Text = "Save to Disk...";
            this.cmnuSaveToDisk.Click += new System.EventHandler(this.sbtnSaveToDisk_Click);
            // 
            // separator1
            // 
            this.separator1.Name = "separator1";
            this.separator1.Size = new System.Drawing.Size(142, 6);
            // 
            // cmnuDelete
            // 
            this.cmnuDelete.Image = global::PrilaTro.TreeDesigner.Properties.Resources.Delete16;
            this.cmnuDelete.Name = "cmnuDelete";
            this.cmnuDelete.Size = new System.Drawing.Size(145, 22);
            this.cmnuDelete.Text = "Delete";
            this.cmnuDelete.Click += new System.EventHandler(this.sbtnDelete_Click);
            // 
            // cmnuView
            // 
            this.cmnuView.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.cmnuTiles,
            this.cmnuIcons,
            this.cmnuList,
            this.cmnuDetails});
            this.cmnuView.Image = global::PrilaTro.TreeDesigner.Properties.Resources.ViewIcons16;
            this.cmnuView.Name = "cmnuView";
            this.cmnuView.Size = new System.Drawing.Size(145, 22);
            this.cmnuView.Text = "View";
            // 
            // cmnuTiles
            // 
            this.cmnuTiles.Name = "cmnuTiles";
            this.cmnuTiles.Size = new System.Drawing.Size(106, 22);
            this.cmnuTiles.Text = "Tiles";
            this.cmnuTiles.Click += new System.EventHandler(this.smnuTiles_Click);
            // 
            // cmnuIcons
            // 
            this.cmnuIcons.Name = "cmnuIcons";
            this.cmnuIcons.Size = new System.Drawing.Size(106, 22);
            this.cmnuIcons.Text = "Icons";
            this.cmnuIcons.Click += new System.EventHandler(this.smnuIcons_Click);
            // 
            // cmnuList
            // 
            this.cmnuList.Name = "cmnuList";
            this.cmnuList.Size = new System.Drawing.Size(106, 22);
            this.cmnuList.Text = "List";
            this.cmnuList.Click += new System.EventHandler(this.smnuList_Click);
            // 
            // cmnuDetails
            // 
            this.cmnuDetails.Name = "cmnuDetails";
            this.cmnuDetails.Size = new System.Drawing.Size(106, 22);
            this.cmnuDetails.Text = "Details";
            this.cmnuDetails.Click += new System.EventHandler(this.smnuDetails_Click);
            // 
            // separator2
            // 
            this.separator2.Name = "separator2";
            this.separator2.Size = new System.Drawing.Size(142, 6);
            // 
            // cmnuArrangeIcons
            // 
            this.cmnuArrangeIcons.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.cmnuArrangeByName,
            this.cmnuArrangeByDate,
            this.cmnuArrangeBySize});
            this.cmnuArrangeIcons.Image = global::PrilaTro.TreeDesigner.Properties.Resources.ArrangeIcons16;
            this.cmnuArrangeIcons.Name = "cmnuArrangeIcons";
            this.cmnuArrangeIcons.Size = new System.Drawing.Size(145, 22);
            this.cmnuArrangeIcons.Text = "Arrange Icons";
            // 
            // cmnuArrangeByName
            // 
            this.cmnuArrangeByName.Name = "cmnuArrangeByName";
            this.cmnuArrangeByName.Size = new System.Drawing.Size(139, 22);
            this.cmnuArrangeByName.Text = "Name";
            this.cmnuArrangeByName.Click += new System.EventHandler(this.smnuArrangeByName_Click);
            // 
            // cmnuArrangeByDate
            // 
            this.cmnuArrangeByDate.Name = "cmnuArrangeByDate";
            this.cmnuArrangeByDate.Size = new System.Drawing.Size(139, 22);
            this.cmnuArrangeByDate.Text = "Date Created";
            this.cmnuArrangeByDate.Click += new System.EventHandler(this.smnuArrangeByDate_Click);
            // 
            // cmnuArrangeBySize
            // 
            this.cmnuArrangeBySize.Name = "cmnuArrangeBySize";
            this.cmnuArrangeBySize.Size = new System.Drawing.Size(139, 22);
            this.cmnuArrangeBySize.Text = "Size";
            this.cmnuArrangeBySize.Click += new System.EventHandler(this.smnuArrangeBySize_Click);
            // 
            // cmnuRefresh
            // 
            this.cmnuRefresh.Image = global::PrilaTro.TreeDesigner.Properties.Resources.Refresh16;
            this.cmnuRefresh.Name = "cmnuRefresh";
            this.cmnuRefresh.Size = new System.Drawing.Size(145, 22);
            this.cmnuRefresh.Text = "Refresh";
            this.cmnuRefresh.Click += new System.EventHandler(this.sbtnRefresh_Click);
            // 
            // separator3
            // 
            this.separator3.Name = "separator3";
            this.separator3.Size = new System.Drawing.Size(142, 6);
            // 
            // cmnuDeleteAll
            // 
            this.cmnuDeleteAll.Image = global::PrilaTro.TreeDesigner.Properties.Resources.DeleteAll16;
            this.cmnuDeleteAll.Name = "cmnuDeleteAll";
            this.cmnuDeleteAll.Size = new System.Drawing.Size(145, 22);
            this.cmnuDeleteAll.Text = "Erase SD Card";
            this.cmnuDeleteAll.Click += new System.EventHandler(this.sbtnDeleteAll_Click);
            // 
            // largeIcons
            // 
            this.largeIcons.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("largeIcons.ImageStream")));
            this.largeIcons.TransparentColor = System.Drawing.Color.Transparent;
            this.largeIcons.Images.SetKeyName(0, "LogFile");
            // 
            // smallIcons
            // 
            this.smallIcons.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("smallIcons.ImageStream")));
            this.smallIcons.TransparentColor = System.Drawing.Color.Transparent;
            this.smallIcons.Images.SetKeyName(0, "LogFile");
            this.smallIcons.Images.SetKeyName(1, "Empty");
            this.smallIcons.Images.SetKeyName(2, "UpArrow");
            this.smallIcons.Images.SetKeyName(3, "DownArrow");
            // 
            // extraLargeIcons
            // 
            this.extraLargeIcons.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("extraLargeIcons.ImageStream")));
            this.extraLargeIcons.TransparentColor = System.Drawing.Color.Transparent;
            this.extraLargeIcons.Images.SetKeyName(0, "LogFile");
            // 
            // dlgSave
            // 
            this.dlgSave.DefaultExt = "*.txt";
            this.dlgSave.Filter = "Device Log Files(*.txt)|*.txt|All Files(*.*)|*.*";
            this.dlgSave.Title = "Save to Disk...";
            // 
            // dlgSaveMultiple
            // 
            this.dlgSaveMultiple.Description = "Select folder to save files to:";
            // 
            // SDCardFileViewer
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.lvFiles);
            this.Controls.Add(this.barBasicToolbar);
            this.Name = "SDCardFileViewer";
            this.Size = new System.Drawing.Size(701, 405);
            this.barBasicToolbar.ResumeLayout(false);
            this.barBasicToolbar.PerformLayout();
            this.mnuContext.ResumeLayout(false);
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        #region Control Declarations

        private System.Windows.Forms.ToolStrip barBasicToolbar;
        private System.Windows.Forms.ListView lvFiles;
        private System.Windows.Forms.ContextMenuStrip mnuContext;
        private System.Windows.Forms.ColumnHeader colName;
        private System.Windows.Forms.ColumnHeader colSize;
        private System.Windows.Forms.ColumnHeader colDate;
        private System.Windows.Forms.ImageList smallIcons;
        private System.Windows.Forms.ImageList largeIcons;
        private System.Windows.Forms.ToolStripDropDownButton ddView;
        private System.Windows.Forms.ToolStripMenuItem smnuTiles;
        private System.Windows.Forms.ToolStripMenuItem smnuIcons;
        private System.Windows.Forms.ToolStripMenuItem smnuList;
        private System.Windows.Forms.ToolStripMenuItem smnuDetails;
        private System.Windows.Forms.ToolStripButton sbtnRefresh;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator1;
        private System.Windows.Forms.ToolStripDropDownButton ddArrangeIcons;
        private System.Windows.Forms.ToolStripMenuItem smnuArrangeByName;
        private System.Windows.Forms.ToolStripMenuItem smnuArrangeByDate;
        private System.Windows.Forms.ToolStripMenuItem smnuArrangeBySize;
        private System.Windows.Forms.ToolStripSplitButton sbtnOpen;
        private System.Windows.Forms.ToolStripButton sbtnDelete;
        private System.Windows.Forms.ToolStripButton sbtnDeleteAll;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator2;
        private System.Windows.Forms.ToolStripMenuItem smnuWordPad;
        private System.Windows.Forms.ToolStripMenuItem smnuExcel;
        private System.Windows.Forms.ImageList extraLargeIcons;
        private System.Windows.Forms.ToolStripButton sbtnSaveToDisk;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator3;
        private System.Windows.Forms.ToolStripMenuItem cmnuOpen;
        private System.Windows.Forms.ToolStripMenuItem cmnuOpenWith;
        private System.Windows.Forms.ToolStripMenuItem cmnuNotepad;
        private System.Windows.Forms.ToolStripMenuItem cmnuWordPad;
        private System.Windows.Forms.ToolStripMenuItem cmnuExcel;
        private System.Windows.Forms.ToolStripMenuItem cmnuSaveToDisk;
        private System.Windows.Forms.ToolStripSeparator separator1;
        private System.Windows.Forms.ToolStripMenuItem cmnuDelete;
        private System.Windows.Forms.ToolStripMenuItem cmnuView;
        private System.Windows.Forms.ToolStripMenuItem cmnuTiles;
        private System.Windows.Forms.ToolStripMenuItem cmnuIcons;
        private System.Windows.Forms.ToolStripMenuItem cmnuList;
        private System.Windows.Forms.ToolStripMenuItem cmnuDetails;
        private System.Windows.Forms.ToolStripSeparator separator2;
        private System.Windows.Forms.ToolStripMenuItem cmnuArrangeIcons;
        private System.Windows.Forms.ToolStripMenuItem cmnuArrangeByName;
        private System.Windows.Forms.ToolStripMenuItem cmnuArrangeByDate;
        private System.Windows.Forms.ToolStripMenuItem cmnuArrangeBySize;
        private System.Windows.Forms.ToolStripMenuItem cmnuRefresh;
        private System.Windows.Forms.ToolStripSeparator separator3;
        private System.Windows.Forms.ToolStripMenuItem cmnuDeleteAll;
        private System.Windows.Forms.SaveFileDialog dlgSave;
        private System.Windows.Forms.ToolStripButton sbtnSearch;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator4;
        private System.Windows.Forms.FolderBrowserDialog dlgSaveMultiple;

        #endregion

    }
}
