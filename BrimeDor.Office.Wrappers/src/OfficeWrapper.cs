using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Microsoft.Office.Interop.Excel;

namespace BrimeDor.Office
{
    /// <summary>
    /// Abstract base class for the various Office clients that may exist.
    /// Exposes operations that are common in the clients and defines event
    /// throwing behaviour that is equal for all clients
    /// </summary>
    public abstract class OfficeWrapper : IOfficeWrapper
    {
        /// <summary>
        /// event signature for document change events 
        /// </summary>
        public delegate void DocumentChangedHandler();
        
        /// <summary>
        /// events thrown when the current document in an Office application changes 
        /// </summary>
        public event DocumentChangedHandler DocumentChanged;


        protected OfficeWrapper()
        {
        }


        /// <summary>
        /// indicates that the current client is an Excel client
        /// </summary>
        public bool IsExcel
        {
            get
            {
                // Each Is* check is a runtime type test on the object the subclass returns from
                // OfficeApplicationOv, so exactly one of them is true only when that object is an
                // interop application of that kind; a null application makes all four false.
                if (OfficeApplication is Microsoft.Office.Interop.Excel.Application)
                    return true;

                return false;
            }
        }

        /// <summary>
        /// indicates that the current client is an Outlook client
        /// </summary>
        public bool IsOutlook
        {
            get
            {
                if (OfficeApplication is Microsoft.Office.Interop.Outlook.Application)
                    return true;
                return false;
            }
        }

        /// <summary>
        /// indicates that the current client is a PowerPoint client
        /// </summary>
        public bool IsPowerPoint
        {
            get
            {
                if (OfficeApplication is Microsoft.Office.Interop.PowerPoint.Application)
                    return true;

                return false;
            }
        }

        /// <summary>
        /// indicates that the current client is a Word client
        /// </summary>
        public bool IsWord
        {
            get
            {
                if (OfficeApplication is Microsoft.Office.Interop.Word.Application)
                    return true;

                return false;
            }
        }

        /// <summary>
        /// Returns the "NewLine" character sequence for the current client.
        /// </summary>
        public string NewLine
        {
            // Delegates to the subclass so that CollectMarkedFields joins values with the
            // separator the target application expects, for example "\n" in Excel.
            get { return NewLineOv; }
        }

        public object OfficeApplication
        {
            get { return OfficeApplicationOv; }
        }

        /// <summary>
        /// returns the Word-specific Tools layer
        /// </summary>
        public virtual WordExtender WordExtender
        {
            get
            {
                // Returns null in the base; only a subclass that overrides this hands back a Word
                // tool layer, so callers must check for null before using it.
                return null;
            }
        }

        /// <summary>
        /// returns the Excel-specific Tools layer
        /// </summary>
        public virtual ExcelExtender ExcelExtender
        {
            get
            {
                // Returns null unless a subclass overrides it; ExcelWrapper returns the
                // ExcelExtender it creates in its constructor.
                return null;
            }
        }

        /// <summary>
        /// returns the Outlook-specific Tools layer
        /// </summary>
        public virtual OutlookExtender OutlookExtender
        {
            get
            {
                return null;
            }
        }

        /// <summary>
        /// returns the PowerPoint-specific Tools layer
        /// </summary>
        public virtual PowerPointExtender PowerPointExtender
        {
            get
            {
                return null;
            }
        }

        /// <summary>
        /// The subclass supplies the concrete interop application object; every Is* property and
        /// OfficeApplication read go through this one value.
        /// </summary>
        protected abstract object OfficeApplicationOv { get; }


        /// <summary>
        /// indicates that the active application has an active document.
        /// </summary>
        public bool HasActiveDocument
        {
            get { return HasActiveDocumentOv; }
        }

        /// <summary>
        /// indicates that the active application has an active document.
        /// </summary>
        protected abstract bool HasActiveDocumentOv { get; }


        /// <summary>
        /// abstract action that returns the "NewLine" character sequence for 
        /// the current client.
        /// </summary>
        /// <returns>the "NewLine" character sequence for the appropriate
        /// application
        /// </returns>
        protected abstract string NewLineOv { get; }



        /// <summary>
        /// indicates that the current document is saved and has a name and a path
        /// </summary>
        public bool IsSaved
        {
            // Each client decides what counts as saved; in Excel a workbook that reports Saved but
            // still carries a default "Book" name counts as not saved.
            get { return IsSavedOv; }
        }

