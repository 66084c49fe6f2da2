using System.Collections.Generic;

namespace BrimeDor.Office
{
    /// <summary>
    /// Abstract Office Wrapper Interface
    /// </summary>
    public interface IOfficeWrapper
    {
        /// <summary>
        /// Gets Active Document instance
        /// </summary>
        /// <returns>Returns Active Document instance</returns>
        object OfficeApplication { get; }

        /// <summary>
        /// Flag to indicate if the hosting Office Applications is Word
        /// </summary>
        bool IsWord { get; }

        /// <summary>
        /// Flag to indicate if the hosting Office Applications is Microsoft Outlook
        /// </summary>
        bool IsOutlook { get; }

        /// <summary>
        /// Flag to indicate if the hosting Office Applications is Excel
        /// </summary>
        bool IsExcel { get; }

        /// <summary>
        /// Flag to indicate if the hosting Office Applications is PowerPoint
        /// </summary>
        bool IsPowerPoint { get; }

        /// <summary>
        /// Gets the string repesentation for a new line for the current office document
        /// </summary>
        string NewLine { get; }

        /// <summary>
        /// Gets Flag Indicationg if there os an active office document
        /// </summary>
        bool HasActiveDocument { get; }
        
        /// <summary>
        /// Gets Flag Indication if active office document has been saved
        /// </summary>
        bool IsSaved { get; }
        
        /// <summary>
        /// Gets Name of the active office document
        /// </summary>
        string GetName { get; }
        
        /// <summary>
        /// Gets the Path of the active Office Document
        /// </summary>
        string GetPath { get; }

        /// <summary>
        /// Gets the Host Wrappers Object Model wrapper for Word
        /// </summary>
        WordExtender WordExtender { get; }

        /// <summary>
        /// Gets the Host Wrappers Object Model wrapper for Excel
        /// </summary>
        ExcelExtender ExcelExtender { get; }

        /// <summary>
        /// Gets the Host Wrappers Object Model wrapper for Outlook
        /// </summary>
        OutlookExtender OutlookExtender { get; }

        /// <summary>
        /// Gets the Host Wrappers Object Model wrapper for PowerPoint
        /// </summary>
        PowerPointExtender PowerPointExtender { get; }

        /// <summary>
        /// Extract the Document Properties into a Dictionary
        /// </summary>
        /// <returns>Returns an ad hoc Dictionary</returns>
        Dictionary<string, object> Data(object activeItem);
        
        /// <summary>
        /// Insert a string at the desired location within the active document.
        /// </summary>
        /// <param name="str">string to be inserted.</param>
        /// <param name="position">InsertPosition enum to determine where the string will be inserted</param>
        void InsertString(string str, InsertPosition position);

        /// <summary>
        /// Insert a string at the desired location within the active document.
        /// </summary>
        /// <param name="str">string to be inserted.</param>
        /// <remarks>The insertion will take place at the current cursor position</remarks>
        void InsertString(string str);

        /// <summary>
        /// Insert a picture file at the desired location within the active document.
        /// </summary>
        /// <param name="sFile">picture file (BMP, GIF, JPG, etc)</param>
        /// <param name="position">InsertPosition Enum to determine where the picture file will be inserted</param>
        void InsertPicture(string sFile, InsertPosition position);

        /// <summary>
        /// Insert a picture file at the desired location within the active document.
        /// </summary>
        /// <param name="sFile">picture file (BMP, GIF, JPG, etc)</param>
        /// <remarks>The insertion will take place at the current cursor position</remarks>
        void InsertPicture(string sFile);

        /// <summary>
        /// Insert current date and time at the desired location within the active document.
        /// </summary>
        /// <param name="position">InsertPosition Enum to determine Document Location where the value will be inserted</param>
        void InsertDateTimeStamp(InsertPosition position);

        /// <summary>
        /// Insert current date and time at the desired location within the active document.
        /// </summary>
        /// <remarks>The insertion will take place at the current cursor position</remarks>
        void InsertDateTimeStamp();

        /// <summary>
        /// Deletes the contents of the active document
        /// </summary>
        void ClearActiveDocumentContent();

        /// <summary>
        /// Closes the host application
        /// </summary>
        void CloseAndQuitApplication();

        #region FormFiller
        /// <summary>
        /// Collects the marked fields into Security-Aware xml encoded string
        /// </summary>
        /// <param name="markedFields">A Key-Value pair list of marked fields. The Key is saved as the
        /// field header with the value being the savefield value</param>
        /// <returns>An xml string wtesreams with embedded XML entities</returns>
        string CollectMarkedFields(List<KeyValuePair<string, object>> markedFields);

        /// <summary>
        /// Copy the Marked Field values into the orignal Office Document
        /// </summary>
        /// <param name="markedFields">A Key-Value pair list of marked fields. The Key is saved as the
        /// field header with the value being the savefield value</param>
        /// <param name="position">Insert Position</param>
        void CopyMarkedFieldsToOfficeDocument(List<KeyValuePair<string, object>> markedFields, InsertPosition position);
        #endregion
    }

    /// <summary>
    /// Describes the supported string insert positions.
    /// </summary>
    public enum InsertPosition
    {
        /// <summary>
        /// Insert at the current document cursor position.
        /// </summary>
        CurrentCursorPosition = 1,

        /// <summary>
        /// Insert at the beginning of the document.
        /// </summary>
        StartOfTheDocument = 2,

        /// <summary>
        /// Insert at the end of the document.
        /// </summary>
        EndOfTheDocument = 3
    }
}
