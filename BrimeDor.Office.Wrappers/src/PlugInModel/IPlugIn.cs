using System.Collections;

namespace BrimeDor.Office.PlugInModel
{
    /// <summary>
    /// This interface describes the contract for PlugIns
    /// </summary>
    public interface IPlugIn
    {
        /// <summary>
        /// Provide a set of informations that will be used to classify the plugin
        /// </summary>
        PlugInInfo PlugInInfo { get; set; }

        /// <summary>
        /// The OfficeWrapper that is attached to the PlugIn
        /// </summary>
        OfficeWrapper OfficeWrapper { get; set; }

        /// <summary>
        /// Read current plugin status
        /// </summary>
        bool Started { get; }

        /// <summary>
        /// Retrieves the paramList that was used to start the plugin
        /// </summary>
        SortedList CallParameters { get; set; }

        /// <summary>
        /// Should the plugin close if no other plugins are open
        /// </summary>
        bool AllowNavigation { get; }

        /// <summary>
        /// Start the plugin without parameter list
        /// </summary>
        void Start();

        /// <summary>
        /// Start the plugin with parameter list
        /// </summary>
        /// <param name="paramList"></param>
        void Start(SortedList paramList);
        
        /// <summary>
        /// Close the plugin
        /// </summary>
        void Close();
        
        /// <summary>
        /// Rebuild the plugin
        /// </summary>
        void Rebuild();
        
        /// <summary>
        /// Clean up before changing to another plugin
        /// </summary>
        void BeforeNavigateTo();

        /// <summary>
        /// The active plug-in fires an event which is fielded by the container.
        /// </summary>
        /// <param name="assemblyPlugInLongName">First parameter always the long name of the 
        /// navigateable assembly to instantiate and navigate to.</param>
        /// <param name="paramList">The second parameter is the parameterlist
        /// for the plugin</param>
        void NavigateTo(string assemblyPlugInLongName, SortedList paramList);

        /// <summary>
        /// Plugin fires this event when navigating to another plugin
        /// </summary>
        event DelegateNavigateTo EventNavigateTo;
    }
}
