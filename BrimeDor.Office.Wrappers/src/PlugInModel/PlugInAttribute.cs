using System;

namespace BrimeDor.Office.PlugInModel
{
	/// <summary>
	/// Attribute applied to plug-in classes for providing the plug-in information.
	/// </summary>
	[AttributeUsage(AttributeTargets.Class)]
	public class PlugInAttribute : Attribute
    {

		/// <summary>
		/// This constructor sets the plug-in information.
		/// </summary>
		/// <param name="name">Plug-in name</param>
		/// <param name="paramNames">A comma delimited list of plug-in parameter names to be passed in. The PlugInManager 
		/// will provide values for the parameters, if they are defined, in the plug-in configuration file.</param>
		/// <param name="supportedOfficeApplication">Supported office application</param>
		public PlugInAttribute(string name, string paramNames, OfficeApplication supportedOfficeApplication)
		{
			// Defaults to false here and in the four-argument constructor, so a plug-in is only a
			// home candidate when the five-argument form is used.
			_name = name;
			_supportedOfficeApplication = supportedOfficeApplication;
			_paramNames = paramNames;
			_homeCandidate = false;
            // Only the last constructor can turn single-instance mode on together with home
            // candidacy; here both stay false.
            _oneInstanceOnly = false;
		}
		/// <summary>
		/// This constructor sets the plug-in information.
		/// </summary>
		/// <param name="name">Plug-in unique name</param>
		/// <param name="paramNames">A comma delimited list of plug-in parameter names to be passed in. The PlugInManager 
		/// will provide values for the parameters, if they are defined, in the plug-in configuration file.</param>
		/// <param name="supportedOfficeApplication">Supported office application</param>
		/// <param name="oneInstanceOnly">If true only one instance of the plug-in is allowed, 
		/// useful for optimization of a heavy-weight model</param>
		public PlugInAttribute(string name, string paramNames, OfficeApplication supportedOfficeApplication, bool oneInstanceOnly)
		{
			_name = name;
			_supportedOfficeApplication = supportedOfficeApplication;
			_paramNames = paramNames;
			_oneInstanceOnly = oneInstanceOnly;
			_homeCandidate = false;
		}
		/// <summary>
		/// This constructor sets the plug-in information.
		/// </summary>
		/// <param name="name">Plug-in unique name</param>
		/// <param name="paramNames">A comma delimited list of plug-in parameter names to be passed in. The PlugInManager 
		/// will provide values for the parameters, if they are defined, in the plug-in configuration file.</param>
		/// <param name="supportedOfficeApplication">Supported office application</param>
		/// <param name="oneInstanceOnly">If true only one instance of the plug-in is allowed, 
		/// useful for optimization of a heavy-weight model</param>
		/// <param name="homeCandidate">If true the plug-in is considered a home candidate, 
		/// the designer of a plug-in would need to look at the home candidate implementation interface to ensure 
		/// the designed plug-in follows the implementation guide.</param>
		public PlugInAttribute(string name, string paramNames, OfficeApplication supportedOfficeApplication, bool oneInstanceOnly, bool homeCandidate)
		{
			_name = name;
			_supportedOfficeApplication = supportedOfficeApplication;
			_paramNames = paramNames;
			_oneInstanceOnly = oneInstanceOnly;
			_homeCandidate = homeCandidate;
		}
        /// <summary>
        /// Name attribute of the plug-in attribute.
        /// </summary>
        public virtual string Name
        {
            get
            {
                return _name;
            }
        }
        /// <summary>
        /// ParamNames attribute of the plug-in attribute.
        /// </summary>
        public virtual string ParamNames
        {
            get
            {
                return _paramNames;
            }
            // ParamNames, OneInstanceOnly and HomeCandidate are settable after construction, while
            // Name and SupportedOfficeApplication are fixed by the constructor.
            set
            {
                _paramNames = value;
            }
        }
        /// <summary>
        /// SupportedOfficeApplication attribute of the plug-in attribute.	
        /// </summary>
        public virtual OfficeApplication SupportedOfficeApplication
        {
            get
            {
                return _supportedOfficeApplication;
            }
        }	
        /// <summary>
        /// OneInstanceOnly attribute of the plug-in attribute.
        /// </summary>
        public virtual bool OneInstanceOnly
        {
            get
            {
                return _oneInstanceOnly;
            }
            set
            {
                _oneInstanceOnly = value;
            }
        }
        /// <summary>
        /// HomeCandidate attribute of the plug-in attribute.
        /// </summary>
        public virtual bool HomeCandidate
        {
            get
            {
                return _homeCandidate;
            }
            set
            {
                _homeCandidate = value;
            }
        }
        private string _name;
        /// <summary>
        /// Kept as one raw string; nothing in this class splits or validates the comma-separated
        /// names.
        /// </summary>
        private string _paramNames;  	// A comma delimited list of parameters
        
        /// <summary>
        /// Treated as a bit set elsewhere, so one attribute can declare support for several Office
        /// applications at once.
        /// </summary>
        private OfficeApplication _supportedOfficeApplication;

        private bool _oneInstanceOnly;
		private bool _homeCandidate;
    }

}
