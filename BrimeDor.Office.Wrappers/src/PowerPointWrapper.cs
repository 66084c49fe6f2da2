using System;
using System.Text.RegularExpressions;
using System.Collections.Generic;
using Microsoft.Office.Interop.PowerPoint;
using Microsoft.Office.Core;


namespace BrimeDor.Office
{
    /// <summary>
    /// Integration wrapper for Microsoft PowerPoint.
    /// </summary>
    public class PowerPointWrapper : OfficeWrapper
    {
        #region Constructor and factory methods
        /// <summary>
        /// Constructor for the integration object
        /// </summary>
        /// <param name="eOfficeApplication"></param>
        public PowerPointWrapper(Microsoft.Office.Interop.PowerPoint.Application eOfficeApplication)
        {
            _officeApplication = eOfficeApplication;

            _powerPointExtender = new PowerPointExtender();
            // Default names such as "Presentation1" or "Presentation12" match this pattern; the
            // match is not anchored, so the text can appear anywhere in the name.
            _pDefaultDocumentName = new Regex(@"(Presentation)\d+");
        }
        #endregion

        #region Properties


        /// <summary>
        /// Determines if there is an ActiveDocument available for integration.
        /// </summary>
        protected override bool HasActiveDocumentOv
        {
            get 
            {
                // The COM ActivePresentation property may throw rather than return null when no
                // presentation is open.
                return !(_officeApplication.ActivePresentation == null);
            }
        }

        /// <summary>
        /// Provides access to the Office application itself
        /// </summary>
        protected override object OfficeApplicationOv
        {
            get 
            {
                return _officeApplication;
            }
        }


        /// <summary>
        /// Provides access to the extender class used to store data and functionality exposed to .NET
        /// </summary>
        public override PowerPointExtender PowerPointExtender
        {
            get 
            {
                return _powerPointExtender;
            }
        }


        /// <summary>
        /// Defines the next line relevant for the Office tool.
        /// </summary>
        protected override  string NewLineOv
        {
            get 
            {
                return System.Environment.NewLine;
            }
        }
        #endregion

        #region Methods

        /// <summary>
        /// Determines if the active document has been saved.
        /// </summary>
        protected override bool IsSavedOv
        {
            get
            {
                bool bIsSaved = _officeApplication.ActivePresentation.Saved == MsoTriState.msoTrue;
                // True only when PowerPoint reports the presentation as saved and its name no
                // longer matches the default pattern of a presentation never given a file name.
                return bIsSaved && !_pDefaultDocumentName.IsMatch(_officeApplication.ActivePresentation.Name);
            }
        }

        /// <summary>
        /// Retrieve the name of the document.
        /// </summary>
        protected override string GetNameOv
        {
            get 
            {
                return _officeApplication.ActivePresentation.Name;
            }
        }


        /// <summary>
        /// Retrieve the file path of the document.
        /// </summary>
        protected override string GetPathOv
        {
            get 
            {
                return _officeApplication.ActivePresentation.Path;
            }
        }

        /// <summary>
        /// Provides access to the data stored in local storage.
        /// </summary>
        /// <returns>The dictionary containing data stored in local storage.</returns>
        protected override Dictionary<string, object> DataOv(object activeItem)
        {
            // retrieve the application
            if (_officeApplication != null)
            {
                Presentation activePresentation;
                if (activeItem == null)
                {
                    activePresentation = _officeApplication.ActivePresentation;
                }
                else
                {
                    // The caller must pass a Presentation; any other type throws
                    // InvalidCastException.
                    activePresentation = (Presentation) activeItem;
                }

                // Data is kept per presentation object, and entries are never removed when a
                // presentation closes.
                if (activePresentation != null)
                {
                    // The cache is created on first use.
                    if (_cache == null)
                    {
                        _cache = new Dictionary<object, Dictionary<string, object>>();
                    }
                    // create dictionary for active document
                    if (!_cache.ContainsKey(activePresentation))
                    {
                        _cache.Add(activePresentation, new Dictionary<string,object>());
                    }
                    // get the cache for the currently loaded document
                    return _cache[activePresentation];
                }
            }
            // Returned when there is no application or presentation; callers must handle null.
            return null;
        }
        #endregion

