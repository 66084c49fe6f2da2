/*
 * Finds the configuration file under the application data directory and the folder of the running
 * assembly. It reads the root "home" attribute from that file and keeps it in a static field
 * shared by every caller.
 */
using System;
using System.IO;
using System.Reflection;
using System.Diagnostics.CodeAnalysis;
using System.Web;
using System.Xml;
using BrimeDor.Office.Client;

namespace BrimeDor.Office.PlugInModel
{
	/// <summary>
	/// This class provides the utilities to locate the file path of plug-in configuration file.
	/// </summary>
	public class PlugInInfoLocation
	{
		private static string _homePlugIn;

        public static string PlugInInfoFilename() { return "BrimeDor.Office.Config.xml"; }

        public static string PlugInInfoPath()
		{
            //App data directory
            string plugInInfoPath = ApplicationRuntime.ApplicationDataDirectory;
            // An empty directory is returned as is, without the file name.
            if (plugInInfoPath.Length > 0)
            {
                if (!plugInInfoPath.EndsWith("\\"))
                {
                    plugInInfoPath += "\\";
                }
                plugInInfoPath += PlugInInfoFilename();
            }
            return plugInInfoPath;
		}	
	
		public static string InstallationDirectory() 
		{
			// CodeBase is a file URI whose path is escaped, for example a space becomes %20, so it
			// is decoded before the folder is taken.
			var uri = new Uri(Assembly.GetExecutingAssembly().CodeBase);
            string assemblyPath = Path.GetDirectoryName(HttpUtility.UrlDecode(uri.AbsolutePath));
		    return assemblyPath;
		}

		public static string HomePlugIn
		{
			get
			{
				try
				{
					// Only a null or empty value makes it read again, so while the attribute is
					// missing the file is read on each access.
					if (_homePlugIn == null || _homePlugIn.Length == 0)
					{
                        var plugInInfoPath = PlugInInfoPath();
						if(File.Exists(plugInInfoPath))
						{
							XmlDocument xmlDocument = new XmlDocument();
							xmlDocument.XmlResolver = null;
							xmlDocument.Load (plugInInfoPath);
							XmlNode xmlRoot = xmlDocument.DocumentElement;
							if (xmlRoot != null && xmlRoot.Attributes["home"] != null)
							{
								_homePlugIn = xmlRoot.Attributes["home"].Value;
							}
						}
					}
					return _homePlugIn;
				}
                catch (Exception)
				{
                    // A load or parse failure returns null and stores nothing in the cache.
                    return null;
				}
			}

		}
	}
}
