/*
 * Converts a chart configuration (named items, each with sub-items holding a capture key and a
 * color) to and from XML with XmlSerializer. Reading normalizes the result so Items is never null
 * and is sorted by name.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;

using System.Xml.Serialization;

namespace PrilaTro.ChartHelpers
{
	public class ChartConfig
	{
		public List<ChartConfigItem> Items { get; set; }

		/// <summary>
		/// Any failure returns an empty config unless throwExceptions is set, in which case the
		/// original exception propagates. Failures include blank text and an item with no Name
		/// during the sort.
		/// </summary>
		public static ChartConfig FromXmlString(string text, bool throwExceptions = false)
		{
			try
			{
				if (string.IsNullOrWhiteSpace(text))
					throw new ArgumentNullException(text);

				XmlSerializer serializer = new XmlSerializer(typeof(ChartConfig));
				using (StringReader reader = new StringReader(text))
				{
					ChartConfig result = serializer.Deserialize(reader) as ChartConfig;

					if (result.Items == null)
						result.Items = new List<ChartConfigItem>();

					// Sorting on upper-cased names ignores case, so "beta", "Alpha" become
					// "Alpha", "beta".
					result.Items = result.Items.OrderBy(o => o.Name.ToUpper()).ToList();

					return result;
				}
			}
			catch
			{
				if (throwExceptions)
					throw;
				return new ChartConfig 
				{ 
					Items = new List<ChartConfigItem>(),
				};
			}
		}

		public string ToXmlString()
		{
			// GetType rather than typeof keeps a derived type's extra members in the output.
			XmlSerializer serializer = new XmlSerializer(GetType());
			using (StringWriter writer = new StringWriter())
			{
				serializer.Serialize(writer, this);
				return writer.ToString();
			}
		}
	}

	[Serializable]
	public class ChartConfigItem
	{
		public string Name { get; set; }

		public List<ChartConfigSubItem> SubItems { get; set; }
	}

	[Serializable]
	public class ChartConfigSubItem
	{
		public string CaptureKey { get; set; }
		
		public string Color { get; set; }
	}
}