        /// <summary>
        /// Gets the name of the document
        /// </summary>
        public string GetName
        {
            get { return GetNameOv; }
        }

        /// <summary>
        /// Gets the path of the document (without the document name
        /// </summary>
        public string GetPath
        {
            get { return GetPathOv; }
        }


        /// <summary>
        /// indicates that the current document is saved and has a name and a path
        /// </summary>
        protected abstract bool IsSavedOv { get; }


        /// <summary>
        /// Gets the name of the document
        /// </summary>
        protected abstract string GetNameOv { get; }

        /// <summary>
        /// Gets the path of the document (without the document name
        /// </summary>
        protected abstract string GetPathOv { get; }


        /// <summary>
        /// Gives a dictionary of values kept per document; the subclass decides how documents are
        /// keyed and may return null when there is no document.
        /// </summary>
        public Dictionary<string, object> Data(object activeItem)
        {
            return DataOv(activeItem);
        }

        protected abstract Dictionary<string, object> DataOv(object activeItem);



        /// <summary>
        /// inserts a string at the specified position of the current document
        /// </summary>
        /// <param name="str">the string to be inserted</param>
        /// <param name="position">the intended insert position</param>
        public void InsertString(string str, InsertPosition position)
        {
            // The public overloads only forward to the abstract hooks, so every client's behaviour
            // lives in its On* overrides.
            OnInsertString(str, position);
        }

        /// <summary>
        /// inserts a string ."at the currect cursor position" of the current document
        /// Excel: at the current cell
        /// Word: at the current cursor position
        /// Oustlook: <font color="#ff0000">not available</font>
        /// PowerPoint: <font color="#ff0000">not available</font>
        /// </summary>
        /// <param name="str">the string to be inserted</param>
        public void InsertString(string str)
        {
            // The overload without a position always targets the current cursor position, which in
            // Excel is the current selection.
            OnInsertString(str, InsertPosition.CurrentCursorPosition);
        }

        protected abstract void OnInsertString(string str, InsertPosition position);

        /// <summary>
        /// inserts a string at the current cursor position" of the current document
        /// </summary>
        /// <param name="str">the string to be inserted</param>
        protected abstract void OnInsertString(string str);


        /// <summary>
        /// inserts the file handed over in path format as a picture at the specified
        /// position of the current document
        /// </summary>
        /// <param name="sFile">the file, provided as path</param>
        /// <param name="position">the intended insert position</param>
        public void InsertPicture(string sFile, InsertPosition position)
        {
            OnInsertPicture(sFile, position);
        }

        /// <summary>
        /// inserts the file handed over in path format as a picture at the "currect 
        /// cursor position" of the current document
        /// Excel: at the current cell
        /// Word: at the current cursor position
        /// Oustlook: <font color="#ff0000">not available</font>
        /// PowerPoint: <font color="#ff0000">not available</font>
        /// </summary>
        /// <param name="sFile">the file, provided as path</param>
        public void InsertPicture(string sFile)
        {
            OnInsertPicture(sFile, InsertPosition.CurrentCursorPosition);
        }

        protected abstract void OnInsertPicture(string sFile, InsertPosition position);

        /// <summary>
        /// inserts the file handed over in path format as a picture at the current cursor 
        /// position of the current document
        /// </summary>
        /// <param name="sFile">the file, provided as path</param>
        protected abstract void OnInsertPicture(string sFile);


        /// <summary>
        /// inserts the "hyperlink" at the specified position of the current document; the 
        /// hyperlink will point to the URL provided by "eHyperlink"
        /// </summary>
        /// <param name="eHyperlink">the URL that must be provided in form
        /// "http://www.example.com" or ".\docFilePath.xls</param>
        /// <param name="hyperlinkText">the text that must be displayed for the ,"hyperlink"
        /// in the current document</param>
        /// <param name="position">the intended insert position</param>
        public void InsertHyperlink(string eHyperlink, string hyperlinkText, InsertPosition position)
        {
            OnInsertHyperlink(eHyperlink, hyperlinkText, position);
        }

        /// <summary>
        /// inserts a "hyperlink" at the "currect cursor position" of the current 
        /// document; the hyperlink will point to the URL provided by "eHyperlink"
        /// Excel: at the current cell
        /// Word: at the current cursor position
        /// Oustlook: <font color="#ff0000">not available</font>
        /// PowerPoint: <font color="#ff0000">not available</font>
        /// </summary>
        /// <param name="eHyperlink">the URL that must be provided in form
        /// "http://www.example.com" or ".\docFilePath.xls</param>
        /// <param name="hyperlinkText">the text that must be displayed for the ,"hyperlink"
        /// in the current document</param>
        public void InsertHyperlink(string eHyperlink, string hyperlinkText)
        {
            OnInsertHyperlink(eHyperlink, hyperlinkText, InsertPosition.CurrentCursorPosition);
        }

