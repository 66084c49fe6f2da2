using System;
using System.Collections.Generic;
using System.Text.RegularExpressions;
using Microsoft.Office.Interop.Word;
using Application = Microsoft.Office.Interop.Word.Application;
using Document = Microsoft.Office.Interop.Word.Document;
using Range = Microsoft.Office.Interop.Word.Range;

namespace BrimeDor.Office
{
    /// <summary>
    /// Integration wrapper for Microsoft Word.
    /// </summary>
    public class WordWrapper : OfficeWrapper
    {

        #region Constructor and factory methods
        /// <summary>
        /// Constructor for the integration object
        /// </summary>
        /// <param name="eOfficeApplication"></param>
        public WordWrapper(Application eOfficeApplication)
        {
            _officeApplication = eOfficeApplication;

            _wordExtender = new WordExtender();
            // Default names such as "Document1" match; the pattern is not anchored.
            _pDefaultDocumentName = new Regex(@"(Document)\d+");
        }
        #endregion

        #region Properties
        protected override object OfficeApplicationOv
        {
            get { return _officeApplication; }
        }

        public override WordExtender WordExtender
        {
            get { return _wordExtender; }
        }

        protected override bool HasActiveDocumentOv
        {
            get { return !(_officeApplication.ActiveDocument == null); }
        }

        /// <summary>
        /// Defines the next line relevant for the Office tool.
        /// </summary>
        protected override string NewLineOv
        {
            // Vertical tab, which Word treats as a manual line break within the same paragraph.
            get { return "\x0b"; }
        }
        #endregion

        #region Methods

        /// <summary>
        /// Determines if the active document has been saved.
        /// 
        /// <p class="elementTableHeader">Microsoft Word specific characteristics.</p>
        /// <dl class="elementTable">
        ///  <dt class="elementTableCell">Overriding methods</dt>
        ///  <dd>No values.</dd>
        /// 
        ///  <dt class="elementTableCell">Overridden methods</dt>
        ///  <dd>No values.</dd>
        /// </dl>
        /// </summary>
        protected override bool IsSavedOv
        {
            get
            {
                // True only when Word reports the document as saved and its name no longer matches
                // the default pattern of a document never given a file name.
                return _officeApplication.ActiveDocument.Saved &&
                    !_pDefaultDocumentName.IsMatch(_officeApplication.ActiveDocument.Name);
            }
        }

        /// <summary>
        /// Retrieve the name of the document.
        /// </summary>
        protected override string GetNameOv
        {
            get { return _officeApplication.ActiveDocument.Name; }
        }


        /// <summary>
        /// Retrieve the file path of the document.
        /// </summary>
        protected override string GetPathOv
        {
            get { return _officeApplication.ActiveDocument.Path; }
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
                Document activeDocument;
                if (activeItem == null)
                {
                    activeDocument = _officeApplication.ActiveDocument;
                }
                else
                {
                    // The caller must pass a Word Document; other types throw
                    // InvalidCastException.
                    activeDocument = (Document) activeItem;
                }

                // Entries are keyed by document object and are never removed when a document
                // closes.
                if (activeDocument != null)
                {
                    if (_cache == null)
                    {
                        _cache = new Dictionary<object, Dictionary<string, object>>();
                    }
                    // create dictionary for active document
                    if (!_cache.ContainsKey(activeDocument))
                    {
                        _cache.Add(activeDocument, new Dictionary<string, object>());
                    }
                    // get the cache for the currently loaded document
                    return _cache[activeDocument];
                }
            }
            // Returned when there is no application or document; callers must handle null.
            return null;
        }
        #endregion

