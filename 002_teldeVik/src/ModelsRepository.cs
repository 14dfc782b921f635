/*
 * Keeps a catalogue of the model files in a folder under the application's startup directory, and
 * caches it as an XML file in that same folder. View drives the main flow. It empties the
 * collection, reads the cached XML through Load, then Refresh scans the folder and reloads only
 * files whose size or last-write time changed. CreateDataTable turns the confirmed items into rows
 * for the selection dialog. When the dialog closes, modelFullName is either emptied or prefixed
 * with the folder path, and Save rewrites the cache only when _modified is set.
 */
using System;
using System.IO;
using System.Xml;
using System.Windows.Forms;

namespace TeldeVik
{
	public class ModelsRepository
	{
		string _lang;

		/// <summary>
		/// Appended directly to Application.StartupPath, so it carries both separators: a startup
		/// path of \app gives \app\models\modelsLibray.xml.
		/// </summary>
		private string _modelsRelPath = "\\models\\";
		public string ModelsRelPath
		{
			get{ return _modelsRelPath; }
			set{ _modelsRelPath = value; }
		}

		/// <summary>
		/// Base name only; Load and Save append ".xml".
		/// </summary>
		private string _modelsRepositoryFileName = "modelsLibray";
		public string ModelsRepositoryFileName
		{
			get{ return _modelsRepositoryFileName; }
			set{ _modelsRepositoryFileName= value; }
		}

		public string Lang
		{
			get { return _lang; }
			set { _lang = value; }
		}

		/// <summary>
		/// Load overwrites this default when the cached file has a VersionSupported attribute, and
		/// Save writes it back.
		/// </summary>
		private int _versionSupported = 2012002;
		public int VersionSupported
		{
			get { return _versionSupported; }
			set { _versionSupported = value; }
		}

		/// <summary>
		/// Refresh sets this when a model is added, reloaded or no longer found; View and Create
		/// call Save only when it is true.
		/// </summary>
		private bool _modified=false;
		public bool Modified
		{
			get { return _modified; }
			set { _modified = value; }
		}

		/// <summary>
		/// Reused across CreateDataTable calls: the columns are built once, and the rows are
		/// cleared on each later call.
		/// </summary>
		public System.Data.DataTable dt;

		private string _fileExtension = "qap";
		public string FileExtension
		{
			get { return _fileExtension; }
			set { _fileExtension = value; }
		}

		public string applicationLanguage="en";

		public string modelFullName;

		public ModelsRepositoryItemCollection _modRepItemCol;

		public ModelsRepository()
		{
			_modRepItemCol = new ModelsRepositoryItemCollection(this);
		}

		~ModelsRepository()
		{

		}

		// look for a particular model repository item in the collection by name
		ModelsRepositoryItem GetByName(string name)
		{
			// Linear search with exact, case-sensitive comparison; null means not cached, which
			// Refresh treats as a new file.
			foreach (ModelsRepositoryItem m in _modRepItemCol)
			{
				if (m.Name == name)
					return m;
			}
			return null;
		}

		// loads the Models Repository XML file if exists
		void Load()
		{
			XmlDocument doc = new XmlDocument();
			// Without a resolver, DTDs and external entities named in the file are not fetched.
			doc.XmlResolver = null;
			// If the cache file is missing or malformed, the method returns with the collection
			// unchanged, and Refresh then builds it from the folder.
			try {
				doc.Load(System.Windows.Forms.Application.StartupPath + _modelsRelPath + _modelsRepositoryFileName + ".xml");
			}
			catch (Exception) {
				return;
			}
        
			XmlElement root = doc.DocumentElement;
        
			// Expects the layout Save writes: the root's first child is the ModelsRepository
			// element, whose name is not checked.
			XmlNode modelsRepositoryNode = root.FirstChild;

			foreach (XmlAttribute a in modelsRepositoryNode.Attributes)
			{
				switch (a.Name)
				{
					case "VersionSupported":
						_versionSupported = Convert.ToInt32(a.Value);
						break;
				}
			}

			foreach (XmlNode n in modelsRepositoryNode.ChildNodes)
			{
				switch (n.Name)
				{
					case "ModelsRepositoryItems":
						foreach (XmlNode nd in n.ChildNodes)
						{
							// Items read from the cache keep Exists false until Refresh matches
							// them to a file on disk.
							ModelsRepositoryItem m = new ModelsRepositoryItem();
							_modRepItemCol.Add(m);
							m.Load(nd);
						}
						break;
				default:
					break ;
				}

			}
		}

