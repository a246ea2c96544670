/*
 * Every change edits _imageList and then rebuilds the list view from it, so view item i always
 * shows image i. OK and Cancel only set the dialog result, leaving the caller to read ImageList
 * afterwards.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace PrilaTro.TreeHelpers
{
	/// <summary>
	/// The dialog of TreeImageListEditor: shows the images of a copy of the given list, adds images from files and
	/// removes the selected ones. ImageList returns the edited copy, so Cancel leaves the given list as it was.
	/// </summary>
	public class frmImageListEditor : Form
	{
		private readonly ListView lvImages = new ListView() { Dock = DockStyle.Fill };
		private ImageList _imageList = new ImageList() { ColorDepth = ColorDepth.Depth32Bit };

		public frmImageListEditor()
		{
			Text = "Images";
			FlowLayoutPanel buttons = new FlowLayoutPanel() { Dock = DockStyle.Bottom, AutoSize = true };
			Button btnAdd = new Button() { Text = "Add..." };
			Button btnRemove = new Button() { Text = "Remove" };
			Button btnOK = new Button() { Text = "OK", DialogResult = DialogResult.OK };
			Button btnCancel = new Button() { Text = "Cancel", DialogResult = DialogResult.Cancel };
			btnAdd.Click += btnAdd_Click;
			btnRemove.Click += btnRemove_Click;
			buttons.Controls.AddRange(new Control[] { btnAdd, btnRemove, btnOK, btnCancel });
			Controls.Add(lvImages);
			Controls.Add(buttons);
			AcceptButton = btnOK;
			CancelButton = btnCancel;
		}

		public ImageList ImageList
		{
			get { return _imageList; }
			set
			{
				// An empty list gets a fresh 32-bit list instead of a clone. A null value throws
				// here on value.Images.
				_imageList = value.Images.Count == 0 ? new ImageList() { ColorDepth = ColorDepth.Depth32Bit } : TreeImageList.CloneImageList(value);
				ShowImages();
			}
		}

		private void ShowImages()
		{
			lvImages.Items.Clear();
			lvImages.LargeImageList = _imageList;
			// Each item's text is its image's index, and its image index points back into the same
			// list.
			for (int i = 0; i < _imageList.Images.Count; i++)
				lvImages.Items.Add(i.ToString(), i);
		}

		private void btnAdd_Click(object sender, EventArgs e)
		{
			using (OpenFileDialog dialog = new OpenFileDialog() { Filter = "Images|*.png;*.bmp;*.gif;*.jpg;*.ico", Multiselect = true })
			{
				if (dialog.ShowDialog(this) != DialogResult.OK)
					return;
				foreach (string file in dialog.FileNames)
					_imageList.Images.Add(Image.FromFile(file));
			}
			ShowImages();
		}

		private void btnRemove_Click(object sender, EventArgs e)
		{
			// Walking the selection from its end removes higher indices first, so earlier removals
			// don't shift the ones still to come. The view keeps its selection until ShowImages
			// rebuilds it.
			for (int i = lvImages.SelectedIndices.Count - 1; i >= 0; i--)
				_imageList.Images.RemoveAt(lvImages.SelectedIndices[i]);
			ShowImages();
		}
	}
}
