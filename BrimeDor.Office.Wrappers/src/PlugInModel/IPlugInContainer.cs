namespace BrimeDor.Office.PlugInModel
{
    /// <summary>
    /// This interface describes the contract for PlugInContainers
    /// </summary>
    public interface IPlugInContainer
    {
        /// <summary>
        /// Width of the PlugInContainer
        /// </summary>
        int ContainerWidth { get; set; }

        /// <summary>
        /// Height of the PlugInContainer
        /// </summary>
        int ContainerHeight { get; set; }
    }
}
