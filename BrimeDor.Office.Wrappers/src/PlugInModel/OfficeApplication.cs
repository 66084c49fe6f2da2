using System;

namespace BrimeDor.Office.PlugInModel
{
    /// <summary>
    /// Available Host Office Applications
    /// </summary>
    [Flags]
    public enum OfficeApplication
    {
        /// <summary>
        /// Microsoft Word application
        /// </summary>
        Word = 0x01,
        /// <summary>
        /// Microsoft Outlook application
        /// </summary>
        Outlook = 0x02,
        /// <summary>
        /// Microsoft Excel application
        /// </summary>
        Excel = 0x04,
        /// <summary>
        /// Microsoft PowerPoint application
        /// </summary>
        PowerPoint = 0x08,
        /// <summary>
        /// Microsoft InfoPath application
        /// </summary>
        InfoPath = 0x10,
        /// <summary>
        /// Microsoft Access application
        /// </summary>
        Access = 0x20,

        /// <summary>Every application: the plug-in runs in each host.</summary>
        All = Word | Outlook | Excel | PowerPoint | InfoPath | Access
    }
}