        #region Insert related actions
        /// <summary>
        /// Insert a picture into the document
        /// </summary>
        /// <param name="sFile">The file to insert</param>
        /// <param name="position">The position where the picture needs to be inserted.</param>
        /// <remarks>Expects: The document has been opened.
        ///				Creates: Inserts the picture into the document.
        /// 			Returns: no value.
        /// Exceptions: sFile is an empty string</remarks>
        protected override void OnInsertPicture(string sFile, InsertPosition position)
        {
            // A null path throws here, before the try block, so it reaches the caller.
            if (sFile.Length == 0)
            {
                return;
            }

            try
            {
                if ((_officeApplication != null) && (_officeApplication.ActiveDocument != null))
                {
                    wrdDoc = _officeApplication.ActiveDocument;
                    wrdSelection = _officeApplication.Selection;
                    // A null selection falls through to the document-range branch, which collapses
                    // to the end unless the start was requested.
                    if ((position == InsertPosition.CurrentCursorPosition) && (wrdSelection != null))
                    {
                        rngSelection = wrdSelection.Range;
                        // Passes the selection range as the anchor, so the picture goes at the
                        // cursor; bFalse keeps it embedded instead of linked.
                        wrdDoc.InlineShapes.AddPicture(sFile, ref bFalse, ref _missing, ref rngSelection);
                    }
                    else
                    {
                        // The whole document, collapsed below to its start or its end.
                        rng = wrdDoc.Content;
                        if (position == InsertPosition.StartOfTheDocument)
                        {
                            dirCollapse = WdCollapseDirection.wdCollapseStart;
                            rng.Collapse(ref dirCollapse);
                        }
                        else
                        {
                            // Any position other than the start, including a cursor position with
                            // no selection, collapses to the end.
                            dirCollapse = WdCollapseDirection.wdCollapseEnd;
                            rng.Collapse(ref dirCollapse);
                        }
                        rng.InlineShapes.AddPicture(sFile, ref bFalse, ref _missing, ref _missing);
                    }
                    // Focus is returned to the document window after inserting.
                    SetFocusBack();
                }
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Overload. <seealso cref="OnInsertPicture(string sFile, InsertPosition position)" /> 
        /// </summary>
        /// <param name="sFile">The file to insert</param>
        /// <remarks>Expects: The document has been opened. The cursor position will determine where to insert.
        ///				Creates: Inserts the picture into the document.
        ///				Returns: no value.
        /// Exceptions: sFile is an empty string</remarks>
        protected override void OnInsertPicture(string sFile)
        {
            OnInsertPicture(sFile, InsertPosition.CurrentCursorPosition);
        }


        /// <summary>
        /// Inserts a string into the wordDocument.
        /// </summary>
        /// <param name="str">The string that needs to be inserted into the contents of the document.</param>
        /// <param name="position">The position where the text needs to be inserted.</param>
        /// <remarks>Expects: The document has been opened.
        ///				Creates: Inserts the string into the document.
        /// 			Returns: no value.
        /// Exceptions: str is an empty string</remarks>
        protected override void OnInsertString(string str, InsertPosition position)
        {
            // A null string throws here, outside the try block.
            if (str.Length == 0)
            {
                return;
            }

            try
            {
                if ((_officeApplication != null) && (_officeApplication.ActiveDocument != null))
                {
                    wrdDoc = _officeApplication.ActiveDocument;
                    wrdSelection = _officeApplication.Selection;
                    if ((position == InsertPosition.CurrentCursorPosition) && (wrdSelection != null))
                    {
                        // InsertAfter extends the selection range to include the new text rather
                        // than replacing the selected text.
                        wrdSelection.Range.InsertAfter(str);
                    }
                    else
                    {
                        // The whole document, collapsed below to its start or its end.
                        rng = wrdDoc.Content;
                        if (position == InsertPosition.StartOfTheDocument)
                        {
                            dirCollapse = WdCollapseDirection.wdCollapseStart;
                            rng.Collapse(ref dirCollapse);
                        }
                        else
                        {
                            dirCollapse = WdCollapseDirection.wdCollapseEnd;
                            rng.Collapse(ref dirCollapse);
                        }
                        rng.InsertAfter(str);
                    }
                    SetFocusBack();
                }
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Overload. <see cref="OnInsertString(string str, InsertPosition position)" />
        /// </summary>
        /// <param name="str">The string that needs to be inserted into the contents of the document.</param>
        /// <remarks>Expects: The document has been opened. The cursor position will determine where to insert.
        ///				Creates: Inserts the string into the document.
        /// 			Returns: no value.
        /// Exceptions: str is an empty string</remarks>
        protected override void OnInsertString(string str)
        {
            OnInsertString(str, InsertPosition.CurrentCursorPosition);
        }

        /// <summary>
        /// Inserts a hyperlink into a word document
        /// </summary>
        /// <param name="eHyperlink">The hyperlink itself</param>
        /// <param name="hyperlinkText">The Display Name for the hyperlink</param>
        /// <param name="position">The position where the hyperlink needs to be inserted.</param>
        /// <remarks>Expects: The document has been opened.
        ///				Creates: Inserts the hyperlink into the document.
        /// 			Returns: no value.
        /// Exceptions: eHyperlink is an empty string</remarks>
        protected override void OnInsertHyperlink(string eHyperlink, string hyperlinkText, InsertPosition position)
        {
            try
            {
                // Inside the try, so a null link is swallowed instead of thrown, unlike the
                // picture and string inserts.
                if (eHyperlink.Length == 0)
                {
                    return;
                }

                if ((_officeApplication != null) && (_officeApplication.ActiveDocument != null))
                {
                    object oHyperlink = eHyperlink;
                    object oHyperlinkText = hyperlinkText;
                    wrdDoc = _officeApplication.ActiveDocument;
                    wrdSelection = _officeApplication.Selection;
                    if ((position == InsertPosition.CurrentCursorPosition) && (wrdSelection != null))
                    {
                        rngSelection = wrdSelection.Range;
                        // With a non-empty selection, the selected text becomes the link anchor.
                        wrdDoc.Hyperlinks.Add(rngSelection,
                                               ref oHyperlink,
                                               ref _missing,
                                               ref _missing,
                                               ref oHyperlinkText,
                                               ref _missing);
                    }
                    else
                    {
                        rng = wrdDoc.Content;
                        if (position == InsertPosition.StartOfTheDocument)
                        {
                            dirCollapse = WdCollapseDirection.wdCollapseStart;
                            rng.Collapse(ref dirCollapse);
                        }
                        else
                        {
                            dirCollapse = WdCollapseDirection.wdCollapseEnd;
                            rng.Collapse(ref dirCollapse);
                        }
                        // Anchors the link at the collapsed range.
                        rng.Hyperlinks.Add(rng,
                                            ref oHyperlink,
                                            ref _missing,
                                            ref _missing,
                                            ref oHyperlinkText,
                                            ref _missing);
                    }
                    SetFocusBack();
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
        /// <remarks>Expects: The document has been opened. The cursor position will determine where to insert.
        ///				Creates: Inserts the hyperlink into the document.
        /// 			Returns: no value.
        /// Exceptions: eHyperlink is an empty string</remarks>
        protected override void OnInsertHyperlink(string eHyperlink, string hyperlinkText)
        {
            OnInsertHyperlink(eHyperlink, hyperlinkText, InsertPosition.CurrentCursorPosition);
        }

        /// <summary>
        /// Inserts the date and time into a word document
        /// </summary>
        /// <param name="position">The position where the datetime needs to be inserted.</param>
        protected override void OnInsertDateTimeStamp(InsertPosition position)
        {
            // Uses the current culture's default date and time format.
            string datetime = DateTime.Now.ToString();
            // Goes through the base InsertString, which is expected to reach OnInsertString above.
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
        /// <remarks>Expects: A connection to the Word has already been established.
        ///				Creates: Nothing.
        ///				Returns: Nothing.</remarks>
        protected override void OnCloseAndQuitApplication()
        {
            // Passing false to Close and Quit discards unsaved changes without prompting.
            object oFalse = false;
            foreach (Document document in _officeApplication.Documents)
            {
                document.Close(ref oFalse, ref _missing, ref _missing);
            }
            _officeApplication.Quit(ref oFalse, ref _missing, ref _missing);
            // Any later call that uses the application field after this will fail.
            _officeApplication = null;
        }

        /// <summary>
        ///  This method clears the contents of the active document
        /// </summary>        
        protected override void OnClearActiveDocumentContent()
        {
            wrdDoc = _officeApplication.ActiveDocument;
            // Deletes the whole body text; throws if no document is open.
            wrdDoc.Content.Delete(ref _missing, ref _missing);
        }

        #endregion

        #region Private helper methods

        /// <summary>
        /// This method sets the focus back to the currently active document.
        /// This is necessary for some cases where the focus has been switched to other type of input domain. 
        /// </summary>
        private void SetFocusBack()
        {
            // Assume there is active document and active window. No Exception expected
            wrdDoc = _officeApplication.ActiveDocument;
            // Throws if there is no active document or window; callers only call it inside their
            // try blocks.
            wrdDoc.ActiveWindow.SetFocus();
        }
        #endregion

        #region Member variables

        private Application _officeApplication;
        private Regex _pDefaultDocumentName;
        private WordExtender _wordExtender;
        private Dictionary<object, Dictionary<string, object>> _cache;
        private Document wrdDoc;
        private Range rng;
        private Selection wrdSelection;
        private object rngSelection;
        private object dirCollapse;
        /// <summary>
        /// Boxed once and reused as ref arguments, because the Word interop signatures take object
        /// by reference.
        /// </summary>
        private object bTrue = true;
        private object bFalse = false;
        private object _missing = Type.Missing;
        #endregion
    }
}
