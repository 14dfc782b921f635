/*
 * Holds one model's cached metadata and maps it to and from the attributes of a Model XML element.
 * The repository creates items, fills them from its cached XML through Load or from the model file
 * itself, and writes them out through Save under its ModelsRepositoryItems element.
 */
using System;

namespace TeldeVik
{
	/// <summary>
	/// Stores information about a model 
	/// </summary>
	public class ModelsRepositoryItem
	{
		/// <summary>
		/// Back-reference to the repository, assigned only through SetOwner.
		/// </summary>
		ModelsRepository _owner;

		internal void SetOwner(ModelsRepository owner)
		{
			_owner = owner;
		}

		private string _name;
		public string Name
		{
			get{ return _name; }
			set{ _name= value; }
		}

		private string _title;
		public string Title
		{
			get{ return _title; }
			set{ _title = value; }
		}

		private string _description;
		public string Description
		{
			get{ return _description; }
			set{ _description = value; }
		}

		private string _category;
		public string Category
		{
			get{ return _category; }
			set{ _category = value; }
		}

		/// <summary>
		/// Holds the model file's last-write time as text, set by the repository's LoadModel and
		/// compared as text in Refresh.
		/// </summary>
		private string _fileCreatedDate;
		public string FileCreatedDate
		{
			get { return _fileCreatedDate; }
			set { _fileCreatedDate = value; }
		}

		private int _version;
		public int Version
		{
			get { return _version; }
			set { _version = value; }
		}

		private int _tablesCount;
		public int TablesCount
		{
			get { return _tablesCount; }
			set { _tablesCount = value; }
		}

		private int _reportsCount;
		public int ReportsCount
		{
			get { return _reportsCount; }
			set { _reportsCount = value; }
		}

		/// <summary>
		/// File length in bytes, compared with FileInfo.Length to detect changed model files.
		/// </summary>
		private int _fileSize;
		public int FileSize
		{
			get { return _fileSize; }
			set { _fileSize = value; }
		}

		/// <summary>
		/// Stays false until the repository confirms the file on disk; only items with true are
		/// saved and shown in the list.
		/// </summary>
		private bool _exists = false;
		public bool Exists
		{
			get { return _exists; }
			set { _exists = value; }
		}

		/// <summary>
		/// Unknown attributes are ignored, missing ones leave earlier values in place, and
		/// non-numeric text in Version, TablesCount or FileSize makes Convert.ToInt32 throw
		/// FormatException.
		/// </summary>
		public void Load(System.Xml.XmlNode nd)
		{
			foreach (System.Xml.XmlAttribute a in nd.Attributes)
			{
				switch (a.Name.ToString()){
					case "Name":
						_name = a.Value.ToString();
						break;
					case "Title":
						_title = a.Value.ToString();
						break;
					case "Description":
						_description = a.Value.ToString();
						break;
					case "Category":
						_category = a.Value.ToString();
						break;
					case "FileCreatedDate":
						_fileCreatedDate = a.Value.ToString();
						break;
					case "Version":
						_version = Convert.ToInt32(a.Value);
						break;
					case "TablesCount":
						_tablesCount = Convert.ToInt32(a.Value);
						break;
					case "FileSize":
						_fileSize = Convert.ToInt32(a.Value);
						break;
				}
			}
		}

		/// <summary>
		/// The element is attached to parent first and then given its attributes; numbers are
		/// written with ToString so Load can parse them back with Convert.ToInt32.
		/// </summary>
		public void Save(System.Xml.XmlDocument doc, System.Xml.XmlElement parent)
		{
			System.Xml.XmlAttribute attr;
			System.Xml.XmlElement model = doc.CreateElement("Model");
			
			parent.AppendChild(model);
			
			attr = doc.CreateAttribute("Name");
			attr.Value = _name;
			model.Attributes.Append(attr);

			attr = doc.CreateAttribute("Title");
			attr.Value = _title;
			model.Attributes.Append(attr);

			attr = doc.CreateAttribute("Description");
			attr.Value = _description;
			model.Attributes.Append(attr);

			attr = doc.CreateAttribute("Category");
			attr.Value = _category;
			model.Attributes.Append(attr);

			attr = doc.CreateAttribute("FileCreatedDate");
			attr.Value = _fileCreatedDate;
			model.Attributes.Append(attr);

			attr = doc.CreateAttribute("Version");
			attr.Value = _version.ToString();
			model.Attributes.Append(attr);

			attr = doc.CreateAttribute("TablesCount");
			attr.Value = _tablesCount.ToString();
			model.Attributes.Append(attr);

			attr = doc.CreateAttribute("FileSize");
			attr.Value = _fileSize.ToString();
			model.Attributes.Append(attr);
		}
	}
}