		// save the Models repository to XML 
		void Save()
		{
			XmlDocument doc = new XmlDocument();
			// The root and its first child match what Load reads back.
			doc.LoadXml("<Config/>");

			XmlNode root = doc.DocumentElement;
			XmlElement modelsRepository = doc.CreateElement("ModelsRepository");
			root.AppendChild(modelsRepository);
			XmlAttribute attr;
			
			attr = doc.CreateAttribute("VersionSupported");
			attr.Value = _versionSupported.ToString();
			modelsRepository.Attributes.Append(attr);
			
			XmlElement modelsRepositoryItems;
			modelsRepositoryItems = doc.CreateElement("ModelsRepositoryItems");
			modelsRepository.AppendChild(modelsRepositoryItems);
			foreach (ModelsRepositoryItem m in _modRepItemCol)
			{
				// Only items Refresh confirmed are written, so models whose files are gone drop
				// out of the cache.
				if (m.Exists)
					m.Save(doc, modelsRepositoryItems);
			}
			doc.Save(System.Windows.Forms.Application.StartupPath + _modelsRelPath + _modelsRepositoryFileName + ".xml");
		}

		// searches for new model(.qap) files and updates the Models Repository collection
		void Refresh()
		{
			System.IO.DirectoryInfo d = new System.IO.DirectoryInfo(Application.StartupPath + _modelsRelPath);
			System.IO.FileInfo[] f = d.GetFiles("*." + _fileExtension);
                        foreach (System.IO.FileInfo fi in f) 
			{
				ModelsRepositoryItem m = GetByName(fi.Name);
				if (m == null)	// the model(.qap file) was not found in collection
				{
					m = new ModelsRepositoryItem();
					_modRepItemCol.Add(m);
					if (! LoadModel(m, fi) )
						_modRepItemCol.Remove(m);
					else
						_modified = true;

				}
				else		// model file is already in collection
				{
					// A cached item whose stored size and last-write text both match the file is
					// kept without opening the model.
					if (m.FileSize == fi.Length  & m.FileCreatedDate == fi.LastWriteTime.ToString())
						// model file not chenged
						m.Exists = true;		// no need to reload the .qap file
					else	// the model(.qap file) has been changed since last time
						if (! LoadModel(m, fi) )
						_modRepItemCol.Remove(m);
					else
                                        	_modified = true;
				}
			}
			// A cached item whose file was not seen in the scan still has Exists false, so the
			// cache must be rewritten without it.
			foreach (ModelsRepositoryItem m in _modRepItemCol)
			{
				if (!m.Exists)
					_modified = true;
			}
		}

		// (re)creates the Models Repositorycollection
		void Create()
		{
			// Skips the cached XML entirely, so every model file is opened again.
			Clear();
			Refresh();
			if (_modified)
				Save();
		}

		// clears the Models collection
		void Clear()
		{
			foreach (ModelsRepositoryItem m in _modRepItemCol)
			{
                                _modRepItemCol.Remove(m);
			}
			_modified=false;
		}
	
