/*
 * Shows the file names reported for an SD card in a list view and turns each user action into a
 * request event that the host handles. SetFiles parses each "name" or "name:size" entry, derives a
 * display name and creation date from a seconds count in the name, tags each item with its
 * SDCardFile, and sorts by date. Open, save and delete read the tagged files of the selected items
 * and raise FileRequest, FilesSaveRequest or FileDeleteRequest; the host answers through the
 * request arguments, or by calling SetFiles, RemoveFiles or Clear. A date search moves items
 * between the list view and FilteredItems, and UpdateUI re-enables the toolbar buttons after each
 * change of items or selection.
 */
using PrilaTro.TreeDesigner.Misc;
using PrilaTro.TreeDesigner.Properties;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace PrilaTro.TreeDesigner
{
    public partial class SDCardFileViewer : UserControl
    {

        #region Protected Properties

        /// <summary>
        /// Comparer installed as the list view's item sorter; SortList sets its column and order
        /// before calling Sort, and the menus read its column to show which entry is checked.
        /// </summary>
        protected SDCardFileSorter Sorter { get; set; }

        /// <summary>
        /// Items hidden by the last date search; each new search re-tests them, so a wider range
        /// can bring them back.
        /// </summary>
        protected List<ListViewItem> FilteredItems { get; set; }

        /// <summary>
        /// One dialog is created in the constructor and shown again for every search, and its
        /// FromDate and ToDate become the search bounds.
        /// </summary>
        protected SearchDialog SearchDialog { get; set; }

        #endregion

        #region Request Events

        /// <summary>
        /// Raised when the file list is requested.
        /// </summary>
        public event EventHandler<RequestEventArgs<List<String>>> FileListRequest = null;

        /// <summary>
        /// Raised when a set of files is requested to be deleted.
        /// </summary>
        public event EventHandler<RequestEventArgs<List<String>>> FileDeleteRequest = null;

        /// <summary>
        /// Raised when the contents of a single file are requested.
        /// <para>
        /// Seems unnecessary but this is so that the whole SD Card interface
        /// doesn't have to be reimplemented for bulk data control
        /// </para>
        /// </summary>
        public event EventHandler<RequestEventArgs<String>> FileRequest = null;

        /// <summary>
        /// Raised when the SD Card is erased.
        /// </summary>
        public event EventHandler<RequestEventArgs> EraseSDCardRequest = null;


        /// <summary>
        /// Raised when a set of files is requested to be saved to disk.
        /// </summary>
        public event EventHandler<RequestEventArgs<List<String>>> FilesSaveRequest = null;

        #endregion

        #region Constructors

        public SDCardFileViewer()
            : base()
        {
            // Designer controls must exist before the column tags, sorter and item list below can
            // be attached to them.
            this.InitializeComponent();
            // Each header is tagged with its sort column so that lvFiles_ColumnClick and SortList
            // can map a clicked or sorted header back to a column.
            this.colName.Tag = SDCardFileSortColumn.Name;
            this.colSize.Tag = SDCardFileSortColumn.Size;
            this.colDate.Tag = SDCardFileSortColumn.CreationDate;
            this.SearchDialog = new SearchDialog();
            this.Sorter = new SDCardFileSorter();
            // Attaching the sorter makes every lvFiles.Sort call order items through
            // SDCardFileSorter.
            this.lvFiles.ListViewItemSorter = this.Sorter;
            this.FilteredItems = new List<ListViewItem>();
        }

        #endregion

        #region Public Methods

        /// <summary>
        /// A fixed en-US culture keeps casing the same on any machine; lowering first makes
        /// all-caps input come out title-cased, e.g. "LOG" becomes "Log".
        /// </summary>
        public string ToTitleCase(string title)
        {
            TextInfo info = new CultureInfo("en-US", false).TextInfo;
            return info.ToTitleCase(info.ToLower(title));
        }
        public string FormatFileName(string file)
        {
            // The pattern splits a name into a non-digit prefix, a run of at least four digits and
            // the rest. For "log86400.txt" the groups are "log", "86400" and ".txt", and 86400
            // seconds after 1 Jan 2000 gives "Log-Jan-02-2000-00:00:00.txt", with the month name
            // taken from the current culture. A name with fewer than four digits in that position
            // does not match and comes back unchanged.
            return Regex.Replace(file, @"^(\D*)(\d\d\d\d+)(.*)$", (m) =>
            {
                double value;
                // A digit run of zero keeps the name as it is, so an all-zero count is never shown
                // as 1 Jan 2000.
                if (double.TryParse(m.Groups[2].Value, out value) && value > 0)
                {
                    DateTime d = new DateTime(2000, 1, 1).AddSeconds(value);
                    return ToTitleCase(m.Groups[1].Value) + "-" + d.ToString("MMM-dd-yyyy-HH:mm:ss") + m.Groups[3].Value;
                }
                else
                {
                    return m.Value;
                }
            });
        }

        #region Private Methods

        private void SwitchView(View view)
        {
            // Choosing the view already shown does nothing, so the image list is not reassigned.
            if (view == this.lvFiles.View)
                return;

            try
            {
                this.lvFiles.BeginUpdate();
                // Tile view uses the extra-large images and the other large views use the normal
                // ones, so the large list is reset first and swapped only for tiles.
                this.lvFiles.LargeImageList = this.largeIcons;
                if (view == View.Tile)
                    this.lvFiles.LargeImageList = this.extraLargeIcons;
                this.lvFiles.View = view;
            }
            finally
            {
                this.lvFiles.EndUpdate();
            }
        }

        /// <summary>
        /// Clears the list of files.
        /// </summary>
        public void Clear()
        {
            // Items hidden by a search are dropped too, so a later search cannot bring back files
            // from an earlier listing.
            this.FilteredItems.Clear();
            this.lvFiles.Items.Clear();
            this.UpdateUI();
        }

        /// <summary>
        /// Sets the list of files.
        /// </summary>
        /// <param name="files">List of filenames.</param>
        public void SetFiles(List<String> files)
        {
            try
            {
                this.lvFiles.BeginUpdate();
                this.FilteredItems.Clear();
                this.lvFiles.Items.Clear();
                foreach (String f in files)
                {
                    // An entry may carry its size after a colon, e.g. "log86400.txt:2048" gives
                    // the name "log86400.txt" and a size of 2048 bytes; only the second part is
                    // read as the size, and a part that is not a number leaves the size unknown.
                    String realName = f;

                    long? fileSize = null;
                    if (realName.Contains(":"))
                    {
                        String[] parts = realName.Split(':');
                        realName = parts[0];

                        long value = 0;
                        if (long.TryParse(parts[1], out value))
                            fileSize = value;
                    }
                    if (String.IsNullOrEmpty(f))
                        continue;
                    SDCardFile file = new SDCardFile();
                    file.RealName = realName;
                    file.Name = realName;
                    file.Size = fileSize;
                    // The display name and creation date are derived with the same pattern as
                    // FormatFileName; the match callback also stores the date, which stays null
                    // when the name has no valid seconds count.
                    file.Type = "Device Log File";
                    file.Name = Regex.Replace(realName, @"^(\D*)(\d\d\d\d+)(.*)$", (m) =>
                    {
                        double value;
                        if (double.TryParse(m.Groups[2].Value, out value) && value > 0)
                        {
                            DateTime d = new DateTime(2000, 1, 1).AddSeconds(value);
                            file.CreationDate = d;
                            return ToTitleCase(m.Groups[1].Value) + "-" + d.ToString("MMM-dd-yyyy-HH:mm:ss") + m.Groups[3].Value;
                        }
                        else
                        {
                            return m.Value;
                        }
                    });
                    // "LogFile" is the image key in each of the three image lists, so the icon
                    // shows in every view.
                    ListViewItem item = new ListViewItem(file.Name, "LogFile");
                    // The item key is the name reported by the device, not the display name, so
                    // RemoveFiles can find items by the names the host passes back.
                    item.Name = file.RealName;
                    item.Tag = file;
                    // The sub-items must be added in the order of the Size and Date Created
                    // columns.
                    item.SubItems.Add(this.FormatSize(file.Size));
                    item.SubItems.Add(this.FormatDate(file.CreationDate));
                    this.lvFiles.Items.Add(item);
                }

                // A new listing always starts in ascending creation-date order, whatever the
                // sorter held before.
                this.SortList(SDCardFileSortColumn.CreationDate, true);

                this.lvFiles.EndUpdate();
            }
            finally
            {
                this.lvFiles.EndUpdate();
            }

            this.UpdateUI();
        }

        /// <summary>
        /// Remove the list of files from the view.
        /// </summary>
        /// <param name="files">List of filenames.</param>
        public void RemoveFiles(List<String> files)
        {
            try
            {
                this.lvFiles.BeginUpdate();
                foreach (String f in files)
                {
                    // Names with no matching key are skipped by RemoveByKey; only items shown in
                    // the list view are searched, not those held in FilteredItems.
                    this.lvFiles.Items.RemoveByKey(f);
                }
            }
            finally
            {
                this.lvFiles.EndUpdate();
            }

            this.UpdateUI();
        }

        #endregion

        #endregion

        #region Event Dispatchers

        /// <summary>
        /// Raised internally when the file list is requested.
        /// </summary>
        /// <param name="e">Request arguments.</param>
        protected void OnFileListRequest(RequestEventArgs<List<String>> e)
        {
            // Each dispatcher raises its event only when a handler is attached, so with none the
            // request is dropped and its arguments stay as created.
            if (this.FileListRequest != null)
                this.FileListRequest(this, e);
        }

        /// <summary>
        /// Raised internally when a set of files is requested to be deleted.
        /// </summary>
        /// <param name="e">Request arguments.</param>
        protected void OnFileDeleteRequest(RequestEventArgs<List<String>> e)
        {
            if (this.FileDeleteRequest != null)
                this.FileDeleteRequest(this, e);
        }

        /// <summary>
        /// Raised internally when the contents of a single file are requested.
        /// </summary>
        /// <param name="e">Request arguments.</param>
        protected void OnFileRequest(RequestEventArgs<String> e)
        {
            if (this.FileRequest != null)
                this.FileRequest(this, e);
        }

        /// <summary>
        /// Raised internally when the SD Card is erased.
        /// </summary>
        /// <param name="e">Request arguments.</param>
        protected void OnEraseSDCardRequest(RequestEventArgs e)
        {
            if (this.EraseSDCardRequest != null)
                this.EraseSDCardRequest(this, e);
        }

        /// <summary>
        /// Raised internally when a set of files is requested to be saved to disk
        /// </summary>
        /// <param name="e">Request arguments.</param>
        protected void OnFilesSaveRequest(RequestEventArgs<List<String>> e)
        {
            if (this.FilesSaveRequest != null)
                this.FilesSaveRequest(this, e);
        }

        #endregion

        #region Toolstrip Event Handlers

        private void ddView_DropDownOpening(object sender, EventArgs e)
        {
            // The checks are refreshed each time the menu opens, so they follow view changes made
            // from the context menu as well.
            this.smnuTiles.Checked = this.lvFiles.View == View.Tile;
            this.smnuIcons.Checked = this.lvFiles.View == View.LargeIcon;
            this.smnuList.Checked = this.lvFiles.View == View.List;
            this.smnuDetails.Checked = this.lvFiles.View == View.Details;
        }

        private void smnuTiles_Click(object sender, EventArgs e)
        {
            this.SwitchView(View.Tile);
        }

        private void smnuIcons_Click(object sender, EventArgs e)
        {
            this.SwitchView(View.LargeIcon);
        }

        private void smnuList_Click(object sender, EventArgs e)
        {
            this.SwitchView(View.List);
        }

        private void smnuDetails_Click(object sender, EventArgs e)
        {
            this.SwitchView(View.Details);
        }

        private void SortList(SDCardFileSortColumn column, bool forceAscending = false)
        {
            SortOrder order = SortOrder.Ascending;
            // Choosing the current column again flips ascending to descending only in Details
            // view, where the headers show the direction; in the other views, or when
            // forceAscending is set, the order is always ascending.
            if (!forceAscending && this.Sorter.SortColumn == column && this.lvFiles.View == View.Details && this.Sorter.Order == SortOrder.Ascending)
                order = SortOrder.Descending;
            this.Sorter.SortColumn = column;
            this.Sorter.Order = order;
            this.lvFiles.Sort();
            // The sort column's header gets an up or down arrow from the small image list, and
            // every other header gets the "Empty" image.
            foreach (ColumnHeader c in this.lvFiles.Columns)
            {
                c.ImageKey = "Empty";
                if (c.Tag is SDCardFileSortColumn && (SDCardFileSortColumn)c.Tag == column)
                {
                    c.ImageKey = order == SortOrder.Ascending ? "UpArrow" : "DownArrow";
                }
            }
        }

        private void ddArrangeIcons_DropDownOpening(object sender, EventArgs e)
        {
            this.smnuArrangeByName.Checked = this.Sorter.SortColumn == SDCardFileSortColumn.Name;
            this.smnuArrangeBySize.Checked = this.Sorter.SortColumn == SDCardFileSortColumn.Size;
            this.smnuArrangeByDate.Checked = this.Sorter.SortColumn == SDCardFileSortColumn.CreationDate;
        }

        private void smnuArrangeByName_Click(object sender, EventArgs e)
        {
            this.SortList(SDCardFileSortColumn.Name);
        }

        private void smnuArrangeByDate_Click(object sender, EventArgs e)
        {
            this.SortList(SDCardFileSortColumn.CreationDate);
        }

        private void smnuArrangeBySize_Click(object sender, EventArgs e)
        {
            this.SortList(SDCardFileSortColumn.Size);
        }

        private void lvFiles_ColumnClick(object sender, ColumnClickEventArgs e)
        {
            ColumnHeader c = this.lvFiles.Columns[e.Column];
            if (!(c.Tag is SDCardFileSortColumn))
            {
                // Every header gets a tag in the constructor, so this message appears only if a
                // column without a tag is added.
                MessageBox.Show("No sorting is associated with this column.", "SD Card");
                return;
            }
            this.SortList((SDCardFileSortColumn)c.Tag);
        }

        #endregion

        #region ListView Event Handlers

        private void UpdateUI()
        {
            // Open needs exactly one selected file, while save and delete work on any non-empty
            // selection.
            this.sbtnOpen.Enabled = this.lvFiles.SelectedIndices.Count == 1;
            this.sbtnSaveToDisk.Enabled = this.lvFiles.SelectedIndices.Count > 0;
            this.sbtnDelete.Enabled = this.lvFiles.SelectedIndices.Count > 0;
        }

        private string FormatSize(long? size)
        {
            if (!size.HasValue)
                return "";
            // Dividing by 1024 stops at GB, e.g. 1536 bytes gives "1.5 KB" and 1500 gives "1.46
            // KB"; larger sizes stay in GB, and the format shows at most two decimals.
            String[] suffixes = new String[] { "Bytes", "KB", "MB", "GB" };
            double fileSize = Convert.ToDouble(size);
            int i = 0;
            while (fileSize >= 1024 && i + 1 < suffixes.Length)
            {
                i++;
                fileSize /= 1024;
            }
            return String.Format("{0:0.##} {1}", fileSize, suffixes[i]);
        }

        private string FormatDate(DateTime? date)
        {
            if (!date.HasValue)
                return "";
            // Day comes before month, with a 12-hour clock and an AM/PM marker.
            return date.Value.ToString("dd/MM/yyyy hh:mm:ss tt");
        }

        private void sbtnRefresh_Click(object sender, EventArgs e)
        {
            // The request carries an empty list and is not read again here; the host fills the
            // view by calling SetFiles.
            RequestEventArgs<List<String>> req = new RequestEventArgs<List<String>>(new List<String>());
            this.OnFileListRequest(req);
        }

        private String GetFile()
        {
            // Only a single selection is fetched; anything else returns null, and so does a
            // missing tag or a request the host does not mark as succeeded.
            if (this.lvFiles.SelectedIndices.Count != 1)
                return null;

            ListViewItem lvItem = this.lvFiles.SelectedItems[0];
            SDCardFile fileInfo = lvItem.Tag as SDCardFile;
            if (fileInfo == null)
                return null;

            // The host receives the device name, not the display name, and returns the file
            // contents in Data.
            RequestEventArgs<String> req = new RequestEventArgs<string>(fileInfo.RealName);
            this.OnFileRequest(req);
            if (!req.IsSucceeded)
                return null;
            return req.Data;
        }

        private string SaveToTempFile(string ext)
        {
            String fileData = this.GetFile();
            if (fileData == null)
                return null;

            // A new GUID name keeps each opened copy separate from earlier ones in the temp
            // folder.
            String tempFile = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() + "." + ext);
            File.WriteAllText(tempFile, fileData);
            return tempFile;
        }

        private void sbtnOpen_ButtonClick(object sender, EventArgs e)
        {
            String tempFile = this.SaveToTempFile("txt");
            if (tempFile == null)
                return;
            // Starting the temp file by path opens it with the program Windows associates with the
            // extension.
            Process.Start(tempFile);
        }

        private void smnuWordPad_Click(object sender, EventArgs e)
        {
            String tempFile = this.SaveToTempFile("txt");
            if (tempFile == null)
                return;
            // The path is quoted so that a temp path containing spaces reaches the program as one
            // argument.
            Process.Start("wordpad", String.Format("\"{0}\"", tempFile));
        }

        private void smnuExcel_Click(object sender, EventArgs e)
        {
            String tempFile = this.SaveToTempFile("txt");
            if (tempFile == null)
                return;
            Process.Start("excel", String.Format("\"{0}\"", tempFile));
        }

        private void sbtnSaveToDisk_Click(object sender, EventArgs e)
        {
            List<String> params_ = new List<String>();

            foreach (ListViewItem lvItem in this.lvFiles.SelectedItems)
            {
                SDCardFile file = lvItem.Tag as SDCardFile;
                if (file == null)
                    continue;
                params_.Add(file.RealName);
            }

            if (params_.Count == 0)
                return;

            // One selected file is fetched through FileRequest and written here; a larger
            // selection is handed to the host together with a target folder.
            if (this.lvFiles.SelectedIndices.Count == 1)
            {
                SDCardFile fileInfo = this.lvFiles.SelectedItems[0].Tag as SDCardFile;
                String saveName = fileInfo.Name;
                // Display names contain colons from the time part, which Windows file names do not
                // allow, so they become dashes in the suggested name.
                this.dlgSave.FileName = saveName.Replace(":", "-");
                if (this.dlgSave.ShowDialog(this) != DialogResult.OK)
                    return;

                // The contents are requested only after the user confirms the dialog, so a
                // cancelled save sends no request.
                String fileData = this.GetFile();
                if (fileData == null)
                    return;

                File.WriteAllText(this.dlgSave.FileName, fileData);

                MessageBox.Show(this, String.Format("File successfully saved to '{0}'.", this.dlgSave.FileName), "Save to Disk...");
            }
            else
            {
                if (this.dlgSaveMultiple.ShowDialog(this) != DialogResult.OK)
                    return;

                // insert save path at start of parameter list
                params_.Insert(0, dlgSaveMultiple.SelectedPath);

                RequestEventArgs<List<String>> req = new RequestEventArgs<List<String>>(params_);
                OnFilesSaveRequest(req);
            }
        }

        private void sbtnDelete_Click(object sender, EventArgs e)
        {
            List<String> params_ = new List<String>();

            foreach (ListViewItem lvItem in this.lvFiles.SelectedItems)
            {
                SDCardFile file = lvItem.Tag as SDCardFile;
                if (file == null)
                    continue;
                params_.Add(file.RealName);
            }

            if (params_.Count == 0)
                return;

            // The request only passes the device names to the host; the view keeps its items until
            // RemoveFiles or SetFiles is called.
            RequestEventArgs<List<String>> req = new RequestEventArgs<List<String>>(params_);
            this.OnFileDeleteRequest(req);
        }

        private void sbtnDeleteAll_Click(object sender, EventArgs e)
        {
            // The request holds no file names; the host decides what erasing covers.
            RequestEventArgs req = new RequestEventArgs();
            this.OnEraseSDCardRequest(req);
        }

        private void lvFiles_SelectedIndexChanged(object sender, EventArgs e)
        {
            this.UpdateUI();
        }

        private void mnuContext_Opening(object sender, CancelEventArgs e)
        {
            // With a selection the menu shows only the file actions, and without one only the list
            // actions, so the two groups never appear together.
            bool hasSelection = this.lvFiles.SelectedIndices.Count > 0;
            this.cmnuOpen.Visible = hasSelection;
            this.cmnuOpenWith.Visible = hasSelection;
            this.cmnuSaveToDisk.Visible = hasSelection;
            this.separator1.Visible = hasSelection;
            this.cmnuDelete.Visible = hasSelection;

            this.cmnuView.Visible = !hasSelection;
            this.cmnuArrangeIcons.Visible = !hasSelection;
            this.cmnuRefresh.Visible = !hasSelection;
            this.cmnuDeleteAll.Visible = !hasSelection;
            this.separator2.Visible = !hasSelection;
            this.separator3.Visible = !hasSelection;

            // Open and Open With stay visible for a multiple selection but are disabled, matching
            // the single-file rule of GetFile.
            this.cmnuOpen.Enabled = this.lvFiles.SelectedIndices.Count == 1;
            this.cmnuOpenWith.Enabled = this.lvFiles.SelectedIndices.Count == 1;
            this.cmnuSaveToDisk.Enabled = this.lvFiles.SelectedIndices.Count > 0;
            this.cmnuDelete.Enabled = this.lvFiles.SelectedIndices.Count > 0;

            this.cmnuTiles.Checked = this.lvFiles.View == View.Tile;
            this.cmnuIcons.Checked = this.lvFiles.View == View.LargeIcon;
            this.cmnuList.Checked = this.lvFiles.View == View.List;
            this.cmnuDetails.Checked = this.lvFiles.View == View.Details;

            this.cmnuArrangeByName.Checked = this.Sorter.SortColumn == SDCardFileSortColumn.Name;
            this.cmnuArrangeBySize.Checked = this.Sorter.SortColumn == SDCardFileSortColumn.Size;
            this.cmnuArrangeByDate.Checked = this.Sorter.SortColumn == SDCardFileSortColumn.CreationDate;
        }

        private void lvFiles_ItemActivate(object sender, EventArgs e)
        {
            // Activating several items at once opens nothing.
            if (this.lvFiles.SelectedIndices.Count != 1)
                return;

            this.sbtnOpen_ButtonClick(sender, e);
        }

        private bool CheckItem(ListViewItem item, DateTime? from, DateTime? to)
        {
            SDCardFile f = item.Tag as SDCardFile;
            if (f == null)
                return false;

            // With no bounds every tagged item passes, including those whose name gave no date.
            if (!from.HasValue && !to.HasValue)
                return true;

            // Once any bound is set, an item without a creation date fails.
            if (!f.CreationDate.HasValue)
                return false;

            // Both bounds are inclusive: a date equal to either one passes.
            if (from.HasValue && f.CreationDate.Value < from.Value)
                return false;

            if (to.HasValue && f.CreationDate.Value > to.Value)
                return false;

            return true;
        }

        private void sbtnSearch_Click(object sender, EventArgs e)
        {
            if (this.SearchDialog.ShowDialog(this) != DialogResult.OK)
                return;

            DateTime? from = this.SearchDialog.FromDate;
            DateTime? to = this.SearchDialog.ToDate;

            List<ListViewItem> unadded = new List<ListViewItem>();
            List<ListViewItem> added = new List<ListViewItem>();

            // Items hidden by the previous search are tested along with the visible ones, so each
            // search runs over the full listing rather than narrowing the last result.
            foreach (ListViewItem item in this.FilteredItems)
            {
                if (this.CheckItem(item, from, to))
                    added.Add(item);
                else
                    unadded.Add(item);
            }

            foreach (ListViewItem item in this.lvFiles.Items)
            {
                if (this.CheckItem(item, from, to))
                    added.Add(item);
                else
                    unadded.Add(item);
            }

            // Items failing this search are kept here rather than discarded, so a later search can
            // show them again.
            this.FilteredItems = unadded;

            try
            {
                this.lvFiles.BeginUpdate();
                // Items are added back in the order they were collected, hidden ones first, and
                // the attached sorter decides where each one appears in the list.
                this.lvFiles.Items.Clear();
                foreach (ListViewItem item in added)
                {
                    this.lvFiles.Items.Add(item);
                }
            }
            finally
            {
                this.lvFiles.EndUpdate();
            }
        }

        #endregion





    }
}
