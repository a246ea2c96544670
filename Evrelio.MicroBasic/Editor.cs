/*
 * Hosts a MicroBasic source editor with file handling, compiling, simulating, hex export and live
 * variable inspection. The lexer's reserved words and constants are loaded from CompilerHelper
 * into the "reswords" and "constants" sets of the parser scheme, and the constants dropdown
 * selects which list is active. Build compiles the editor text into a fresh CompilerContext and
 * shows its parse tree and error grid. ShowBuildDialog, ShowRunDialog, DownloadToDevice and the
 * export button then use that context for the code window, the simulator, or hex lines passed to
 * DeviceDownloadRequest or written to a file. Inspection mode needs a clean Build first, because
 * Build fills VariableList; the editor then turns read-only, and mouse moves over known variable
 * names raise VariableRequest for the host to answer through ShowHint. Application.Idle keeps the
 * toolbar enabled states and toggle checks in line with this state.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Text;
using System.Windows.Forms;

using Irony;
using Irony.Parsing;
using Irony.Ast;

using QWhale.Common;
using QWhale.Editor;
using QWhale.Editor.TextSource;
using QWhale.Editor.CodeCompletion;
using QWhale.Syntax;
using QWhale.Syntax.Lexer;
using QWhale.Syntax.CodeCompletion;

using Evrelio.MicroBasic.Compiler;
using Evrelio.MicroBasic.Compiler.Common;

namespace Evrelio.MicroBasic
{
  public partial class Editor : UserControl
  {
    /// <summary>
    /// Created in the constructor around CommentLine and UncommentLine and passed to
    /// Selection.ChangeBlock, which gives each selected line to the delegate and collects the
    /// TextUndo entries it adds.
    /// </summary>
    TextUndoEvent commentLineEvent  = null;
    TextUndoEvent uncommentLineEvent = null;

    /// <summary>
    /// Read only in the constructor, so it must be set before an Editor is created; when true the
    /// dialogs keep their own initial folders even on first run.
    /// </summary>
    public static bool PreventSamplesFolderNavigation = false;

    private readonly string WindowTitle = "MicroBasic Editor";

    /// <summary>
    /// Raised by DownloadToDevice with the hex lines and the remote flag; with no subscriber, the
    /// lines are shown in a message box instead.
    /// </summary>
    public event EventHandler<DeviceDownloadRequestEventArgs> DeviceDownloadRequest;
    /// <summary>
    /// Raised from syntaxEditor_MouseMove while inspecting, for hovered words found in
    /// VariableList; ShowHint accepts the same args back to place the answer.
    /// </summary>
    public event EventHandler<VariableRequestEventArgs> VariableRequest;
    /// <summary>
    /// Raised by CreateDeviceCommands with the compiled bytes; a handler that sets Cancel stops the
    /// download or export.
    /// </summary>
    public event EventHandler<LicenseCheckEventArgs> LicenseChecking;

    // Keeps track of the containing form and its title - so that we could set its Title with the file name.
    private Form titleForm = null;
    /// <summary>
    /// Suffix placed after the file name by UpdateTitle.
    /// </summary>
    private string formTitle = "";
    /// <summary>
    /// When false, UpdateTitle leaves the form title alone.
    /// </summary>
    private bool displayFileName = false;

    /// <summary>
    /// Smallest indentation of the lines being commented, set by sbtnComment_Click just before
    /// ChangeBlock and read by CommentLine for every line, so all quote marks land in one column.
    /// </summary>
    int commentStartPosition = 0;

    // Keeps track of the hit from moving the mouse over the editor.
    HitTestInfo lastHit = new HitTestInfo();

    public SyntaxEdit SyntaxEditor { get { return syntaxEditor; } }

    /// <summary>
    /// Created eagerly; Build and ShowBuildDialog test IsDisposed because the user can close it,
    /// and ShowBuildDialog makes a new one in that case.
    /// </summary>
    CodeForm frmCode = new CodeForm();

    #region Read-Only Indicator (Inspect Variables)
    /// <summary>
    /// Toggled only by ShowInspectionDialog; while true, Application_Idle disables editing and
    /// build buttons and MouseMove looks up hovered words.
    /// </summary>
    public bool IsInspectingVariables { get; set; }
    #endregion

    #region Variable Management
    /// <summary>
    /// Replaced by Build only after a compile with no errors and no warnings, and reset to empty
    /// when inspection ends; keys are matched against the exact hovered word.
    /// </summary>
    public Dictionary<string, CompilerVariable> VariableList { get; private set; }
    #endregion

    #region Editing State Information
    /// <summary>
    /// Gets a value indicating whether the edit content has been modified since opening or saving the file.
    /// </summary>
    public bool HasChanged
    {
        // ConfirmSave relies on this to decide whether to prompt before New or Open.
        get { return syntaxEditor.Modified; }
    }
    #endregion

    #region Hide / Show Buttons
    /// <summary>
    /// Each Hide property is the inverse of the matching button's Visible flag.
    /// </summary>
    [DefaultValue(false)]
    public bool HideSimulateButton
    {
        get { return !sbtnRun.Visible; }
        set { sbtnRun.Visible = !value; }
    }

    [DefaultValue(false)]
    public bool HideToDeviceButton
    {
        get { return !sbtnDownloadToDevice.Visible; }
        set { sbtnDownloadToDevice.Visible = !value; }
    }

    [DefaultValue(false)]
    public bool HideToRemoteButton
    {
        get { return !sbtnRemoteDownloadToDevice.Visible; }
        set { sbtnRemoteDownloadToDevice.Visible = !value; }
    }

    [DefaultValue(false)]
    public bool HideInspectButton
    {
        get { return !btnInspect.Visible; }
        // The inspect button's separator is hidden with it so no stray divider is left on the
        // toolbar.
        set { btnInspect.Visible = !value; separatorInspect.Visible = !value; }
    }

    /// <summary>
    /// True shows the generated device code in CodeForm after a build; false shows only a summary
    /// message with the code size.
    /// </summary>
    [DefaultValue(true)]
    public bool ShowDeviceCodeWindow { get; set; }
    #endregion

    #region Constructor
    public Editor()
    {
      #region Initialize Syntax Editor
      // Must run first, because every later step touches designer-created controls.
      InitializeComponent();

      // The delegates must exist before any comment command or shortcut can reach ChangeBlock.
      commentLineEvent = new TextUndoEvent(CommentLine);
      uncommentLineEvent = new TextUndoEvent(UncommentLine);

      // The DefaultValue attributes only guide the designer, so real starting values are set here;
      // ShowDeviceCodeWindow would otherwise start false.
      HideInspectButton = false;
      HideSimulateButton = false;
      HideToDeviceButton = false;
      HideToRemoteButton = false;
      ShowDeviceCodeWindow = true;

      IsInspectingVariables = false;
      VariableList = new Dictionary<string, CompilerVariable>();
      #endregion

      #region Intialize Lexer / Highlighter
      // Reserved Words
      // The list comes from the compiler.
      SetReservedWords(CompilerHelper.ReservedWords.Values);

      // Any exception while loading constants is swallowed, which can leave the lexer without
      // constants and the dropdown empty, but still lets the control finish constructing.
      try
      {
        // Built-in Constants
        // Although the lists themselves can load and save from disk, the individual items are always defined by the compiler.
        // Lexer needs a list of all constants across *all* lists currently loaded.
        SetConstants(CompilerHelper.ActiveConstantsList.GetAllConstants()); // Creates first-load combinations.
        // LoadConstantsLists also calls the selection handler, which sets ActiveConstantsList,
        // reloads the lexer constants and calls Lexer.Update.
        LoadConstantsLists(CompilerHelper.ActiveConstantsList.Name); // Creates combobox items.
      }
      catch { }
      #endregion

      #region Set Default Locations for Samples
      // The error grid starts hidden; Build opens it when there are errors or warnings.
      splitErrors.Panel2Collapsed = true;

      // Set default open-file folder.
      if ((!PreventSamplesFolderNavigation) && (Properties.Settings.Default.IsFirstRun))
      {
        // Retrieve executing locations.
        string exeRoot = Path.GetDirectoryName(Application.ExecutablePath);
        // Set samples folder.
        string samplesFolder = Path.Combine(exeRoot, "compiler" + Path.DirectorySeparatorChar + "samples");
        // Apply to file dialog
        dlgFileOpen.InitialDirectory = samplesFolder;
        // Only on first run; once the user picks a file in either dialog, the other dialog's
        // initial folder is cleared and IsFirstRun is saved as false.
        dlgFileSave.InitialDirectory = samplesFolder;
      }
      #endregion

      // The designer marks the dropdown hidden, so it is shown only after construction has reached
      // this point.
      ddlConstants.Visible = true;
    }
    #endregion

    #region Hints & Miscellaneous
    /// <summary>
    /// The lexer scheme must define lex state "normal" with syntax block "idents" holding a
    /// reserved-word set named "reswords"; otherwise reswordBlock stays null. Existing words are
    /// replaced, and each item is added via ToString.
    /// </summary>
    public void SetReservedWords(System.Collections.IEnumerable list)
    {
      // Find the Reswords syntax block on the main lex state.
      ILexState lexState = MicroBasicParser.Scheme.States.FindLexState("normal");
      ILexSyntaxBlock sblock = lexState.SyntaxBlocks.FindSyntaxBlock("idents");

      ILexReswordSet reswordBlock = null;
      // The first set named "reswords" wins; the search stops there.
      foreach (ILexReswordSet rwSet in sblock.ReswordSets)
      {
        if (rwSet.Name == "reswords")
        {
          reswordBlock = rwSet;
          break;
        }
      }

      reswordBlock.Reswords.Clear();
      foreach (object o in list)
      {
        reswordBlock.AddResword(o.ToString());
      }

    }

    /// <summary>
    /// Same lookup as SetReservedWords, but it fills the set named "constants" in the "idents"
    /// block of the "normal" state, which the scheme must define; earlier entries are cleared
    /// first, and items are added through ToString.
    /// </summary>
    public void SetConstants(System.Collections.IEnumerable list)
    {
      // Find the Reswords syntax block on the main lex state.
      ILexState lexState = MicroBasicParser.Scheme.States.FindLexState("normal");
      ILexSyntaxBlock sblock = lexState.SyntaxBlocks.FindSyntaxBlock("idents");

      ILexReswordSet constBlock = null;
      foreach (ILexReswordSet rwSet in sblock.ReswordSets)
      {
        if (rwSet.Name == "constants")
        {
          constBlock = rwSet;
          break;
        }
      }

      constBlock.Clear();
      foreach (object o in list)
      {
        constBlock.AddResword(o.ToString());
      }
    }

    /// <summary>
    /// Rebuilds the dropdown in the same order as CompilerHelper.ConstantsLists, so a combo index
    /// is also a list index. The list whose Name equals selection is chosen, the last one if names
    /// repeat, and index 0 if none match. Example: lists A, B, C with selection "B" give idx 1.
    /// </summary>
    public void LoadConstantsLists(string selection)
    {
      ddlConstants.Items.Clear();
      // Items are the list objects themselves; DisplayMember makes the combo show their Name.
      ddlConstants.ComboBox.DisplayMember = "Name";
      int idx = 0;
      int n = -1;
      foreach (CompilerConstantsList list in CompilerHelper.ConstantsLists)
      {
        n++;
        if (list.Name == selection)
          idx = n;
        ddlConstants.Items.Add(list);
      }

      // Do this in case we're not reloading, but switching between lists.
      ddlConstants.SelectedIndex = idx;
      // Called directly so ActiveConstantsList and the lexer always follow the new selection,
      // whether or not setting SelectedIndex raised the event.
      ddlConstants_SelectedIndexChanged(this,EventArgs.Empty);
    }

    /// <summary>
    /// Replaces every list with the same Name in place (the loop does not stop at the first match),
    /// appends the list only if none matched, and then reloads the dropdown with this list
    /// selected, which also makes it the active list.
    /// </summary>
    public void AddConstantList(CompilerConstantsList list)
    {
      // Find or add.
      bool found = false;
      for (int i = 0; i < CompilerHelper.ConstantsLists.Count; i++)
      {
        if (CompilerHelper.ConstantsLists[i].Name == list.Name)
        {
          CompilerHelper.ConstantsLists[i] = list;
          found = true;
        }
      }

      if (!found)
        CompilerHelper.ConstantsLists.Add(list);

      LoadConstantsLists(list.Name);
    }
    #endregion

    #region Common Dialogs
    /// <summary>
    /// All message boxes use WindowTitle as the caption and this control as owner.
    /// </summary>
    void Alert(string message)
    {
      MessageBox.Show(this, message, WindowTitle);
    }
    void Inform(string message)
    {
      MessageBox.Show(this, message, WindowTitle, MessageBoxButtons.OK, MessageBoxIcon.Information);
    }
    /// <summary>
    /// Yes is the default button; with showCancel the user can also back out entirely.
    /// </summary>
    DialogResult Confirm(string message, bool showCancel)
    {
      if (showCancel)
        return MessageBox.Show(this, message, WindowTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1);
      else
        return MessageBox.Show(this, message, WindowTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1);
    }
    #endregion

    #region File Handling
    /// <summary>
    /// Source.FileName and the title change only when the editor reports a successful save; on
    /// failure the old name is kept.
    /// </summary>
    bool SaveFile(string fileName)
    {
      if (syntaxEditor.SaveFile(fileName))
      {
        syntaxEditor.Source.FileName = fileName;
        UpdateTitle();
        return true;
      }
      return false;
    }

    /// <summary>
    /// As with SaveFile, the file name and title change only on a successful load.
    /// </summary>
    bool LoadFile(string fileName)
    {
      if (syntaxEditor.LoadFile(fileName))
      {
        syntaxEditor.Source.FileName = fileName;
        UpdateTitle();
        return true;
      }
      return false;
    }

    /// <summary>
    /// Does nothing until ShowFileName has registered a form with display turned on. Example:
    /// source file blink.mbs with formTitle "MicroBasic Editor" gives "blink - MicroBasic Editor";
    /// an empty or blank name gives "Untitled - MicroBasic Editor".
    /// </summary>
    protected void UpdateTitle()
    {
      if (titleForm == null)
        return;
      if (!displayFileName)
        return;
      string newTitle = syntaxEditor.Source.FileName;
      if (String.IsNullOrWhiteSpace(newTitle))
        newTitle = "Untitled";
      else
        newTitle = Path.GetFileNameWithoutExtension(newTitle);
      titleForm.Text = newTitle + " - " + formTitle;
    }

    /// <summary>
    /// Called by the host form; when showFileName is false, UpdateTitle returns early, so the plain
    /// title is written here instead.
    /// </summary>
    public void ShowFileName(Form frm, string title, bool showFileName)
    {
      titleForm = frm;
      formTitle = title;
      displayFileName = showFileName;
      UpdateTitle();
      if (!showFileName)
        frm.Text = title;
    }

    public void SetText(string text)
    {
      syntaxEditor.Text = text;
    }
    #endregion

    #region Settings
    /// <summary>
    /// Stores the current text in user settings and saves them at once; LoadSettings puts it back.
    /// </summary>
    public void SaveSettings()
    {
      Properties.Settings.Default.SavedCode = syntaxEditor.Text;
      Properties.Settings.Default.Save();
    }

    public void LoadSettings()
    {
      syntaxEditor.Text = Properties.Settings.Default.SavedCode;
    }
    #endregion

    #region ShowDialog Methods
    /// <summary>
    /// True means the caller may go on and replace the text. Unchanged text or No gives true,
    /// Cancel gives false, and Yes saves to the current file, prompting only if there is no name;
    /// it returns false if that dialog is cancelled or the save fails.
    /// </summary>
    public bool ConfirmSave()
    {
      if (HasChanged)
      {
        DialogResult result = Confirm("File has changed, do you want to save changes?", true);
        if (result == DialogResult.No)
          return true;
        else if (result == DialogResult.Cancel)
          return false;
        else if (result == DialogResult.Yes)
        {
          if (ShowSaveFileDialog(true))
            return true;
          else
            return false;
        }
      }
      return true;
    }

    public bool ShowCreateNewDialog(bool isSilent)
    {
      if (!ConfirmSave())
        return false;

      // Clearing the file name makes the next Save fall back to the Save dialog.
      syntaxEditor.Source.Clear();
      syntaxEditor.Source.FileName = "";
      UpdateTitle();
      return true;
    }

    public bool ShowOpenFileDialog()
    {
      if (!ConfirmSave())
        return false;

      // A cancelled dialog returns false before the first-run settings are touched.
      if (dlgFileOpen.ShowDialog(this) != DialogResult.OK)
        return false;

      // Don't allow this to loop from first run.
      dlgFileSave.InitialDirectory = "";
      // Don't load samples folder from now on.
      Properties.Settings.Default.IsFirstRun = false;
      // The first-run flag is saved before LoadFile runs, so it stays cleared even if loading then
      // fails.
      Properties.Settings.Default.Save();

      return LoadFile(dlgFileOpen.FileName);
    }

    public bool ShowSaveFileDialog(bool isSilent)
    {
      string fileName = syntaxEditor.Source.FileName;
      // Save As (isSilent false) always prompts; plain Save prompts only when the source has no
      // file name yet.
      bool prompt = (String.IsNullOrEmpty(fileName)) || (!isSilent);

      // Prompt for file name if filename is empty.
      if (prompt)
      {
        if (dlgFileSave.ShowDialog(this) != DialogResult.OK)
          return false;

        // Don't allow this to loop from first run.
        dlgFileOpen.InitialDirectory = "";
        // Don't load samples folder from now on.
        Properties.Settings.Default.IsFirstRun = false;
        Properties.Settings.Default.Save();

        fileName = dlgFileSave.FileName;
      }
      // The dialog's file name replaces the current one only when the dialog ran.
      return SaveFile(fileName);
    }
    #endregion

    #region Device Code Methods
    /// <summary>
    /// Creates intel hex syntax from a 16 bit address and a set of tokens (1 or more bytes).
    /// </summary>
    /// <param name="address">Program Counter Address</param>
    /// <param name="recLength">Length of tokens. Usually 16 (pairs), unless at the end of file.</param>
    /// <param name="recordType">Always 0, unless at the end of file, then we adjust.</param>
    /// <param name="tokens">Bytes that represent our code block</param>
    /// <param name="startIndex">Index of first token in our code block. Usually 0, unless at the end of file.</param>
    string CreateHexString(int address, int recLength, int recordType, List<byte> tokens, int startIndex)
    {
      

      // Builds one record as ':' then the length (2 hex digits), address (4), record type (2),
      // data bytes and a checksum. PadLeft pads but never truncates, so the address must fit in 16
      // bits to keep four digits.
      StringBuilder sb = new StringBuilder();
      sb.Append(":");
      // Record Length
      sb.Append(recLength.ToString("X").PadLeft(2, '0'));
      // Address (first 2 bytes)
      sb.Append(address.ToString("X").PadLeft(4, '0'));
      // Record Type
      sb.Append(recordType.ToString("X").PadLeft(2, '0'));

      // The checksum starts from the length, the record type and both address bytes, cut down to
      // one byte.
      int checksum = (byte)(recLength + recordType + (address >> 8) + (address & 0xFF));

      // Always emits exactly recLength bytes from startIndex; positions past the end of tokens are
      // filled with 0xFF.
      for (int n = startIndex; n < startIndex + recLength; n++)
      {
        // End of data, pad filewith $FF until the end of the record.
        byte token = 255;

        if (n < tokens.Count)
        {
          token = tokens[n];
        }

        checksum += token;
        sb.Append(token.ToString("X").PadLeft(2,'0'));
      }

      // Two's complement of the low byte of the sum. Example: length 16 at address 0 with data 01
      // 02 03 and then 13 bytes of FF sums to 3337, whose low byte is 9, so the checksum is F7.
      byte chkSum = (byte)(0 - (byte)checksum);
      sb.Append(chkSum.ToString("X").PadLeft(2, '0'));

      return sb.ToString();
    }

    /// <summary>
    /// Given a bytearray of code, create hex syntax lines similar to how Intel records binary codes.
    /// Encapsulates hex syntax generation only. Additional methods exist to download this to device.
    /// </summary>
    /// <param name="allTokens"></param>
    public List<string> ConvertTokens(IEnumerable<byte> allTokens)
    {
      // Splits the byte stream into blocks of 16, each written as one type-0 record at addresses
      // 0, 16, 32 and so on. Example: 20 bytes give records at 0000 and 0010, and the second
      // carries 4 real bytes plus 12 FF. An empty stream leaves one empty block, so no lines are
      // produced.
      List<string> lines = new List<string>();

      // We're assuming 16 character binaries in an intel hex format. These are pairs.
      int maxLen = 16;
      int addr = 0;
      int recType = 0;
      List<List<byte>> individualTokens = new List<List<byte>>();
      individualTokens.Add(new List<byte>());
      foreach (byte t in allTokens)
      {
        // Starts a new block only when the current one is full, so every block except the last
        // holds exactly maxLen bytes.
        if (individualTokens[individualTokens.Count - 1].Count == maxLen)
          individualTokens.Add(new List<byte>());

        individualTokens[individualTokens.Count - 1].Add(t);
      }

      // Since no block exceeds maxLen bytes, the inner loop runs once per non-empty block.
      foreach (List<byte> block in individualTokens)
      {
        // Make hex characters.
        for (int n = 0; n < block.Count; n += maxLen)
        {
          string hexLine = CreateHexString(addr, maxLen, recType, block, n);
          lines.Add(hexLine);

          addr += maxLen;
        }

      }

      return lines;
    }

    #endregion

    #region Debugging Panel
    bool ShowParseErrors(ParseTree _parseTree)
    {
      // Returns false when there is nothing to report; otherwise it lists each message's location,
      // parser state and text in a single box.
      if (_parseTree == null || _parseTree.ParserMessages.Count == 0)
        return false;

      StringBuilder s = new StringBuilder();
      s.AppendFormat("{0} Errors Occurred\n", _parseTree.ParserMessages.Count);
      s.AppendLine("=====================");

      foreach (LogMessage M in _parseTree.ParserMessages)
        s.AppendFormat("- {0,5} | {1,5} | {2}\n", M.Location.ToString(), M.ParserState.ToString(), M.Message);

      MessageBox.Show(this, s.ToString(), "Compilation Errors");
      return true;
    }

    /// <summary>
    /// Rebuilds the tree view from scratch on every call; a null tree just leaves it empty.
    /// </summary>
    void ShowParseTree(ParseTree _parseTree)
    {
      treeSyntax.Nodes.Clear();

      if (_parseTree == null)
        return;

      AddParseNodeRec(null, _parseTree.Root);
      if (treeSyntax.Nodes.Count > 0)
      {
        treeSyntax.Nodes[0].Expand();
      }
      treeSyntax.ExpandAll();
    }

    /// <summary>
    /// Recurses once per parse node, so depth follows the parse tree; each TreeNode keeps its
    /// ParseTreeNode in Tag.
    /// </summary>
    void AddParseNodeRec(TreeNode parent, ParseTreeNode node)
    {
      if (node == null)
        return;

      string text = node.ToString();
      TreeNode tnode = (parent == null) ? treeSyntax.Nodes.Add(text) : parent.Nodes.Add(text);
      tnode.Tag = node;
      foreach (ParseTreeNode child in node.ChildNodes)
        AddParseNodeRec(tnode, child);
    }

    void ShowCompileErrors(CompilerContext context)
    {
      grdErrors.Rows.Clear();
      int n = 0;
      int row;
      foreach (CompilerError err in context.Errors)
      {
        row = grdErrors.Rows.Add(Properties.Resources.Error, ++n, err.Message, err.Span.Location.Line + 1, err.Span.Location.Column);
        grdErrors.Rows[row].Tag = err;
      }
      foreach (CompilerError err in context.Warnings)
      {
        row = grdErrors.Rows.Add(Properties.Resources.Warning, ++n, err.Message, err.Span.Location.Line + 1, err.Span.Location.Column);
        grdErrors.Rows[row].Tag = err;
      }
    }
    #endregion

    #region Miscellaneous

    public CompilerContext Build()
    {
      // The code window is blanked first so it never shows code from an earlier build.
      if (!frmCode.IsDisposed)
        frmCode.CodeText = "";

      var mbc = new MicroBasicCompiler();
      var context = new CompilerContext();

      // A new compiler and context are made on each build, so no state carries over between
      // builds.
      mbc.Compile(context, syntaxEditor.Text);

      ShowParseTree(context.ParseTree);
      ShowCompileErrors(context);

      // Any error or warning opens and focuses the grid and returns early, so VariableList and the
      // code window are left alone; callers still get the context and check Errors themselves.
      if ((context.Errors.Count > 0) || (context.Warnings.Count > 0))
      {
        splitErrors.Panel2Collapsed = false;
        grdErrors.Focus();
        return context;
      }


      if (!frmCode.IsDisposed)
        frmCode.CodeText = context.DeviceCode.ToString();

      VariableList = context.VariableList;
      return context;
    }

    public void ShowBuildDialog()
    {
      CompilerContext context = Build();

      // Warnings alone do not stop this path; it needs no errors and some generated device code.
      if ((context.Errors.Count == 0) && (context.DeviceCode.Length > 0))
      {
        if (ShowDeviceCodeWindow)
        {
          // Makes a new window if the user closed the earlier one, then brings it forward or shows
          // it owned by this control.
          if (frmCode.IsDisposed)
            frmCode = new CodeForm();
          frmCode.CodeText = context.DeviceCode.ToString();
          if (frmCode.Visible)
            frmCode.Activate();
          else
            frmCode.Show(this);
        }
        else
        {
          byte[] bytes = context.GetBinaryCode();
          Inform(string.Format("0 errors.\r\n{0} warning(s).\r\nCode Size: {1} bytes.", context.Warnings.Count, bytes.Length));
        }
      }
    }

    /// <summary>
    /// Needs an error-free build with some device code, then runs the binary in a simulator
    /// attached to a new console window.
    /// </summary>
    public void ShowRunDialog()
    {
      CompilerContext context = Build();

      if (context.Errors.Count > 0)
        return;
      if (context.DeviceCode.Length == 0)
        return;

      var console = new Evrelio.MicroBasic.Simulation.MicroBasicSimulatorConsole();
      var tokens = context.GetBinaryCode();

      var simulator = new Evrelio.MicroBasic.Simulation.StandardMicroBasicSimulator(console, tokens);

      var worker = new System.ComponentModel.BackgroundWorker();
      worker.DoWork += worker_DoWork;

      // The worker starts only when the console's Shown event fires, so the simulation begins
      // after its window is on screen.
      console.Shown += (_, __) => worker.RunWorkerAsync(simulator);
      console.Clear();
      console.Show();
      console.Activate();
      console.Focus();
    }

    /// <summary>
    /// Runs on the BackgroundWorker's thread; an argument that is not a simulator is ignored.
    /// </summary>
    void worker_DoWork(object sender, System.ComponentModel.DoWorkEventArgs e)
    {
      Evrelio.MicroBasic.Simulation.StandardMicroBasicSimulator sim = e.Argument as Evrelio.MicroBasic.Simulation.StandardMicroBasicSimulator;
      if (sim == null) return;
      sim.Start();
    }

    /// <summary>
    /// Returns null when the build has errors or a LicenseChecking handler cancels; warnings do not
    /// block. Otherwise it returns the hex records for the compiled bytes.
    /// </summary>
    public List<string> CreateDeviceCommands()
    {
      List<string> lines = null;


      CompilerContext context = Build();
      if (context.Errors.Count > 0)
        return null;
      
      byte[] tokens = context.GetBinaryCode();

      // See if this program has a licensed module included. Ask for approval if so.
      LicenseCheckEventArgs licEvent = new LicenseCheckEventArgs(tokens);
      if (LicenseChecking != null)
        LicenseChecking(this, licEvent);

      if (licEvent.Cancel)
        return null;

      lines = ConvertTokens(tokens);
      // The end-of-file record is added only after data records, so empty code yields an empty
      // list.
      if (lines.Count > 0)
      {
        // Add EOF marker if we downloaded something.
        lines.Add(":00000001FF");
      }
      return lines;
    }

    /// <summary>
    /// isRemote only travels in the event args; the same lines are built for local and remote
    /// targets.
    /// </summary>
    public void DownloadToDevice(bool isRemote)
    {
      List<string> lines = CreateDeviceCommands();

      if (lines == null)
        return;

      if (DeviceDownloadRequest != null)
        DeviceDownloadRequest(this, new DeviceDownloadRequestEventArgs(lines, isRemote));
      else
      {
        StringBuilder sb = new StringBuilder();
        sb.AppendLine("Build program succeeded.");
        sb.AppendLine("Download to device not yet implemented, \nbut the following supposed to be downloaded:");
        foreach (string line in lines)
          sb.AppendLine(line);
        MessageBox.Show(sb.ToString(), "Download to Device");
      }
    }

    /// <summary>
    /// Toggles inspection mode. Leaving it drops the variable table, closes any hint, hides the
    /// banner and re-enables editing. Entering it needs a build with no errors and some code; on
    /// failure the mode stays off, and the toolbar check, set by CheckOnClick, is put back by the
    /// next Idle update.
    /// </summary>
    public void ShowInspectionDialog()
    {
      if (IsInspectingVariables)
      {
        VariableList = new Dictionary<string, CompilerVariable>();
        syntaxEditor.CodeCompletionHint.Close(false);
        pnlInspectingHint.Visible = false;
        syntaxEditor.ReadOnly = false;
        IsInspectingVariables = false;
        return;
      }
      else
      {
        // Build fills VariableList only when there are also no warnings, so with warnings no hover
        // lookups will match.
        CompilerContext context = Build(); // Causes Binding of Variables.
        if (context.Errors.Count > 0 || context.DeviceCode.Length == 0)
          return;

        pnlInspectingHint.Visible = true;
        syntaxEditor.ReadOnly = true;
        IsInspectingVariables = true;
      }
    }

    public void ShowHint(VariableRequestEventArgs args, string text)
    {
      HitTestInfo ht = args.HitTest;

      // Make sure we're still pointing at the same spot.
      var mousePos = syntaxEditor.PointToClient(Control.MousePosition);
      HitTestInfo currHit = new HitTestInfo();
      syntaxEditor.GetHitTest(mousePos, currHit);
      // The reply is dropped if the mouse has since moved to another word, because MouseMove will
      // already have replaced lastHit.
      if (!IsEqual(ht, lastHit))
        return;

      int wordPos = 0;
      int tokenType = ht.Style;
      // Walks left while the entry in TextData at each preceding position equals the hovered
      // Style, to find where the word starts. Example: hovering at Pos 7 over a word that starts
      // at column 4 ends with wordPos -3.
      if (ht.Item != null && ht.Pos < ht.Item.TextData.Length)
      {
        // Loop back to get the location of the start of the current word.
        // Not interested in any other reasonable breakers.
        while ((ht.Pos + wordPos - 1 >= 0) && (ht.Item.TextData[ht.Pos + wordPos - 1] == tokenType))
          wordPos--;
      }

      // Convert to screen position.
      mousePos = syntaxEditor.PointToScreen(syntaxEditor.DisplayToScreen(ht.Pos + wordPos, ht.Line));
      // Move below the word.
      mousePos.Y += syntaxEditor.Painter.FontHeight;

      // Keep track of the former hint to see if we can reuse it.
      ICodeCompletionHint oldHint = syntaxEditor.CodeCompletionHint;

      // The hint shows only the text supplied by the host.
      QuickInfo qi = new QuickInfo();
      qi.Text = text;

      syntaxEditor.ShowCodeCompletionHint(qi, mousePos, MicroBasicParser);
      // Set up our relevant text position.
      // Note: If the previous hint had the same text and same style, then we'd be reusing it and the position
      // must be updated.
      oldHint.StartPos = new Point(ht.Pos, ht.Line);
      // The hover range covers the word from the hit position for the length of ht.Word.
      oldHint.EndPos = new Point(ht.Pos + ht.Word.Length, ht.Line);
    }

    /// <summary>
    /// Raises VariableRequest only when someone has subscribed.
    /// </summary>
    protected void OnVariableRequest(VariableRequestEventArgs e)
    {
      if (VariableRequest != null)
        VariableRequest(this, e);
    }
    #endregion

    #region Event Handlers : User Control

    protected override void OnLoad(EventArgs e)
    {
      base.OnLoad(e);
      // The syntax tree panel starts hidden; the AST button or F8 shows it.
      splitMain.Panel2Collapsed = true;

      // Respond to whenever the app is idle to update the status of toolbar features.
      Application.Idle += Application_Idle;
    }

    /// <summary>
    /// Refreshes toolbar state on every idle tick instead of after each edit; the subscription made
    /// in OnLoad is removed in Dispose.
    /// </summary>
    private void Application_Idle(object sender, EventArgs e)
    {
      // Don't update state if we're not the program is minimized or this form is hidden.
      if ((!Visible) | (FindForm().WindowState == FormWindowState.Minimized))
        return;

      bool isInspecting = IsInspectingVariables;

      sbtnNewFile.Enabled = !isInspecting;
      sbtnOpenFile.Enabled = !isInspecting;
      sbtnSaveFile.Enabled = !isInspecting;
      sbtnSaveFileAs.Enabled = !isInspecting;

      // The clipboard is checked on each tick so Paste follows what other programs copy.
      bool canPaste = Clipboard.ContainsText();

      sbtnCopy.Enabled = (!isInspecting) && (syntaxEditor.Selection.CanCopy());
      sbtnCut.Enabled = (!isInspecting) && (syntaxEditor.Selection.CanCut());
      sbtnPaste.Enabled = (!isInspecting) & canPaste;

      sbtnUndo.Enabled = (!isInspecting) && syntaxEditor.Source.CanUndo();
      sbtnRedo.Enabled = (!isInspecting) && syntaxEditor.Source.CanRedo();

      ddlConstants.Enabled = !isInspecting;

      sbtnBuild.Enabled = !isInspecting;
      sbtnRun.Enabled = !isInspecting;
      sbtnDownloadToDevice.Enabled = !isInspecting;
      sbtnExportObjectFormat.Enabled = !isInspecting;

      // The toggle buttons are re-synced from real state, so code that opens panels or changes
      // inspection mode is reflected without touching the buttons.
      btnErrorList.Checked = !splitErrors.Panel2Collapsed;
      btnInspect.Checked = isInspecting;
    }

    /// <summary>
    /// Shortcuts handled inside the text editor; Ctrl+S here saves only when the source is
    /// modified, while Editor_KeyDown also maps Ctrl+S without that check.
    /// </summary>
    private void syntaxEditor_KeyDown(object sender, KeyEventArgs e)
    {
      switch (e.KeyData)
      {
        case Keys.Control | Keys.N:
          ShowCreateNewDialog(true);
          break;
        case Keys.Control | Keys.O:
          ShowOpenFileDialog();
          break;
        case Keys.Control | Keys.S:
          if (syntaxEditor.Source.Modified)
            ShowSaveFileDialog(true);
          break;
        case Keys.Control | Keys.OemQuotes:
          sbtnComment_Click(sbtnComment, EventArgs.Empty);
          break;
        case Keys.Control | Keys.Shift | Keys.OemQuotes:
          sbtnUncomment_Click(sbtnUncomment, EventArgs.Empty);
          break;
      }
    }

    private void sbtnNewFile_Click(object sender, EventArgs e)
    {
      ShowCreateNewDialog(true);
    }

    private void sbtnOpenFile_Click(object sender, EventArgs e)
    {
      ShowOpenFileDialog();
    }

    private void sbtnSaveFile_Click(object sender, EventArgs e)
    {
      ShowSaveFileDialog(true);
    }

    private void sbtnSaveFileAs_Click(object sender, EventArgs e)
    {
      ShowSaveFileDialog(false);
    }

    private void sbtnCut_Click(object sender, EventArgs e)
    {
      syntaxEditor.Selection.Cut();
    }

    private void sbtnCopy_Click(object sender, EventArgs e)
    {
      syntaxEditor.Selection.Copy();
    }

    private void sbtnPaste_Click(object sender, EventArgs e)
    {
      syntaxEditor.Selection.Paste();
    }

    private void sbtnUndo_Click(object sender, EventArgs e)
    {
      syntaxEditor.Source.Undo();
    }

    private void sbtnRedo_Click(object sender, EventArgs e)
    {
      syntaxEditor.Source.Redo();
    }

    /// <summary>
    /// Called per selected line by ChangeBlock. Blank lines are skipped; other lines get a
    /// zero-length replace at commentStartPosition that inserts a quote. Example: lines indented 4
    /// and 2 both get the quote at column 2.
    /// </summary>
    private void CommentLine(string str, ITextUndoList operations)
    {
      if (string.IsNullOrWhiteSpace(str)) return;
      var openComment = "'";
      if (openComment != string.Empty)
      {
        operations.Add(new TextUndo(commentStartPosition, 0, openComment));
      }
    }

    /// <summary>
    /// Removes the first quote on the line only if it is the first non-blank character, meaning its
    /// index is no greater than the leading whitespace count. Example: "  ' x" loses the quote at
    /// index 2, but in "x ' y" it stays.
    /// </summary>
    private void UncommentLine(string str, ITextUndoList operations)
    {
      var openComment = "'";
      if (openComment != string.Empty)
      {
        var commentPosition = str.IndexOf(openComment);
        if ((commentPosition >= 0) && (!(commentPosition > (str.Length - str.TrimStart().Length))))
        {

          operations.Add(new TextUndo(commentPosition, openComment.Length, string.Empty));
        }
      }
    }

    /// <summary>
    /// Moving to column int.MaxValue puts the caret at the end of endLine, so the stream selection
    /// runs from column 0 of startLine through the whole last line.
    /// </summary>
    private void SelectLines(int startLine, int endLine)
    {
      var selection = syntaxEditor.Selection;

      //make sure last line is visible before selecting
      syntaxEditor.MoveTo(int.MaxValue, endLine);

      selection.SetSelection(SelectionType.Stream, new Point(0, startLine), syntaxEditor.Position);
    }

    private void sbtnComment_Click(object sender, EventArgs e)
    {
      //comment lines
      var source = syntaxEditor.Source;
      var selection = syntaxEditor.Selection;
      // Rectangular block selections are ignored; only stream selections are handled.
      if (selection.SelectionType == SelectionType.Block) return;

      var startLine = source.AbsolutePositionToTextPoint(selection.SelectionStart).Y;
      var endPoint = source.AbsolutePositionToTextPoint(selection.SelectionStart + selection.SelectionLength);
      var endLine = endPoint.Y;
      if ((endLine != startLine) && (endPoint.X == 0)) endLine--;
      if ((startLine == endLine) && (string.IsNullOrWhiteSpace(source.Lines[startLine]))) return;

      // find the smallest indentation
      var startCol = int.MaxValue;
      // Blank lines count too, so a completely empty line in the range forces column 0, while a
      // whitespace-only line counts its full whitespace length.
      for (int i = startLine; i <= endLine; i++)
      {
        var line = source.Lines[i];
        var newLine = line.TrimStart(null);
        startCol = Math.Min(startCol, source.Lines[i].Length - newLine.Length);
      }
      if (startCol == int.MaxValue) startCol = 0;
      commentStartPosition = startCol;
      SelectLines(startLine, endLine);
      // The selection is widened to whole lines first, so the delegate sees complete lines;
      // reselecting afterwards keeps the full range selected for repeated commands.
      selection.ChangeBlock(commentLineEvent, false, true);

      SelectLines(startLine, endLine);
    }

    private void sbtnUncomment_Click(object sender, EventArgs e)
    {
      var source = syntaxEditor.Source;
      var selection = syntaxEditor.Selection;
      if (selection.SelectionType == SelectionType.Block) return;

      var startLine = source.AbsolutePositionToTextPoint(selection.SelectionStart).Y;
      var endPoint = source.AbsolutePositionToTextPoint(selection.SelectionStart + selection.SelectionLength);
      var endLine = endPoint.Y;
      if ((endLine != startLine) && (endPoint.X == 0)) endLine--;
      if ((startLine == endLine) && (string.IsNullOrWhiteSpace(source.Lines[startLine]))) return;

      // Same line-range rules as commenting, but no column is shared; each line finds its own
      // quote.
      SelectLines(startLine, endLine);
      selection.ChangeBlock(uncommentLineEvent, false, true);

      SelectLines(startLine, endLine);
    }

    private void sbtnBuild_Click(object sender, EventArgs e)
    {
      ShowBuildDialog();
    }

    private void sbtnRun_Click(object sender, EventArgs e)
    {
      ShowRunDialog();
    }

    private void sbtnDownloadToDevice_Click(object sender, EventArgs e)
    {
      DownloadToDevice(false);
    }

    private void sbtnRemoteDownloadToDevice_Click(object sender, EventArgs e)
    {
      DownloadToDevice(true);
    }

    private void sbtnExportObjectFormat_Click(object sender, EventArgs e)
    {
      // Building and the license check happen before the file dialog, so a failed build never asks
      // for a file.
      List<string> lines = CreateDeviceCommands();
      if (lines == null)
        return;

      if (dlgExport.ShowDialog(this) != DialogResult.OK)
        return;

      try
      {
        // Write failures are shown in a message box instead of being thrown.
        System.IO.File.WriteAllLines(dlgExport.FileName, lines.ToArray());
      }
      catch (Exception ex)
      {
        MessageBox.Show(this, "Error exporting." + Environment.NewLine + ex.Message,"Export");
      }
    }

    private void btnShowAST_Click(object sender, EventArgs e)
    {
      // CheckOnClick has already flipped the button, so the panel follows the new checked state.
      splitMain.Panel2Collapsed = !btnShowAST.Checked;
    }

    private void btnErrorList_Click(object sender, EventArgs e)
    {
      splitErrors.Panel2Collapsed = !btnErrorList.Checked;
    }

    private void btnInspect_Click(object sender, EventArgs e)
    {
      ShowInspectionDialog();
    }


    /// <summary>
    /// Opens the help page through the shell from Compiler\doc\index.html next to the executable;
    /// any failure is shown as a message.
    /// </summary>
    private void sbtnHelpe_Click(object sender, EventArgs e)
    {
      // retrieve path to executing directory.
      string exeRoot = Path.GetDirectoryName(Application.ExecutablePath);
      // Set path for help file.
      string helpPath = Path.Combine(exeRoot, "Compiler\\doc\\index.html");

      try
      {
        System.Diagnostics.Process.Start(helpPath);
      }
      catch (Exception ex)
      {
        MessageBox.Show(ex.Message);
      }
    }

    protected override bool ProcessKeyPreview(ref Message m)
    {
      // The preview message goes to KeyPreviewHelper together with the base handler and OnKeyDown.
      return KeyPreviewHelper.ProcessKeyPreview(ref m, base.ProcessKeyPreview, OnKeyDown, null);
    }

    private void Editor_KeyDown(object sender, System.Windows.Forms.KeyEventArgs e)
    {
      // Acts only while focus is inside this control; the modifiers are ORed with the key code so
      // that combinations match the cases.
      if (ContainsFocus)
      {
        switch (e.KeyCode | e.Modifiers)
        {
          case Keys.Control | Keys.N:
            ShowCreateNewDialog(true);
            e.Handled = true;
            break;
          case Keys.Control | Keys.O:
            ShowOpenFileDialog();
            e.Handled = true;
            break;
          case Keys.Control | Keys.S:
            ShowSaveFileDialog(true);
            e.Handled = true;
            break;
          case Keys.Control | Keys.Shift | Keys.S:
            ShowSaveFileDialog(false);
            e.Handled = true;
            break;
          case Keys.Control | Keys.Y:
            syntaxEditor.Source.Redo();
            e.Handled = true;
            break;
          case Keys.F6:
            ShowBuildDialog();
            e.Handled = true;
            break;
          case Keys.F5:
            ShowRunDialog();
            e.Handled = true;
            break;
          // F8 builds without the build dialog and opens the syntax tree panel, and it leaves the
          // key unhandled.
          case Keys.F8:
            Build();
            btnShowAST.Checked = true;
            splitMain.Panel2Collapsed = !btnShowAST.Checked;
            break;
        }
      }
    }
    #endregion

    #region Event Hnadlers: Error Grid View
    private void grdErrors_Paint(object sender, PaintEventArgs e)
    {

    }

    /// <summary>
    /// Removes the focus rectangle from each row before it is painted.
    /// </summary>
    private void grdErrors_RowPrePaint(object sender, DataGridViewRowPrePaintEventArgs e)
    {
      // Suppress default behavior (Focus Rect).
      e.PaintParts &= ~DataGridViewPaintParts.Focus;
    }

    private void grdErrors_CellMouseDoubleClick(object sender, DataGridViewCellMouseEventArgs e)
    {
      // A header click gives row index -1 and is ignored.
      if (e.RowIndex < 0)
        return;
      if (grdErrors.Rows[e.RowIndex].Tag is CompilerError)
      {
        CompilerError err = (CompilerError)grdErrors.Rows[e.RowIndex].Tag;
        syntaxEditor.Selection.Clear();
        // The span position is an absolute offset into the source, so the matching text is
        // selected directly.
        syntaxEditor.Selection.SelectionStart = err.Span.Location.Position;
        syntaxEditor.Selection.SelectionLength = err.Span.Length;
      }
      syntaxEditor.Focus();
    }

    private void grdErrors_KeyDown(object sender, KeyEventArgs e)
    {
      // Enter does the same as a double-click on the selected row and marks the key handled.
      if ((e.KeyCode == Keys.Return) && (grdErrors.SelectedRows.Count > 0))
      {
        if (grdErrors.SelectedRows[0].Tag is CompilerError)
        {
          CompilerError err = (CompilerError)grdErrors.SelectedRows[0].Tag;
          syntaxEditor.Selection.Clear();
          syntaxEditor.Selection.SelectionStart = err.Span.Location.Position;
          syntaxEditor.Selection.SelectionLength = err.Span.Length;
        }
        syntaxEditor.Focus();
        e.Handled = true;
      }
    }

    private void grdErrors_Enter(object sender, EventArgs e)
    {
      // Normal highlight colors while the grid has focus; Leave switches to control colors so the
      // selection looks inactive.
      grdErrors.DefaultCellStyle.SelectionBackColor = SystemColors.Highlight;
      grdErrors.DefaultCellStyle.SelectionForeColor = SystemColors.HighlightText;
    }

    private void grdErrors_Leave(object sender, EventArgs e)
    {
      grdErrors.DefaultCellStyle.SelectionBackColor = SystemColors.Control;
      grdErrors.DefaultCellStyle.SelectionForeColor = SystemColors.ControlText;
    }
    #endregion

    private void ddlConstants_SelectedIndexChanged(object sender, EventArgs e)
    {
      // The combo index maps straight to ConstantsLists because LoadConstantsLists adds the items
      // in that order.
      CompilerHelper.ActiveConstantsList = CompilerHelper.ConstantsLists[ddlConstants.SelectedIndex];
      SetConstants(CompilerHelper.ActiveConstantsList.GetAllConstants());
      // Needed so existing text is re-highlighted against the new constants.
      syntaxEditor.Lexer.Update();
      syntaxEditor.Focus();
    }

    /// <summary>
    /// Show and hide pop-up hints for variable values.
    /// </summary>
    #region Variable Hint Logic
    protected bool IsEqual(HitTestInfo l, HitTestInfo r)
    {
      // Position inside the word is not compared, so moving across the same word counts as the
      // same hit and raises no new request.
      if (l.HitTest != r.HitTest) return false;
      if (l.Line != r.Line) return false;
      if (l.Style != r.Style) return false;
      if (l.String != r.String) return false;
      if (l.Word != r.Word) return false;
      return true;
    }

    private void syntaxEditor_MouseMove(object sender, MouseEventArgs e)
    {
      // Hover lookups happen only in inspection mode.
      if (!IsInspectingVariables)
        return;

      var ht = new HitTestInfo();
      syntaxEditor.GetHitTest(e.X, e.Y, ht);

      if (IsEqual(ht,lastHit))
        return;

      // Saved before any filtering, so ShowHint can tell whether the pointer is still on the word
      // that was requested.
      lastHit = ht;

      // Anything that is not text with style value 1 just closes the hint.
      if ((ht.HitTest & HitCode.Text) == 0 || (ht.Style != 1))
      {
        syntaxEditor.CodeCompletionHint.Close(false);
        return;
      }

      syntaxEditor.CodeCompletionHint.Close(false);
      // Only words that exist in the variable table from the last clean Build raise a request.
      if (VariableList.ContainsKey(ht.Word))
      {
        VariableRequestEventArgs rqa = new VariableRequestEventArgs(VariableList[ht.Word], ht);
        OnVariableRequest(rqa);
      }
    }



    private void syntaxEditor_NeedCodeCompletion(object sender, CodeCompletionArgs e)
    {
    }
    #endregion
  }
}
