namespace BrimeDor.Office
{
    /// <summary>
	/// This class is developed for supporting reflection based PlugIn model, which enable
	/// a PlugIn to use the functionalities of Microsoft PowerPoint via this PowerPointExtender
	/// </summary>
    public class PowerPointExtender
    {
        #region Constructor

        /// <summary>
        /// Holds no state; it exists so plug-ins have a PowerPoint entry point to reach through the
        /// wrapper.
        /// </summary>
        public PowerPointExtender()
        {
        }
        #endregion
    }
}
