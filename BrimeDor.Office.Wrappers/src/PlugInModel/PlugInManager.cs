using System;
using System.Collections;
using System.IO;
using System.Reflection;
using System.Xml;
using BrimeDor.Office.Client.Utils;

namespace BrimeDor.Office.PlugInModel
{
	/// <summary>
	/// This class defines the object model for plug-ins
	/// An Office add-in has only one instance of PlugInManager. It is constructed when the add-in object to be used from
	/// the specific Office application is instantiated. It reads the plug-in configuration file, which has the
	/// information for any available plug-in library, and checks the information against the Office application being
	/// currently used. If the specific plug-in does not support the Office application, the plug-in information
	/// will not be available for that application.
	/// </summary>

	public class PlugInManager : IEnumerable
	{
		/// <summary>
		/// Initial capacity only; the sorted list grows past 50 entries as needed.
		/// </summary>
		private const int defaultCapacity = 50;
		public PlugInManager(OfficeWrapper officeWrapper)
		{
			_officeWrapper = officeWrapper;
			_plugIns = new SortedList(defaultCapacity);
			// Reading the configuration in the constructor means a malformed file makes
			// construction throw.
			ReadConfiguration();
		}

		/// <summary>
		/// Lookup is by the long "assembly.plugin" key, because that is how AddPlugInInfo stores
		/// entries; an unknown key gives null.
		/// </summary>
		public PlugInInfo this[string name] 
		{
			get 
			{ 
				PlugInInfo ePlugInInfo = (PlugInInfo)_plugIns[name];
				return ePlugInInfo;
			} 
		}

		public IPlugIn PlugIn(string name)
		{
			return GetPlugIn(name);
		}

		/// <summary>
		/// Enumerates PlugInInfo values in key order, since the store is a SortedList.
		/// </summary>
		public IEnumerator GetEnumerator()
		{
			return _plugIns.Values.GetEnumerator();
		}

		public int Count()
		{
			return _plugIns.Count;
		}

		public bool Contains(string keyName)
		{
			return _plugIns.Contains(keyName);
		}
		
		protected IPlugIn GetPlugIn(string name)
		{
			IPlugIn ePlugIn = null;
			PlugInInfo oInfo = null;
			try
			{
				oInfo = this[name];
				if (oInfo != null)
				{
					// Creates a new instance on every call; OneInstanceOnly is not consulted here.
					ePlugIn = (IPlugIn) AppDomain.CurrentDomain.CreateInstanceAndUnwrap(oInfo.Assembly, oInfo.ClassName);
					ePlugIn.OfficeWrapper = _officeWrapper;
					// Resets the names from the configured plug-in name, so PlugInName stays the bare
					// name and the long name stays "Assembly.Name".
					oInfo.SetAssemblyPlugInNames(oInfo.AssemblyPlugInName, oInfo.Assembly);
					ePlugIn.PlugInInfo = oInfo;
					return ePlugIn;
				}
			}
			catch
			{
				// Any failure during creation or set-up is reported as a missing assembly, and the
				// original exception is dropped.
				throw new Exception("Cannot find the assembly: " + oInfo.ClassName + "," + oInfo.Assembly);
			}
			// Reached only when no entry matches the name.
			return null;
		}

		protected void AddPlugInInfo(PlugInInfo oPlugInInfo)
		{
			try
			{
				// For this implementation, we use the assembly plug-in long name as the list key.
				// Multiple plug-ins of the same name will result in ignoring the addition to the list.
				if ((oPlugInInfo != null) && (!_plugIns.Contains(oPlugInInfo.AssemblyPlugInLongName)))
				{
					_plugIns.Add(oPlugInInfo.AssemblyPlugInLongName, oPlugInInfo);
				}
			}
		    catch
			{
                //bury the ex
			}
		}