		public System.Data.DataTable CreateDataTable(string cat)
		{
			System.Data.DataRow dr;
			// Passing this localized "All" text as cat turns off category filtering.
			string all = DW_GetText("All");

			if (dt == null)
			{
				dt = new System.Data.DataTable();
                        
				dt.Columns.Add(new System.Data.DataColumn("Image", System.Type.GetType("System.Byte[]")));
				dt.Columns.Add(new System.Data.DataColumn("Title"));
				dt.Columns.Add(new System.Data.DataColumn("Name"));
				dt.Columns.Add(new System.Data.DataColumn("Description"));
			}
			else
				dt.Rows.Clear();

			// Add data rows in table
			foreach (ModelsRepositoryItem m in _modRepItemCol)
			{
				// The item's category is localized before comparing, so cat must be display text
				// in the current language.
				if (m.Exists && (DW_GetText(m.Category) ==cat || cat == all))
				{
					dr = dt.NewRow();
					dr[1] = m.Title;
					dr[2] = m.Name;
					dr[3] = m.Description;

					try
					{
						//Load the Picture file into FileStream object
						System.IO.FileInfo fi = new System.IO.FileInfo(Application.StartupPath + _modelsRelPath + (m.Name).Replace(".qap", ".png"));
						long imageFileLength = fi.Length;
						using (System.IO.FileStream fs = new System.IO.FileStream(Application.StartupPath + _modelsRelPath + (m.Name).Replace(".qap", ".png"), System.IO.FileMode.Open, System.IO.FileAccess.Read))
						using (System.IO.BinaryReader br = new System.IO.BinaryReader(fs))
						{
							//Byte array to hold the Image data
							byte[] imgbyte = br.ReadBytes(Convert.ToInt32(imageFileLength));

							//Assign the image data to the DataRow
							dr[0] = imgbyte;
						}
					}
					catch{}

					//Add the DataRow to the Datatable rows collection
					dt.Rows.Add(dr);
				}
			}

			return dt;
		}

		bool LoadModel(ModelsRepositoryItem mri, System.IO.FileInfo fi)
		{
			// store created date and file size first...
			mri.FileCreatedDate = fi.LastWriteTime.ToString();
			// Convert.ToInt32 throws OverflowException for files larger than int.MaxValue bytes.
			mri.FileSize = Convert.ToInt32(fi.Length);
			mri.Name = fi.Name;
			// Size, name and timestamp are stored before the project is opened; on failure Refresh
			// removes the whole item.
			mri.Exists = true;
			// ... then load model extended information

			MelraRex.clsProject proj = new MelraRex.clsProject();
			// The project is disposed on both the failure and success paths.
			if (!proj.Load(Application.StartupPath + _modelsRelPath + fi.Name))	// load project from file
			{
				proj.Dispose();
				return false;
			}
			mri.Title = proj.ProjectDecription;
			mri.Description = proj.LongDecription;
			mri.Version = proj.Version;
			mri.ReportsCount = proj.ReportsCount;
			mri.TablesCount = proj.TablesCount;
			mri.Category = proj.Category;

			proj.Dispose();
			
			return true;
		}

		// Display the Models Library panel
		public void View()
		{
			// Order matters: Clear empties the collection, Load restores cached metadata, and
			// Refresh checks it against the folder.
			Clear();
			Load();
			Refresh();

			//generate the source table
			System.Data.DataTable srcTable = CreateDataTable(DW_GetText("All"));

			frmViewModels f = new frmViewModels(srcTable);
			f.mr = this;

			// Cancel empties the selection; any other result prefixes the file name in
			// modelFullName with the models folder.
			if (f.ShowDialog() == System.Windows.Forms.DialogResult.Cancel)
			{
				modelFullName = String.Empty;
			}
			else
			{
				modelFullName = Application.StartupPath + _modelsRelPath + modelFullName;
			}


			srcTable.Dispose();

			f.Dispose();

			if (_modified)
				Save();
		}
		
		public string DW_GetText(string sCte)
		{
            // The key is the text plus "_" plus the language, e.g. "All" with "en" gives "All_en";
            // an absent resource yields null.
            string s = teldeVik.Properties.Resources.ResourceManager.GetString(sCte + "_" + applicationLanguage);
            return s;

		}

	}
}
