namespace Evrelio.MicroBasic
{
  partial class Editor
  {
    private QWhale.Editor.SyntaxEdit syntaxEditor;
    private QWhale.Syntax.Parser MicroBasicParser;
    private System.Windows.Forms.OpenFileDialog dlgFileOpen;
    private System.Windows.Forms.SaveFileDialog dlgFileSave;
    private System.Windows.Forms.ToolStrip stripMainToolBar;
    private System.Windows.Forms.ToolStripButton sbtnNewFile;
    private System.Windows.Forms.ToolStripButton sbtnOpenFile;
    private System.Windows.Forms.ToolStripButton sbtnSaveFile;
    private System.Windows.Forms.ToolStripSeparator toolStripSeparator;
    private System.Windows.Forms.ToolStripButton sbtnCut;
    private System.Windows.Forms.ToolStripButton sbtnCopy;
    private System.Windows.Forms.ToolStripButton sbtnPaste;
    private System.Windows.Forms.ToolStripSeparator toolStripSeparator2;
    private System.Windows.Forms.ToolStripButton sbtnHelpe;
    private System.Windows.Forms.ToolStripButton sbtnUndo;
    private System.Windows.Forms.ToolStripButton sbtnRedo;
    private System.Windows.Forms.ToolStripSeparator toolStripSeparator1;
    private System.Windows.Forms.ToolStripButton sbtnRun;
    private System.Windows.Forms.ToolStripSeparator toolStripSeparator3;
    private System.Windows.Forms.ToolStripButton sbtnDownloadToDevice;
    private System.Windows.Forms.TreeView treeSyntax;
    private System.Windows.Forms.SplitContainer splitMain;
    private System.Windows.Forms.GroupBox groupBox1;
    private System.Windows.Forms.ToolStripButton sbtnSaveFileAs;
    private System.Windows.Forms.ToolStripButton sbtnBuild;
    private System.Windows.Forms.ToolStripSeparator toolStripSeparator4;
    private System.Windows.Forms.ToolStripButton btnShowAST;
    private System.Windows.Forms.SplitContainer splitErrors;
    private System.Windows.Forms.DataGridView grdErrors;
    private System.Windows.Forms.DataGridViewImageColumn colIcon;
    private System.Windows.Forms.DataGridViewTextBoxColumn colIndex;
    private System.Windows.Forms.DataGridViewTextBoxColumn colDescription;
    private System.Windows.Forms.DataGridViewTextBoxColumn colLine;
    private System.Windows.Forms.DataGridViewTextBoxColumn colColumn;
    private System.Windows.Forms.ToolStripButton btnErrorList;
    private System.Windows.Forms.ToolStripSeparator toolStripSeparator5;
    private System.Windows.Forms.ToolStripComboBox ddlConstants;
    private System.Windows.Forms.ToolStripButton sbtnExportObjectFormat;
    private System.Windows.Forms.SaveFileDialog dlgExport;
    private System.Windows.Forms.ToolStripButton btnInspect;
    private System.Windows.Forms.Panel pnlInspectingHint;
    private System.Windows.Forms.Label label1;
    private System.Windows.Forms.ToolStripSeparator separatorInspect;
    private System.Windows.Forms.ToolStripButton sbtnRemoteDownloadToDevice;
    private System.Windows.Forms.ToolStripSeparator toolStripSeparator6;
    private System.Windows.Forms.ToolStripButton sbtnComment;
    private System.Windows.Forms.ToolStripButton sbtnUncomment;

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
      System.Windows.Forms.Application.Idle -= Application_Idle;
      base.Dispose(disposing);
    }