		protected void ReadConfiguration()
		{
            string plugInInfoPath = PlugInInfoLocation.PlugInInfoPath();

			try {
				// A missing file is not an error; the manager then simply holds no plug-ins.
				if(File.Exists(plugInInfoPath))
				{
                    var xd = new XmlDocument();
                    // With no resolver, external entities and DTDs referenced by the file are not
                    // fetched.
                    xd.XmlResolver = null;
					xd.Load(plugInInfoPath);
					var root = xd.DocumentElement;

					var nl = root.SelectNodes("plugIn");
					if (nl != null)
					{
						foreach (XmlNode pn in nl)
						{
                            var thisPlugIn = new PlugInInfo(pn);
								
							thisPlugIn.ParamNames = XmlUtil.GetNodeValue(pn, "paramNames");
							// Parsing ignores case and accepts comma-separated names, so one entry
							// can list several applications; an unknown name throws and aborts the
							// whole load.
							var thisOfficeApp = (OfficeApplication) Enum.Parse(typeof(OfficeApplication), XmlUtil.GetNodeValue(pn, "supportedOfficeApplication"), true);
							thisPlugIn.SupportedOfficeApplication = thisOfficeApp;
                            // Lowercased first because XmlConvert.ToBoolean accepts only "true",
                            // "false", "1" or "0".
                            var thisOneInstanceOnly = XmlUtil.GetNodeValue(pn, "oneInstanceOnly").ToLower();
							thisPlugIn.OneInstanceOnly = XmlConvert.ToBoolean(thisOneInstanceOnly);
							
							if (pn.Attributes["homeCandidate"] != null)
							{
								// Any value other than "true", in any letter case, counts as
								// false.
								thisPlugIn.HomeCandidate = (pn.Attributes["homeCandidate"].Value.ToLower() == "true");
							}
							else
							{
								thisPlugIn.HomeCandidate = false;
							}
		
							thisPlugIn.AssemblyVersion = XmlUtil.GetNodeValue(pn, "version");
							thisPlugIn.Assembly = XmlUtil.GetNodeValue(pn, "assemblyName");
							// Throws if the "name" attribute is absent, which aborts reading the
							// whole file.
							thisPlugIn.SetAssemblyPlugInNames(pn.Attributes["name"].Value, thisPlugIn.Assembly);
                            thisPlugIn.AssemblyDescription = XmlUtil.GetNodeValue(pn, "description");
                            thisPlugIn.ClassName = XmlUtil.GetNodeValue(pn, "class");
							// Plug-in assemblies are expected next to this assembly, named after
							// the assemblyName element plus ".dll".
							thisPlugIn.AssemblyPath =  PlugInInfoLocation.InstallationDirectory() + "\\" + thisPlugIn.Assembly + ".dll";

							// Entries for other applications are parsed but dropped, so they never
							// appear in this manager.
							if (IsActiveOfficeApplicationSupportedByPlugIn(thisOfficeApp))
							{
								AddPlugInInfo(thisPlugIn);
							}
						}
					}
				}
			}
			catch(Exception ex)
			{
				// Wraps every read or parse failure, keeping the original as the inner exception.
				throw new Exception("Cannot read the PlugIn information in " + PlugInInfoLocation.PlugInInfoFilename()+ System.Environment.NewLine +"Error message: " + ex.Message, ex);
			}
		}

		private bool IsActiveOfficeApplicationSupportedByPlugIn(OfficeApplication supportedOfficeApplication)
		{
			bool bSupportedOfficeApp = false;
            // Checks are tested in this order and the first match wins; any overlap between the
            // wrapper's flags and the supported bits is enough.
            if (_officeWrapper.IsWord && ((supportedOfficeApplication & OfficeApplication.Word) > 0))
            {
                bSupportedOfficeApp = true;
            }
            else if (_officeWrapper.IsOutlook && ((supportedOfficeApplication & OfficeApplication.Outlook) > 0))
            {
                bSupportedOfficeApp = true;
            }
            else if (_officeWrapper.IsExcel && ((supportedOfficeApplication & OfficeApplication.Excel) > 0))
            {
                bSupportedOfficeApp = true;
            }
			else if (_officeWrapper.IsPowerPoint && ((supportedOfficeApplication & OfficeApplication.PowerPoint) > 0))
			{
				bSupportedOfficeApp = true;
			}
			return bSupportedOfficeApp;
		}

		private SortedList _plugIns;	// sorted list for plug-ins
        
		private OfficeWrapper _officeWrapper;
	}
}