        protected abstract void OnInsertHyperlink(string eHyperlink, string hyperlinkText, InsertPosition position);

        /// <summary>
        /// inserts the "hyperlink" at the current cursor position of the current document; the 
        /// hyperlink will point to the URL provided by "eHyperlink"
        /// </summary>
        /// <param name="eHyperlink">the URL that must be provided in form
        /// "http://www.example.com" or ".\docFilePath.xls</param>
        /// <param name="hyperlinkText">the text that must be displayed for the ,"hyperlink"
        /// in the current document</param>
        protected abstract void OnInsertHyperlink(string eHyperlink, string hyperlinkText);


        /// <summary>
        /// inserts a date stamp  at the specified position of the current document
        /// </summary>
        /// <param name="position">the intended insert position</param>
        public void InsertDateTimeStamp(InsertPosition position)
        {
            OnInsertDateTimeStamp(position);
        }

        /// <summary>
        /// inserts a date stamp at the "currect cursor position" of the current document
        /// Excel: at the current cell
        /// Word: at the current cursor position
        /// Oustlook: <font color="#ff0000">not available</font>
        /// PowerPoint: <font color="#ff0000">not available</font>
        /// </summary>
        public void InsertDateTimeStamp()
        {
            OnInsertDateTimeStamp(InsertPosition.CurrentCursorPosition);
        }

        protected abstract void OnInsertDateTimeStamp(InsertPosition position);

        /// <summary>
        /// inserts a date stamp at the current cursor position of the current document
        /// </summary>
        protected abstract void OnInsertDateTimeStamp();



        /// <summary>
        /// Any exception from collecting or inserting is swallowed, so a caller gets no signal when
        /// nothing was written; an empty result is not inserted at all.
        /// </summary>
        public void CopyMarkedFieldsToOfficeDocument(List<KeyValuePair<string, object>> markedFields, 
                                                     InsertPosition                      position)
        {
            try
            {
                string dataToBeCopied = CollectMarkedFields(markedFields);
                // An empty list gives an empty string, so InsertString is skipped instead of
                // writing an empty value.
                if (dataToBeCopied.Length == 0) return;
                InsertString(dataToBeCopied, position);
            }
            catch(Exception)
            {
                // Just handle the exception here
                // Don't do anything -> just don't paste values to the clipboard
            }
        }

        public string CollectMarkedFields(List<KeyValuePair<string, object>> markedFields)
        {
            try
            {
                string dataToBeCopied = "";
                string newLine = NewLine;
                string separator = "";
                foreach (KeyValuePair<string,object> kvp in markedFields)
                {
                    // The separator is put between values only; for two fields "a" and "b" with
                    // "\n" this gives "a\nb". A null value adds nothing but its separator.
                    dataToBeCopied = dataToBeCopied + separator + kvp.Value;  
                    separator = newLine;
                }
                return dataToBeCopied;
            }
            catch (Exception)
            {
                // Just handle the exception here
                // Don't do anything -> just don't paste values to the clipboard
                return "";
            }
        }


        /// <summary>
        /// clears the contents of the current document
        /// </summary>
        public void ClearActiveDocumentContent()
        {
            // Runs the client's own clearing; in Excel this clears the contents of every cell on
            // the active sheet only.
            OnClearActiveDocumentContent();
        }


        /// <summary>
        /// closes and quits the current application; unsaved changes will not be saved
        /// </summary>
        public void CloseAndQuitApplication()
        {
            // Runs the client's own shutdown; after the Excel version the wrapper no longer holds
            // an application.
            OnCloseAndQuitApplication();
        }


        protected abstract void OnCloseAndQuitApplication();

        /// <summary>
        /// clears the contents of the current document
        /// </summary>
        protected abstract void OnClearActiveDocumentContent();

        /// <summary>
        /// Publically accessible method that triggers a document changed message from this manager
        /// </summary>
        public void OnDocumentChanged()
        {
            // if there are any listeners, notify them
            if (DocumentChanged != null)
            {
                // The event is raised synchronously on the calling thread, so a handler that
                // throws propagates back to the caller.
                DocumentChanged();
            }
        }
    }
}
