/*
 * Defines an XML-serializable tree of text-and-value nodes. The root element is Tree, holding Node
 * elements, and each node has Text and Value attributes and a nested Nodes list. The value is
 * stored as a string, and the typed Value property parses it as an integer.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;
using System.Xml;

namespace PrilaTro.TreeHelpers
{
	#region TextValueTree Class
	[Serializable]
	[XmlRoot("Tree")]
	public class TextValueTree
	{				
		private TextValueNodeCollection _nodes = new TextValueNodeCollection();

		[XmlArrayItem(ElementName="Node")]
		public TextValueNodeCollection Nodes
		{
			get { return _nodes; }
			set { _nodes = value; }
		}
	}
	#endregion

	#region TextValueNode Class
	[Serializable()]
	public class TextValueNode
	{
		private string _text = "";
		private string _stringValue = "";		
		private TextValueNodeCollection _nodes = new TextValueNodeCollection();

		[XmlAttribute]
		public string Text
		{
			get { return _text; }
			set { _text = value; }
		}

		/// <summary>
		/// Marked XmlIgnore so that only StringValue is written, as the "Value" attribute.
		/// </summary>
		[XmlIgnore]
		public int? Value
		{
			get
			{
				int value = 0;
				// Returns null whenever the text is not an integer, for example "" or "abc"; "42"
				// gives 42.
				if (int.TryParse(StringValue, out value))
					return value;
				else
					return null;
			}
			set
			{
				// Assigning null stores "", since a null int? formats as an empty string, and the
				// getter then reads it back as null; assigning 5 stores "5".
				_stringValue = value.ToString();
			}
		}

		[XmlAttribute("Value")]
		public string StringValue
		{
			get { return _stringValue; }
			set { _stringValue = value; }
		}

		[XmlArray(ElementName="Nodes")]
		[XmlArrayItem(ElementName="Node")]
		public TextValueNodeCollection Nodes
		{
			get { return _nodes; }
			set { _nodes = value; }
		}
	}
	#endregion			

	[Serializable()]
	public class TextValueNodeCollection: List<TextValueNode>
	{
	}
}