        #region Insert related actions
        /// <summary>
        /// Inserting a picture is not supported for PowerPoint; this does nothing.
        /// </summary>
        /// <param name="sFile">The file to insert</param>
        /// <param name="position">The position where the picture needs to be inserted.</param>
        protected override void OnInsertPicture(string sFile, InsertPosition position)
        {

        }

        /// <summary>
        /// Overload. <seealso cref="OnInsertPicture(string sFile, InsertPosition position)" /> 
        /// </summary>
        /// <param name="sFile">The file to insert</param>
        protected override void OnInsertPicture(string sFile)
        {
            OnInsertPicture(sFile, InsertPosition.CurrentCursorPosition);
        }

        /// <summary>
        /// Inserting a string is not supported for PowerPoint; this does nothing.
        /// </summary>
        /// <param name="str">The string that needs to be inserted into the contents of the document.</param>
        /// <param name="position">The position where the text needs to be inserted.</param>
        protected override void OnInsertString(string str, InsertPosition position)
        {

        }

        /// <summary>
        /// Overload. <see cref="OnInsertString(string str, InsertPosition position)" />
        /// </summary>
        /// <param name="str">The string that needs to be inserted into the contents of the document.</param>
        protected override void OnInsertString(string str)
        {
            OnInsertString(str, InsertPosition.CurrentCursorPosition);
        }

        /// <summary>
        /// Inserting a hyperlink is not supported for PowerPoint; this does nothing.
        /// </summary>
        /// <param name="eHyperlink">The hyperlink itself</param>
        /// <param name="hyperlinkText">The Display Name for the hyperlink</param>
        /// <param name="position">The position where the hyperlink needs to be inserted.</param>
        protected override void OnInsertHyperlink(string eHyperlink, string hyperlinkText, InsertPosition position)
        {
            try
            {
                // Only checks for an empty link and then does nothing; a null link is caught and
                // ignored.
                if (eHyperlink.Length == 0)
                {
                    return;
                }
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Overload. <see cref="OnInsertHyperlink(string eHyperlink, string hyperlinkText, InsertPosition position)" />
        /// </summary>
        /// <param name="eHyperlink">The hyperlink itself</param>
        /// <param name="hyperlinkText">The Display Name for the hyperlink</param>
        protected override void OnInsertHyperlink(string eHyperlink, string hyperlinkText)
        {
            OnInsertHyperlink(eHyperlink, hyperlinkText, InsertPosition.CurrentCursorPosition);
        }

        /// <summary>
        /// Inserts the date and time into a PowerPoint document
        /// </summary>
        /// <param name="position">The position where the datetime needs to be inserted.</param>
        protected override void OnInsertDateTimeStamp(InsertPosition position)
        {
            // Uses the current culture's default date and time format.
            string datetime = DateTime.Now.ToString();
            // Goes through the base InsertString, which for PowerPoint ends in the empty override,
            // so nothing is inserted.
            InsertString(datetime, position);
        }

        /// <summary>
        /// Overload. <see cref="OnInsertDateTimeStamp(InsertPosition position)" />
        /// </summary>
        protected override void OnInsertDateTimeStamp()
        {
            OnInsertDateTimeStamp(InsertPosition.CurrentCursorPosition);
        }

        #endregion

        #region Teardown actions
        /// <summary>
        ///  This method does cleanup operations.
        /// </summary>  
        /// <remarks>Expects: A connection to the PowerPoint has already been established.
        ///				Creates: Nothing.
        ///				Returns: Nothing.</remarks>
        protected override void OnCloseAndQuitApplication()
        {
            // Closes every open presentation without a save prompt argument before quitting.
            foreach (Presentation doc in _officeApplication.Presentations)
            {
                doc.Close();
            }
            _officeApplication.Quit();
            // Any later call that uses the application field after this will fail.
            _officeApplication = null;
        }

        /// <summary>
        ///  Clearing the active document content is not supported for PowerPoint; this does nothing.
        /// </summary>        
        protected override void OnClearActiveDocumentContent()
        {
        }
        #endregion

        #region Member variables

        private Microsoft.Office.Interop.PowerPoint.Application _officeApplication;
        private Regex _pDefaultDocumentName;
        private PowerPointExtender _powerPointExtender;
        private Dictionary<object, Dictionary<string, object>> _cache;
        #endregion


    }
}
