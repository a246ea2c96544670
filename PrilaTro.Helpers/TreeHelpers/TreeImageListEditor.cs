/*
 * Edits a TreeImageList from a property grid in a modal dialog, and shows it as an image count.
 * EditValue passes the wrapped ImageList to frmImageListEditor. On OK, it copies the dialog list's
 * image stream through a BinaryFormatter round trip back into that same ImageList. It then returns
 * a new TreeImageList that wraps the same list, so the returned object is not the one passed in.
 * TreeImageList stores an ImageListStreamer next to its non-serialized ImageList, so binary
 * serialization carries the images. UpdateStreamer has to run before serializing, and
 * UpdateImageList after deserializing; CloneImageList uses both to make a deep copy.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using System.Drawing.Design;

namespace PrilaTro.TreeHelpers
{
	public class TreeImageListEditor : UITypeEditor 
	{
		public TreeImageListEditor()
		{		
		}

		public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
		{
			return UITypeEditorEditStyle.Modal;
		}

		public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
		{
			IWindowsFormsEditorService svc = (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));
			if(svc == null) 
			{
				// Without the editor service no dialog can be shown, and null is returned.
				return null;
			}

			frmImageListEditor dialog = new frmImageListEditor();
			TreeImageList item = value as TreeImageList;
			// A value that is not a TreeImageList gives null without the dialog being shown.
			if(item == null)
				return null;

			dialog.ImageList = item.ImageList;
			
			if (svc.ShowDialog(dialog) == DialogResult.OK)
			{
				TreeImageList ret = new TreeImageList();
				ret.ImageList = item.ImageList;

				System.IO.MemoryStream ms = new System.IO.MemoryStream();
				System.Runtime.Serialization.Formatters.Binary.BinaryFormatter bf = 
					new System.Runtime.Serialization.Formatters.Binary.BinaryFormatter();

				// Serializing then deserializing the dialog's stream gives a separate streamer
				// object to assign to the original list.
				bf.Serialize(ms, dialog.ImageList.ImageStream);
				ms.Seek(0, System.IO.SeekOrigin.Begin);
				System.Windows.Forms.ImageListStreamer temp = bf.Deserialize(ms) as ImageListStreamer;
				ms.Close();
				item.ImageList.ImageStream = temp;

				return ret;
			}			
			// On cancel the original value is returned unchanged.
			return value;
		}
	}

	#region TreeImageList Class
	[Serializable]
	public class TreeImageList
	{
		/// <summary>
		/// ImageList is not serializable, so it is skipped and its images travel in _streamer;
		/// after binary deserialization this field is null, because field initializers do not run.
		/// </summary>
		[NonSerialized]
		private ImageList _imageList = new ImageList() { ColorDepth = ColorDepth.Depth32Bit };
		private ImageListStreamer _streamer = null;

		public ImageList ImageList
		{
			get { return _imageList; }
			set
			{				
				_imageList = value;

				if (value == null)
					_streamer = null;
				else
					_streamer = value.ImageStream;
			}
		}

		public ImageListStreamer Streamer
		{
			get
			{
				// Reading refreshes the stored streamer from the current list, so it always
				// reflects the latest images.
				_streamer = _imageList.ImageStream;
				return _streamer;
			}
			set
			{
				_streamer = value;
				_imageList.ImageStream = _streamer;				
			}
		}

		public void UpdateStreamer()
		{
			_streamer = _imageList.ImageStream;
		}

		public void UpdateImageList()
		{
			// Rebuilds the list after deserialization, when _imageList is null; it uses 32-bit
			// color like the field initializer and loads the images from the deserialized
			// streamer.
			_imageList = new ImageList() { ColorDepth = ColorDepth.Depth32Bit };
			_imageList.ImageStream = _streamer;
		}

		/// <summary>
		/// Perform a deep Copy of the ImageList using Memory Stream
		/// </summary>
		public static ImageList CloneImageList(ImageList list)
		{
			// Wraps the list, captures its stream, round-trips the wrapper through
			// BinaryFormatter, and rebuilds a fresh ImageList from the copied stream.
			TreeImageList item = new TreeImageList();
			item.ImageList = list;
			System.IO.MemoryStream ms = new System.IO.MemoryStream();
			System.Runtime.Serialization.Formatters.Binary.BinaryFormatter bf =
				new System.Runtime.Serialization.Formatters.Binary.BinaryFormatter();
			item.UpdateStreamer();
			bf.Serialize(ms, item);
			ms.Seek(0, System.IO.SeekOrigin.Begin);
			item = bf.Deserialize(ms) as TreeImageList;
			ms.Close();
			item.UpdateImageList();
			return item.ImageList;
		}
	}
	#endregion

	#region TreeImageListConverter Class
	public class TreeImageListConverter : TypeConverter
	{
		public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
		{
			if (destinationType == typeof(string))
				return true;
			return base.CanConvertTo(context, destinationType);
		}

		public override object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, Type destinationType)
		{
			if (destinationType == typeof(string))
			{
				TreeImageList item = value as TreeImageList;
				if (value == null)
					return "";
				// For example, a list with three images shows "Count: 3".
				return "Count: " + item.ImageList.Images.Count;
			}
			return base.ConvertTo(context, culture, value, destinationType);
		}
	}
	#endregion

}