    #region Component Designer generated code
    private void InitializeComponent()
    {
      this.components = new System.ComponentModel.Container();
      System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Editor));
      System.Windows.Forms.DataGridViewCellStyle headerCellStyle = new System.Windows.Forms.DataGridViewCellStyle();
      System.Windows.Forms.DataGridViewCellStyle defaultCellStyle = new System.Windows.Forms.DataGridViewCellStyle();
      System.Windows.Forms.DataGridViewCellStyle rowHeaderCellStyle = new System.Windows.Forms.DataGridViewCellStyle();
      this.syntaxEditor = new QWhale.Editor.SyntaxEdit(this.components);
      this.MicroBasicParser = new QWhale.Syntax.Parser();
      this.dlgFileOpen = new System.Windows.Forms.OpenFileDialog();
      this.dlgFileSave = new System.Windows.Forms.SaveFileDialog();
      this.stripMainToolBar = new System.Windows.Forms.ToolStrip();
      this.sbtnNewFile = new System.Windows.Forms.ToolStripButton();
      this.sbtnOpenFile = new System.Windows.Forms.ToolStripButton();
      this.sbtnSaveFile = new System.Windows.Forms.ToolStripButton();
      this.sbtnSaveFileAs = new System.Windows.Forms.ToolStripButton();
      this.toolStripSeparator6 = new System.Windows.Forms.ToolStripSeparator();
      this.sbtnCut = new System.Windows.Forms.ToolStripButton();
      this.sbtnCopy = new System.Windows.Forms.ToolStripButton();
      this.sbtnPaste = new System.Windows.Forms.ToolStripButton();
      this.toolStripSeparator4 = new System.Windows.Forms.ToolStripSeparator();
      this.sbtnComment = new System.Windows.Forms.ToolStripButton();
      this.sbtnUncomment = new System.Windows.Forms.ToolStripButton();
      this.toolStripSeparator = new System.Windows.Forms.ToolStripSeparator();
      this.sbtnUndo = new System.Windows.Forms.ToolStripButton();
      this.sbtnRedo = new System.Windows.Forms.ToolStripButton();
      this.toolStripSeparator5 = new System.Windows.Forms.ToolStripSeparator();
      this.ddlConstants = new System.Windows.Forms.ToolStripComboBox();
      this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
      this.sbtnBuild = new System.Windows.Forms.ToolStripButton();
      this.sbtnRun = new System.Windows.Forms.ToolStripButton();
      this.sbtnDownloadToDevice = new System.Windows.Forms.ToolStripButton();
      this.sbtnRemoteDownloadToDevice = new System.Windows.Forms.ToolStripButton();
      this.sbtnExportObjectFormat = new System.Windows.Forms.ToolStripButton();
      this.toolStripSeparator2 = new System.Windows.Forms.ToolStripSeparator();
      this.btnInspect = new System.Windows.Forms.ToolStripButton();
      this.separatorInspect = new System.Windows.Forms.ToolStripSeparator();
      this.btnErrorList = new System.Windows.Forms.ToolStripButton();
      this.btnShowAST = new System.Windows.Forms.ToolStripButton();
      this.toolStripSeparator3 = new System.Windows.Forms.ToolStripSeparator();
      this.sbtnHelpe = new System.Windows.Forms.ToolStripButton();
      this.treeSyntax = new System.Windows.Forms.TreeView();
      this.splitMain = new System.Windows.Forms.SplitContainer();
      this.splitErrors = new System.Windows.Forms.SplitContainer();
      this.pnlInspectingHint = new System.Windows.Forms.Panel();
      this.label1 = new System.Windows.Forms.Label();
      this.grdErrors = new System.Windows.Forms.DataGridView();
      this.colIcon = new System.Windows.Forms.DataGridViewImageColumn();
      this.colIndex = new System.Windows.Forms.DataGridViewTextBoxColumn();
      this.colDescription = new System.Windows.Forms.DataGridViewTextBoxColumn();
      this.colLine = new System.Windows.Forms.DataGridViewTextBoxColumn();
      this.colColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
      this.groupBox1 = new System.Windows.Forms.GroupBox();
      this.dlgExport = new System.Windows.Forms.SaveFileDialog();
      this.stripMainToolBar.SuspendLayout();
      ((System.ComponentModel.ISupportInitialize)(this.splitMain)).BeginInit();
      this.splitMain.Panel1.SuspendLayout();
      this.splitMain.Panel2.SuspendLayout();
      this.splitMain.SuspendLayout();
      ((System.ComponentModel.ISupportInitialize)(this.splitErrors)).BeginInit();
      this.splitErrors.Panel1.SuspendLayout();
      this.splitErrors.Panel2.SuspendLayout();
      this.splitErrors.SuspendLayout();
      this.pnlInspectingHint.SuspendLayout();
      ((System.ComponentModel.ISupportInitialize)(this.grdErrors)).BeginInit();
      this.groupBox1.SuspendLayout();
      this.SuspendLayout();
      // 
      // syntaxEditor
      // 
      this.syntaxEditor.BackColor = System.Drawing.SystemColors.Window;
      this.syntaxEditor.Cursor = System.Windows.Forms.Cursors.IBeam;
      this.syntaxEditor.Dock = System.Windows.Forms.DockStyle.Fill;
      this.syntaxEditor.Font = new System.Drawing.Font("Courier New", 10F);
      this.syntaxEditor.Gutter.Options = QWhale.Editor.GutterOptions.PaintLineNumbers
        | QWhale.Editor.GutterOptions.PaintLineModificators
        | QWhale.Editor.GutterOptions.PaintLinesBeyondEof;
      this.syntaxEditor.Lexer = this.MicroBasicParser;
      this.syntaxEditor.Location = new System.Drawing.Point(0, 29);
      this.syntaxEditor.Name = "syntaxEditor";
      this.syntaxEditor.Selection.Options = QWhale.Editor.SelectionOptions.OverwriteBlocks
        | QWhale.Editor.SelectionOptions.PersistentBlocks
        | QWhale.Editor.SelectionOptions.CopyLineWhenEmpty
        | QWhale.Editor.SelectionOptions.SmartFormat
        | QWhale.Editor.SelectionOptions.WordSelect
        | QWhale.Editor.SelectionOptions.SelectLineOnDblClick;
      this.syntaxEditor.Size = new System.Drawing.Size(613, 294);
      this.syntaxEditor.TabIndex = 3;
      this.syntaxEditor.Text = "";
      this.syntaxEditor.NeedCodeCompletion += new QWhale.Syntax.CodeCompletionEvent(this.syntaxEditor_NeedCodeCompletion);
      this.syntaxEditor.KeyDown += new System.Windows.Forms.KeyEventHandler(this.syntaxEditor_KeyDown);
      this.syntaxEditor.MouseMove += new System.Windows.Forms.MouseEventHandler(this.syntaxEditor_MouseMove);
      // 
      // MicroBasicParser
      // 
      this.MicroBasicParser.DefaultState = 0;
      this.MicroBasicParser.XmlScheme = resources.GetString("MicroBasicParser.XmlScheme");
      // 
      // dlgFileOpen
      // 
      this.dlgFileOpen.Filter = "MicroBasic Files (*.mbs)|*.mbs|All Files (*.*)|*.*";
      this.dlgFileOpen.Title = "Open File...";
      // 
      // dlgFileSave
      // 
      this.dlgFileSave.Filter = "MicroBasic Files (*.mbs)|*.mbs|All Files (*.*)|*.*";
      this.dlgFileSave.Title = "Save File...";
      // 
      // stripMainToolBar
      // 
      this.stripMainToolBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden;
      this.stripMainToolBar.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
        this.sbtnNewFile,
        this.sbtnOpenFile,
        this.sbtnSaveFile,
        this.sbtnSaveFileAs,
        this.toolStripSeparator6,
        this.sbtnCut,
        this.sbtnCopy,
        this.sbtnPaste,
        this.toolStripSeparator4,
        this.sbtnComment,
        this.sbtnUncomment,
        this.toolStripSeparator,
        this.sbtnUndo,
        this.sbtnRedo,
        this.toolStripSeparator5,
        this.ddlConstants,
        this.toolStripSeparator1,
        this.sbtnBuild,
        this.sbtnRun,
        this.sbtnDownloadToDevice,
        this.sbtnRemoteDownloadToDevice,
        this.sbtnExportObjectFormat,
        this.toolStripSeparator2,
        this.btnInspect,
        this.separatorInspect,
        this.btnErrorList,
        this.btnShowAST,
        this.toolStripSeparator3,
        this.sbtnHelpe});
      this.stripMainToolBar.Location = new System.Drawing.Point(0, 0);
      this.stripMainToolBar.Name = "stripMainToolBar";
      this.stripMainToolBar.Size = new System.Drawing.Size(896, 25);
      this.stripMainToolBar.TabIndex = 4;
      this.stripMainToolBar.Text = "toolStrip1";
      // 
      // sbtnNewFile
      // 
      this.sbtnNewFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
      this.sbtnNewFile.Image = ((System.Drawing.Image)(resources.GetObject("sbtnNewFile.Image")));
      this.sbtnNewFile.ImageTransparentColor = System.Drawing.Color.Magenta;
      this.sbtnNewFile.Name = "sbtnNewFile";
      this.sbtnNewFile.Size = new System.Drawing.Size(23, 22);
      this.sbtnNewFile.Text = "&New";
      this.sbtnNewFile.ToolTipText = "New (Ctrl + N)";
      this.sbtnNewFile.Click += new System.EventHandler(this.sbtnNewFile_Click);
      // 
      // sbtnOpenFile
      // 
      this.sbtnOpenFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
      this.sbtnOpenFile.Image = ((System.Drawing.Image)(resources.GetObject("sbtnOpenFile.Image")));
      this.sbtnOpenFile.ImageTransparentColor = System.Drawing.Color.Magenta;
      this.sbtnOpenFile.Name = "sbtnOpenFile";
      this.sbtnOpenFile.Size = new System.Drawing.Size(23, 22);
      this.sbtnOpenFile.Text = "&Open";
      this.sbtnOpenFile.ToolTipText = "Open (Ctrl + O)";
      this.sbtnOpenFile.Click += new System.EventHandler(this.sbtnOpenFile_Click);
      // 
      // sbtnSaveFile
      // 
      this.sbtnSaveFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
      this.sbtnSaveFile.Image = ((System.Drawing.Image)(resources.GetObject("sbtnSaveFile.Image")));
      this.sbtnSaveFile.ImageTransparentColor = System.Drawing.Color.Magenta;
      this.sbtnSaveFile.Name = "sbtnSaveFile";
      this.sbtnSaveFile.Size = new System.Drawing.Size(23, 22);
      this.sbtnSaveFile.Text = "&Save";
      this.sbtnSaveFile.ToolTipText = "Save (Ctrl + S)";
      this.sbtnSaveFile.Click += new System.EventHandler(this.sbtnSaveFile_Click);
      // 
      // sbtnSaveFileAs
      // 
      this.sbtnSaveFileAs.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
      this.sbtnSaveFileAs.Image = ((System.Drawing.Image)(resources.GetObject("sbtnSaveFileAs.Image")));
      this.sbtnSaveFileAs.ImageTransparentColor = System.Drawing.Color.Magenta;
      this.sbtnSaveFileAs.Name = "sbtnSaveFileAs";
      this.sbtnSaveFileAs.Size = new System.Drawing.Size(23, 22);
      this.sbtnSaveFileAs.Text = "Save &As";
      this.sbtnSaveFileAs.ToolTipText = "Save As (Ctrl + Shift + S) ";
      this.sbtnSaveFileAs.Click += new System.EventHandler(this.sbtnSaveFileAs_Click);
      // 
      // toolStripSeparator6
      // 
      this.toolStripSeparator6.Name = "toolStripSeparator6";
      this.toolStripSeparator6.Size = new System.Drawing.Size(6, 25);
      // 
      // sbtnCut
      // 
      this.sbtnCut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
      this.sbtnCut.Image = ((System.Drawing.Image)(resources.GetObject("sbtnCut.Image")));
      this.sbtnCut.ImageTransparentColor = System.Drawing.Color.Magenta;
      this.sbtnCut.Name = "sbtnCut";
      this.sbtnCut.Size = new System.Drawing.Size(23, 22);
      this.sbtnCut.Text = "C&ut";
      this.sbtnCut.ToolTipText = "Cut (Ctrl + X) ";
      this.sbtnCut.Click += new System.EventHandler(this.sbtnCut_Click);
      // 
      // sbtnCopy
      // 
      this.sbtnCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
      this.sbtnCopy.Image = ((System.Drawing.Image)(resources.GetObject("sbtnCopy.Image")));
      this.sbtnCopy.ImageTransparentColor = System.Drawing.Color.Magenta;
      this.sbtnCopy.Name = "sbtnCopy";
      this.sbtnCopy.Size = new System.Drawing.Size(23, 22);
      this.sbtnCopy.Text = "&Copy";
      this.sbtnCopy.ToolTipText = "Copy (Ctrl + C)";
      this.sbtnCopy.Click += new System.EventHandler(this.sbtnCopy_Click);
      // 
      // sbtnPaste
      // 
      this.sbtnPaste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
      this.sbtnPaste.Image = ((System.Drawing.Image)(resources.GetObject("sbtnPaste.Image")));
      this.sbtnPaste.ImageTransparentColor = System.Drawing.Color.Magenta;
      this.sbtnPaste.Name = "sbtnPaste";
      this.sbtnPaste.Size = new System.Drawing.Size(23, 22);
      this.sbtnPaste.Text = "&Paste";
      this.sbtnPaste.ToolTipText = "Paste (Ctrl + V) ";
      this.sbtnPaste.Click += new System.EventHandler(this.sbtnPaste_Click);
      // 
      // toolStripSeparator4
      // 
      this.toolStripSeparator4.Name = "toolStripSeparator4";
      this.toolStripSeparator4.Size = new System.Drawing.Size(6, 25);
      // 
      // sbtnComment
      // 
      this.sbtnComment.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
      this.sbtnComment.Image = global::Evrelio.MicroBasic.Properties.Resources.Comment16;
      this.sbtnComment.ImageTransparentColor = System.Drawing.Color.Magenta;
      this.sbtnComment.Name = "sbtnComment";
      this.sbtnComment.Size = new System.Drawing.Size(23, 22);
      this.sbtnComment.Text = "Comment out the selected lines.  (Ctrl + ')";
      this.sbtnComment.Click += new System.EventHandler(this.sbtnComment_Click);
      // 
      // sbtnUncomment
      // 
      this.sbtnUncomment.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
      this.sbtnUncomment.Image = global::Evrelio.MicroBasic.Properties.Resources.Uncomment16;
      this.sbtnUncomment.ImageTransparentColor = System.Drawing.Color.Magenta;
      this.sbtnUncomment.Name = "sbtnUncomment";
      this.sbtnUncomment.Size = new System.Drawing.Size(23, 22);
      this.sbtnUncomment.Text = "Uncomment the selected lines.  (Ctrl + Shift + ')";
      this.sbtnUncomment.Click += new System.EventHandler(this.sbtnUncomment_Click);
      // 
      // toolStripSeparator
      // 
      this.toolStripSeparator.Name = "toolStripSeparator";
      this.toolStripSeparator.Size = new System.Drawing.Size(6, 25);
      // 
      // sbtnUndo
      // 
      this.sbtnUndo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
      this.sbtnUndo.Image = ((System.Drawing.Image)(resources.GetObject("sbtnUndo.Image")));
      this.sbtnUndo.ImageTransparentColor = System.Drawing.Color.Magenta;
      this.sbtnUndo.Name = "sbtnUndo";
      this.sbtnUndo.Size = new System.Drawing.Size(23, 22);
      this.sbtnUndo.Text = "Undo";
      this.sbtnUndo.ToolTipText = "Undo (Ctrl + Z)";
      this.sbtnUndo.Click += new System.EventHandler(this.sbtnUndo_Click);
      // 
      // sbtnRedo
      // 
      this.sbtnRedo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
      this.sbtnRedo.Image = ((System.Drawing.Image)(resources.GetObject("sbtnRedo.Image")));
      this.sbtnRedo.ImageTransparentColor = System.Drawing.Color.Magenta;
      this.sbtnRedo.Name = "sbtnRedo";
      this.sbtnRedo.Size = new System.Drawing.Size(23, 22);
      this.sbtnRedo.Text = "Redo";
      this.sbtnRedo.ToolTipText = "Redo (Ctrl + Y)";
      this.sbtnRedo.Click += new System.EventHandler(this.sbtnRedo_Click);
      // 
      // toolStripSeparator5
      // 
      this.toolStripSeparator5.Name = "toolStripSeparator5";
      this.toolStripSeparator5.Size = new System.Drawing.Size(6, 25);
      // 
      // ddlConstants
      // 
      this.ddlConstants.AutoSize = false;
      this.ddlConstants.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
      this.ddlConstants.Name = "ddlConstants";
      this.ddlConstants.Size = new System.Drawing.Size(80, 25);
      this.ddlConstants.ToolTipText = "Constants List";
      this.ddlConstants.Visible = false;
      this.ddlConstants.SelectedIndexChanged += new System.EventHandler(this.ddlConstants_SelectedIndexChanged);
      // 
      // toolStripSeparator1
      // 
      this.toolStripSeparator1.Name = "toolStripSeparator1";
      this.toolStripSeparator1.Size = new System.Drawing.Size(6, 25);
      this.toolStripSeparator1.Visible = false;
      // 
      // sbtnBuild
      // 
      this.sbtnBuild.Image = ((System.Drawing.Image)(resources.GetObject("sbtnBuild.Image")));
      this.sbtnBuild.ImageTransparentColor = System.Drawing.Color.Magenta;
      this.sbtnBuild.Name = "sbtnBuild";
      this.sbtnBuild.Size = new System.Drawing.Size(54, 22);
      this.sbtnBuild.Text = "Build";
      this.sbtnBuild.ToolTipText = "Build (F6)";
      this.sbtnBuild.Click += new System.EventHandler(this.sbtnBuild_Click);
      // 
      // sbtnRun
      // 
      this.sbtnRun.Image = ((System.Drawing.Image)(resources.GetObject("sbtnRun.Image")));
      this.sbtnRun.ImageTransparentColor = System.Drawing.Color.Magenta;
      this.sbtnRun.Name = "sbtnRun";
      this.sbtnRun.Size = new System.Drawing.Size(73, 22);
      this.sbtnRun.Text = "Simulate";
      this.sbtnRun.ToolTipText = "Simulate (F5)";
      this.sbtnRun.Click += new System.EventHandler(this.sbtnRun_Click);
      // 
      // sbtnDownloadToDevice
      // 
      this.sbtnDownloadToDevice.Image = ((System.Drawing.Image)(resources.GetObject("sbtnDownloadToDevice.Image")));
      this.sbtnDownloadToDevice.ImageTransparentColor = System.Drawing.Color.Magenta;
      this.sbtnDownloadToDevice.Name = "sbtnDownloadToDevice";
      this.sbtnDownloadToDevice.Size = new System.Drawing.Size(78, 22);
      this.sbtnDownloadToDevice.Text = "To Device";
      this.sbtnDownloadToDevice.Click += new System.EventHandler(this.sbtnDownloadToDevice_Click);
      // 
      // sbtnRemoteDownloadToDevice
      // 
      this.sbtnRemoteDownloadToDevice.Image = ((System.Drawing.Image)(resources.GetObject("sbtnRemoteDownloadToDevice.Image")));
      this.sbtnRemoteDownloadToDevice.ImageTransparentColor = System.Drawing.Color.Magenta;
      this.sbtnRemoteDownloadToDevice.Name = "sbtnRemoteDownloadToDevice";
      this.sbtnRemoteDownloadToDevice.Size = new System.Drawing.Size(93, 22);
      this.sbtnRemoteDownloadToDevice.Text = "To Remote...";
      this.sbtnRemoteDownloadToDevice.Click += new System.EventHandler(this.sbtnRemoteDownloadToDevice_Click);
      // 
      // sbtnExportObjectFormat
      // 
      this.sbtnExportObjectFormat.Image = ((System.Drawing.Image)(resources.GetObject("sbtnExportObjectFormat.Image")));
      this.sbtnExportObjectFormat.ImageTransparentColor = System.Drawing.Color.Magenta;
      this.sbtnExportObjectFormat.Name = "sbtnExportObjectFormat";
      this.sbtnExportObjectFormat.Size = new System.Drawing.Size(92, 22);
      this.sbtnExportObjectFormat.Text = "Export Hex...";
      this.sbtnExportObjectFormat.Click += new System.EventHandler(this.sbtnExportObjectFormat_Click);
      // 
      // toolStripSeparator2
      // 
      this.toolStripSeparator2.Name = "toolStripSeparator2";
      this.toolStripSeparator2.Size = new System.Drawing.Size(6, 25);
      // 
      // btnInspect
      // 
      this.btnInspect.CheckOnClick = true;
      this.btnInspect.Image = ((System.Drawing.Image)(resources.GetObject("btnInspect.Image")));
      this.btnInspect.ImageTransparentColor = System.Drawing.Color.Magenta;
      this.btnInspect.Name = "btnInspect";
      this.btnInspect.Size = new System.Drawing.Size(114, 22);
      this.btnInspect.Text = "Inspect Variables";
      this.btnInspect.ToolTipText = "Begin/End variable inspection.";
      this.btnInspect.Click += new System.EventHandler(this.btnInspect_Click);
      // 
      // separatorInspect
      // 
      this.separatorInspect.Name = "separatorInspect";
      this.separatorInspect.Size = new System.Drawing.Size(6, 25);
      // 
      // btnErrorList
      // 
      this.btnErrorList.CheckOnClick = true;
      this.btnErrorList.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
      this.btnErrorList.Image = ((System.Drawing.Image)(resources.GetObject("btnErrorList.Image")));
      this.btnErrorList.ImageTransparentColor = System.Drawing.Color.Magenta;
      this.btnErrorList.Name = "btnErrorList";
      this.btnErrorList.Size = new System.Drawing.Size(23, 20);
      this.btnErrorList.Text = "Error List";
      this.btnErrorList.ToolTipText = "Show/Hide Error List";
      this.btnErrorList.Click += new System.EventHandler(this.btnErrorList_Click);
      // 
      // btnShowAST
      // 
      this.btnShowAST.CheckOnClick = true;
      this.btnShowAST.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
      this.btnShowAST.Image = ((System.Drawing.Image)(resources.GetObject("btnShowAST.Image")));
      this.btnShowAST.ImageTransparentColor = System.Drawing.Color.Magenta;
      this.btnShowAST.Name = "btnShowAST";
      this.btnShowAST.Size = new System.Drawing.Size(23, 20);
      this.btnShowAST.Text = "AST";
      this.btnShowAST.ToolTipText = "Show/Hide Abstract Syntax Tree";
      this.btnShowAST.Click += new System.EventHandler(this.btnShowAST_Click);
      // 
      // toolStripSeparator3
      // 
      this.toolStripSeparator3.Name = "toolStripSeparator3";
      this.toolStripSeparator3.Size = new System.Drawing.Size(6, 25);
      // 
      // sbtnHelpe
      // 
      this.sbtnHelpe.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
      this.sbtnHelpe.Image = ((System.Drawing.Image)(resources.GetObject("sbtnHelpe.Image")));
      this.sbtnHelpe.ImageTransparentColor = System.Drawing.Color.Magenta;
      this.sbtnHelpe.Name = "sbtnHelpe";
      this.sbtnHelpe.Size = new System.Drawing.Size(23, 20);
      this.sbtnHelpe.Text = "He&lp";
      this.sbtnHelpe.Click += new System.EventHandler(this.sbtnHelpe_Click);
      // 
      // treeSyntax
      // 
      this.treeSyntax.Dock = System.Windows.Forms.DockStyle.Fill;
      this.treeSyntax.Location = new System.Drawing.Point(3, 16);
      this.treeSyntax.Name = "treeSyntax";
      this.treeSyntax.Size = new System.Drawing.Size(273, 484);
      this.treeSyntax.TabIndex = 5;
      // 
      // splitMain
      // 
      this.splitMain.Dock = System.Windows.Forms.DockStyle.Fill;
      this.splitMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel2;
      this.splitMain.Location = new System.Drawing.Point(0, 25);
      this.splitMain.Name = "splitMain";
      this.splitMain.Panel1.Controls.Add(this.splitErrors);
      this.splitMain.Panel2.Controls.Add(this.groupBox1);
      this.splitMain.Size = new System.Drawing.Size(896, 503);
      this.splitMain.SplitterDistance = 613;
      this.splitMain.TabIndex = 6;
      // 
      // splitErrors
      // 
      this.splitErrors.Dock = System.Windows.Forms.DockStyle.Fill;
      this.splitErrors.FixedPanel = System.Windows.Forms.FixedPanel.Panel2;
      this.splitErrors.Location = new System.Drawing.Point(0, 0);
      this.splitErrors.Name = "splitErrors";
      this.splitErrors.Orientation = System.Windows.Forms.Orientation.Horizontal;
      this.splitErrors.Panel1.Controls.Add(this.syntaxEditor);
      this.splitErrors.Panel1.Controls.Add(this.pnlInspectingHint);
      this.splitErrors.Panel2.Controls.Add(this.grdErrors);
      this.splitErrors.Size = new System.Drawing.Size(613, 503);
      this.splitErrors.SplitterDistance = 323;
      this.splitErrors.TabIndex = 4;
      // 
      // pnlInspectingHint
      // 
      this.pnlInspectingHint.BackColor = System.Drawing.Color.Cornsilk;
      this.pnlInspectingHint.Controls.Add(this.label1);
      this.pnlInspectingHint.Dock = System.Windows.Forms.DockStyle.Top;
      this.pnlInspectingHint.Location = new System.Drawing.Point(0, 0);
      this.pnlInspectingHint.Name = "pnlInspectingHint";
      this.pnlInspectingHint.Size = new System.Drawing.Size(613, 29);
      this.pnlInspectingHint.TabIndex = 4;
      this.pnlInspectingHint.Visible = false;
      // 
      // label1
      // 
      this.label1.Dock = System.Windows.Forms.DockStyle.Fill;
      this.label1.Location = new System.Drawing.Point(0, 0);
      this.label1.Name = "label1";
      this.label1.Size = new System.Drawing.Size(613, 29);
      this.label1.TabIndex = 0;
      this.label1.Text = "Move the mouse over variable name and its value will be queried from the device and displayed in a tooltip.";
      this.label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
      // 
      // grdErrors
      // 
      this.grdErrors.AllowUserToAddRows = false;
      this.grdErrors.AllowUserToDeleteRows = false;
      this.grdErrors.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill;
      this.grdErrors.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells;
      headerCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
      headerCellStyle.BackColor = System.Drawing.SystemColors.Control;
      headerCellStyle.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
      headerCellStyle.ForeColor = System.Drawing.SystemColors.WindowText;
      headerCellStyle.SelectionBackColor = System.Drawing.SystemColors.Highlight;
      headerCellStyle.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
      headerCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
      this.grdErrors.ColumnHeadersDefaultCellStyle = headerCellStyle;
      this.grdErrors.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
      this.grdErrors.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
        this.colIcon,
        this.colIndex,
        this.colDescription,
        this.colLine,
        this.colColumn});
      defaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft;
      defaultCellStyle.BackColor = System.Drawing.SystemColors.Window;
      defaultCellStyle.Font = new System.Drawing.Font("Tahoma", 8F);
      defaultCellStyle.ForeColor = System.Drawing.SystemColors.ControlText;
      defaultCellStyle.SelectionBackColor = System.Drawing.SystemColors.Highlight;
      defaultCellStyle.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
      defaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
      this.grdErrors.DefaultCellStyle = defaultCellStyle;
      this.grdErrors.Dock = System.Windows.Forms.DockStyle.Fill;
      this.grdErrors.GridColor = System.Drawing.SystemColors.ControlLight;
      this.grdErrors.Location = new System.Drawing.Point(0, 0);
      this.grdErrors.MultiSelect = false;
      this.grdErrors.Name = "grdErrors";
      this.grdErrors.ReadOnly = true;
      rowHeaderCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
      rowHeaderCellStyle.BackColor = System.Drawing.SystemColors.Control;
      rowHeaderCellStyle.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
      rowHeaderCellStyle.ForeColor = System.Drawing.SystemColors.WindowText;
      rowHeaderCellStyle.SelectionBackColor = System.Drawing.SystemColors.Highlight;
      rowHeaderCellStyle.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
      rowHeaderCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
      this.grdErrors.RowHeadersDefaultCellStyle = rowHeaderCellStyle;
      this.grdErrors.RowHeadersVisible = false;
      this.grdErrors.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
      this.grdErrors.Size = new System.Drawing.Size(613, 176);
      this.grdErrors.TabIndex = 0;
      this.grdErrors.CellMouseDoubleClick += new System.Windows.Forms.DataGridViewCellMouseEventHandler(this.grdErrors_CellMouseDoubleClick);
      this.grdErrors.RowPrePaint += new System.Windows.Forms.DataGridViewRowPrePaintEventHandler(this.grdErrors_RowPrePaint);
      this.grdErrors.Paint += new System.Windows.Forms.PaintEventHandler(this.grdErrors_Paint);
      this.grdErrors.Enter += new System.EventHandler(this.grdErrors_Enter);
      this.grdErrors.KeyDown += new System.Windows.Forms.KeyEventHandler(this.grdErrors_KeyDown);
      this.grdErrors.Leave += new System.EventHandler(this.grdErrors_Leave);
      // 
      // colIcon
      // 
      this.colIcon.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
      this.colIcon.HeaderText = "";
      this.colIcon.Name = "colIcon";
      this.colIcon.ReadOnly = true;
      this.colIcon.Resizable = System.Windows.Forms.DataGridViewTriState.False;
      this.colIcon.ToolTipText = "Category";
      this.colIcon.Width = 20;
      // 
      // colIndex
      // 
      this.colIndex.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
      this.colIndex.HeaderText = "";
      this.colIndex.Name = "colIndex";
      this.colIndex.ReadOnly = true;
      this.colIndex.Resizable = System.Windows.Forms.DataGridViewTriState.False;
      this.colIndex.ToolTipText = "Default Order";
      this.colIndex.Width = 30;
      // 
      // colDescription
      // 
      this.colDescription.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
      this.colDescription.HeaderText = "Description";
      this.colDescription.Name = "colDescription";
      this.colDescription.ReadOnly = true;
      // 
      // colLine
      // 
      this.colLine.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
      this.colLine.HeaderText = "Line";
      this.colLine.Name = "colLine";
      this.colLine.ReadOnly = true;
      this.colLine.Width = 50;
      // 
      // colColumn
      // 
      this.colColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
      this.colColumn.HeaderText = "Column";
      this.colColumn.Name = "colColumn";
      this.colColumn.ReadOnly = true;
      this.colColumn.Width = 50;
      // 
      // groupBox1
      // 
      this.groupBox1.Controls.Add(this.treeSyntax);
      this.groupBox1.Dock = System.Windows.Forms.DockStyle.Fill;
      this.groupBox1.Location = new System.Drawing.Point(0, 0);
      this.groupBox1.Name = "groupBox1";
      this.groupBox1.Size = new System.Drawing.Size(279, 503);
      this.groupBox1.TabIndex = 6;
      this.groupBox1.TabStop = false;
      this.groupBox1.Text = "Syntax Tree";
      // 
      // dlgExport
      // 
      this.dlgExport.Filter = "Hex Files (*.hex)|*.hex|All Files (*.*)|*.*";
      this.dlgExport.Title = "Export Hex...";
      // 
      // Editor
      // 
      this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
      this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
      this.Controls.Add(this.splitMain);
      this.Controls.Add(this.stripMainToolBar);
      this.Name = "Editor";
      this.Size = new System.Drawing.Size(896, 528);
      this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.Editor_KeyDown);
      this.stripMainToolBar.ResumeLayout(false);
      this.stripMainToolBar.PerformLayout();
      this.splitMain.Panel1.ResumeLayout(false);
      this.splitMain.Panel2.ResumeLayout(false);
      ((System.ComponentModel.ISupportInitialize)(this.splitMain)).EndInit();
      this.splitMain.ResumeLayout(false);
      this.splitErrors.Panel1.ResumeLayout(false);
      this.splitErrors.Panel2.ResumeLayout(false);
      ((System.ComponentModel.ISupportInitialize)(this.splitErrors)).EndInit();
      this.splitErrors.ResumeLayout(false);
      this.pnlInspectingHint.ResumeLayout(false);
      ((System.ComponentModel.ISupportInitialize)(this.grdErrors)).EndInit();
      this.groupBox1.ResumeLayout(false);
      this.ResumeLayout(false);
      this.PerformLayout();
    }
    #endregion
  }
}
