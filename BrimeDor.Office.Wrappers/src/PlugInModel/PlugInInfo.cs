/*
 * Holds one plug-in's configuration as plain settable properties that the caller fills in one by
 * one. Separate name fields let a plug-in be shown by its bare name and keyed by a name qualified
 * with its assembly. Nothing here validates or links the values; for example, AssemblyPath is
 * stored as given and not derived from Assembly.
 */
using System.Xml;

namespace BrimeDor.Office.PlugInModel
{
	/// <summary>
	/// Holds the configuration information of a single plug-in.
	/// </summary>
	public class PlugInInfo
	{
		/// <summary>
		/// The body is empty, so every field keeps its default (null strings, false flags, the
		/// enum's zero value) until a setter or SetAssemblyPlugInNames assigns it.
		/// </summary>
		public PlugInInfo(XmlNode xn)
		{
		}

		public string PlugInName {get {return _plugInName;} set {_plugInName = value;} }
		public virtual string ParamNames {get {return _paramNames;} set {_paramNames = value;} }
		public OfficeApplication SupportedOfficeApplication {get {return _supportedOfficeApplication;}set{_supportedOfficeApplication = value;}}
		public bool OneInstanceOnly {get {return _oneInstanceOnly;} set {_oneInstanceOnly = value;} }
		public bool HomeCandidate {get{ return _homeCandidate;}set{_homeCandidate=value;}}

		public string ClassName {get {return _className;}set{_className= value;}}
		public string Assembly {get{ return _assembly;}set{_assembly=value;}}
		public string AssemblyPlugInLongName {get{ return _assemblyPlugInLongName;}set{_assemblyPlugInLongName=value;}}
		public string AssemblyPlugInName {get{ return _assemblyPlugInName;}set{_assemblyPlugInName=value;}}
		public string AssemblyPath {get {return _assemblyPath;}set{_assemblyPath=value;}}
		public string AssemblyVersion {get {return _assemblyVersion;} set{_assemblyVersion = value;}}
		public string AssemblyCompany {get {return _assemblyCompany; }set{_assemblyCompany = value;}}
		public string AssemblyDescription {get {return _assemblyDescription;}set{_assemblyDescription = value;}}
		public string AssemblyLocation {get {return _assemblyLocation;}set{_assemblyLocation = value;}}

		/// <summary>
		/// Gives both bare names the same value and joins the assembly name and plug-in name with a
		/// dot; for example "Lib" and "Search" give "Lib.Search". A null assemblyName is treated as
		/// an empty string, which gives ".Search".
		/// </summary>
		public void SetAssemblyPlugInNames(string plugInName, string assemblyName)
		{
			_plugInName = plugInName;
			_assemblyPlugInName = plugInName;
			_assemblyPlugInLongName = assemblyName + "." + plugInName;
		}
		private string _className;
		private string _assembly;
		private string _assemblyPlugInLongName;
		private string _assemblyPlugInName;
		private string _assemblyPath;
		private string _assemblyVersion;
		private string _assemblyCompany;
		private string _assemblyDescription;
		private string _assemblyLocation;

		private string _plugInName;
		private string _paramNames;  	// A comma delimited list of parameters

		private OfficeApplication _supportedOfficeApplication;
		private bool _oneInstanceOnly;
		private bool _homeCandidate;

	}
}
