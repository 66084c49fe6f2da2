/*
 * Drives Outlook compose windows through the Word editor that Outlook exposes for an open item,
 * inserting text, pictures and hyperlinks at the cursor, the start or the end of the message body.
 * Each insert first calls GetOutlookObjItem, which fetches the current item through the
 * OutlookExtender, wraps it in OutlookItem and refreshes the shared fields holding that item's
 * inspector, Word document, Word application and selection. The insert then works on those fields
 * and ends with SetFocusBack, so the user returns to the editor. The property overrides report on
 * the active inspector's mail item, and DataOv keeps one dictionary of values per active window.
 * Exceptions in the constructor, the inserts and the item lookup are caught and dropped, so a
 * failed action returns without telling the caller.
 */
using Microsoft.Office.Interop.Outlook;
using Microsoft.Office.Interop.Word;
using System;
using System.Collections.Generic;

namespace BrimeDor.Office
{
    #region mkstart
    /// <summary>
    /// OutlookWrapper contains all the Outlook related actions
    /// </summary>
    public class OutlookWrapper : OfficeWrapper
    {
        #region Constructor

        /// <summary>
        /// Stores the Outlook application and creates the extender used to find the current item;
        /// an exception from the extender's constructor is swallowed, leaving _outlookExtender
        /// null.
        /// </summary>
        public OutlookWrapper(Microsoft.Office.Interop.Outlook.Application eOfficeApplication)
            : base()
        {
            try {
                _officeApplication = eOfficeApplication;
                _outlookExtender = new OutlookExtender();
            }
            catch (System.Exception) { }
        }
        #endregion Constructor

        #region Variables

        Microsoft.Office.Interop.Outlook.Application _officeApplication = null;
        OutlookExtender _outlookExtender = null;
        /// <summary>
        /// Filled lazily by DataOv and keyed by the window object from ActiveWindow, so a lookup
        /// only finds an entry when Outlook hands back an object equal to the stored key.
        /// </summary>
        Dictionary<Object, Dictionary<string, Object>> _cache = null;
        /// <summary>
        /// Inspector, editor, Word application, selection and range are overwritten on every
        /// GetOutlookObjItem call and read by the insert methods that follow it.
        /// </summary>
        Inspector _mailInspector = null;
        Microsoft.Office.Interop.Word.Application _wordApplication = null;
        Microsoft.Office.Interop.Word.Document _wordEditor = null;
        Microsoft.Office.Interop.Word.Selection _wordSelection = null;
        Range _wordRange = null;
        /// <summary>
        /// Word interop takes optional arguments as ref object, so these boxed values exist to be
        /// passed by ref; startPosition and endPosition both 0 describe an empty range at the very
        /// start of the document.
        /// </summary>
        object rngSelection;
        object dirCollapse;
        object startPosition = (Object)0;
        object endPosition = (Object)0;
        object bTrue = (Object)true;
        object bFalse = (Object)false;
        object _missing = Type.Missing;
        #endregion Variables

        #region Properties
        protected override Object OfficeApplicationOv
        {
            get { return _officeApplication; }
        }

        public override OutlookExtender OutlookExtender
        {
            get { return _outlookExtender; }
        }

        protected override bool HasActiveDocumentOv
        {
            // True whenever Outlook has an item open in its own inspector window.
            get { return _officeApplication.ActiveInspector() == null ? false : true; }
        }

        protected override string NewLineOv
        {
            get { return Environment.NewLine; }
        }

        protected override bool IsSavedOv
        {
            get
            {
                if (_officeApplication.ActiveInspector() != null)
                {
                    // Only inspector windows pass this type-name test; the current item is cast to
                    // MailItem, so an item of another type makes the cast throw.
                    if (_officeApplication.ActiveWindow().GetType().Name.ToString() == "Inspector" || _officeApplication.ActiveWindow().GetType().Name.ToString() == "InspectorClass")
                    {
                        var currentMailItem = (MailItem)_officeApplication.ActiveInspector().CurrentItem;
                        return currentMailItem.Saved;
                    }
                }
                // No open inspector, or an active window that is not an inspector, is reported as
                // saved.
                return true;
            }
        }
        #endregion Properties

        protected override string GetNameOv
        {
            get
            {
                if (_officeApplication.ActiveInspector() != null)
                {
                    if (_officeApplication.ActiveWindow().GetType().Name.ToString() == "Inspector" || _officeApplication.ActiveWindow().GetType().Name.ToString() == "InspectorClass")
                    {
                        MailItem currentMailItem = (MailItem)_officeApplication.ActiveInspector().CurrentItem;
                        return currentMailItem.Subject;
                    }
                }
                // Empty when no mail inspector is active; otherwise the mail subject is the name.
                return "";
            }
        }

        protected override string GetPathOv
        {
            get
            {
                // Always an empty string.
                return "";
            }
        }

        /// <summary>
        /// Returns the dictionary bound to the active window, creating the cache and that window's
        /// entry on first use; activeItem is only checked for null and does not select the entry.
        /// Null comes back when the application or activeItem is null or no window is active. Two
        /// calls made while the same compose window stays active return the same dictionary, so the
        /// caller's values persist between them.
        /// </summary>
        protected override Dictionary<string, object> DataOv(Object activeItem)
        {
            if (_officeApplication != null && activeItem != null)
            {
                object currentActiveWindow = _officeApplication.ActiveWindow();
                if (currentActiveWindow != null)
                {
                    if (_cache == null)
                    {
                        _cache = new Dictionary<Object, Dictionary<string, Object>>();
                    }

                    if (!_cache.ContainsKey(currentActiveWindow))
                    {
                        _cache.Add(currentActiveWindow, new Dictionary<string, Object>());
                    }
                    return _cache[currentActiveWindow];
                }
            }
            return null;

        }

        /// <summary>
        /// An empty path returns at once. With CurrentCursorPosition and a known selection the
        /// picture goes into the selection's range; otherwise the full content range is collapsed
        /// to its start for StartOfTheDocument or to its end for every other position.
        /// </summary>
        protected override void OnInsertPicture(string sFile, InsertPosition position)
        {
            if (sFile.Length == 0)
                return;

            try
            {
                // Must run before any use of _wordEditor or _wordSelection, because it points them
                // at the current item's editor.
                OutlookItem eOutlookItem = GetOutlookObjItem();
                if (eOutlookItem != null)
                {
                    if (position == InsertPosition.CurrentCursorPosition && _wordSelection != null)
                    {
                        rngSelection = _wordSelection.Range;
                        // bFalse is AddPicture's LinkToFile argument, so the image is embedded in
                        // the body instead of linked to the file.
                        _wordEditor.InlineShapes.AddPicture(sFile, ref bFalse, ref _missing, ref rngSelection);
                    }
                    else
                    {
                        _wordRange = _wordEditor.Content;

                        if (position == InsertPosition.StartOfTheDocument)
                        {
                            dirCollapse = WdCollapseDirection.wdCollapseStart;
                            _wordRange.Collapse(ref dirCollapse);
                        }
                        else
                        {
                            // Reached for EndOfTheDocument and also for CurrentCursorPosition when
                            // no selection was found.
                            dirCollapse = WdCollapseDirection.wdCollapseEnd;
                            _wordRange.Collapse(ref dirCollapse);
                        }

                        _wordRange.InlineShapes.AddPicture(sFile, ref bFalse, ref _missing, ref _missing);
                    }

                    // Runs only after a successful insert; an exception skips it along with the
                    // rest of the try block.
                    SetFocusBack(_mailInspector, _wordEditor);
                }
                
                eOutlookItem.Dispose();
            }
            catch (System.Exception)
            {
            }
        }

        protected override void OnInsertPicture(string sFile)
        {
            OnInsertPicture(sFile, InsertPosition.CurrentCursorPosition);
        }

        /// <summary>
        /// Only this insert and the hyperlink insert fall back to editing the item body directly,
        /// which happens for a position other than the three named ones or for
        /// CurrentCursorPosition with no selection: HTML mail gets str appended to HTMLBody as raw
        /// markup, any other item to the plain Body.
        /// </summary>
        protected override void OnInsertString(string str, InsertPosition position)
        {
            if (str.Length == 0)
                return;

            try
            {
                OutlookItem eOutlookItem = GetOutlookObjItem();
                if (eOutlookItem != null)
                {
                    if (position == InsertPosition.CurrentCursorPosition && _wordSelection != null)
                    {
                        // InsertAfter places the text after whatever is selected, leaving the
                        // selected text in place.
                        _wordSelection.Range.InsertAfter(str);
                    }
                    else if (position == InsertPosition.StartOfTheDocument)
                    {
                        // The 0..0 range is empty at the document start, so the collapse keeps it
                        // there and the text lands before existing content.
                        _wordRange = _wordEditor.Range(ref startPosition, ref endPosition);
                        dirCollapse = WdCollapseDirection.wdCollapseStart;
                        _wordRange.Collapse(ref dirCollapse);
                        _wordRange.InsertAfter(str);
                    }
                    else if (position == InsertPosition.EndOfTheDocument)
                    {
                        _wordRange = _wordEditor.Content;
                        dirCollapse = WdCollapseDirection.wdCollapseEnd;
                        _wordRange.Collapse(ref dirCollapse);
                        _wordRange.InsertAfter(str);
                    }
                    else if (eOutlookItem.Class == OlObjectClass.olMail && eOutlookItem.BodyFormat == OlBodyFormat.olFormatHTML.ToString())
                    {
                        eOutlookItem.HTMLBody = eOutlookItem.HTMLBody + str;
                    }
                    else
                    {
                        eOutlookItem.Body = eOutlookItem.Body + str;
                    }

                    SetFocusBack(_mailInspector, _wordEditor);
                }

                eOutlookItem.Dispose();
            }
            catch (System.Exception)
            {
            }
        }

        protected override void OnInsertString(string str)
        {
            OnInsertString(str, InsertPosition.CurrentCursorPosition);
        }

        /// <summary>
        /// Adds a Word hyperlink with hyperlinkText as its display text and eHyperlink as its
        /// address; an empty address returns at once, while empty display text is passed through
        /// unchanged.
        /// </summary>
        protected override void OnInsertHyperlink(string eHyperlink, string hyperlinkText, InsertPosition position)
        {
            if (eHyperlink.Length == 0)
                return;

            try
            {
                OutlookItem eOutlookItem = GetOutlookObjItem();
                if (eOutlookItem != null)
                {
                    Object address = eHyperlink;
                    Object draText = hyperlinkText;

                    if (position == InsertPosition.CurrentCursorPosition && _wordSelection != null)
                    {
                        rngSelection = _wordSelection.Range;
                        // The selection range is the anchor; the arguments fill Address and
                        // TextToDisplay, leaving SubAddress, ScreenTip and Target unset.
                        _wordEditor.Hyperlinks.Add(rngSelection, ref address, ref _missing, ref _missing, ref draText, ref _missing);
                    }
                    else if (position == InsertPosition.StartOfTheDocument)
                    {
                        _wordRange = _wordEditor.Range(ref startPosition, ref endPosition);
                        dirCollapse = WdCollapseDirection.wdCollapseStart;
                        _wordRange.Collapse(ref dirCollapse);
                        _wordRange.Hyperlinks.Add(_wordRange, ref address, ref _missing, ref _missing, ref draText, ref _missing);
                    }
                    else if (position == InsertPosition.EndOfTheDocument)
                    {
                        _wordRange = _wordEditor.Content;
                        dirCollapse = WdCollapseDirection.wdCollapseEnd;
                        _wordRange.Collapse(ref dirCollapse);
                        _wordRange.Hyperlinks.Add(_wordRange, ref address, ref _missing, ref _missing, ref draText, ref _missing);
                    }
                    else if (eOutlookItem.Class == OlObjectClass.olMail && eOutlookItem.BodyFormat == OlBodyFormat.olFormatHTML.ToString())
                    {
                        // The HTML fallback builds the anchor tag by joining the address and text
                        // into the markup as given.
                        eOutlookItem.HTMLBody = eOutlookItem.HTMLBody + "<a href=\"" + eHyperlink + "\">" + hyperlinkText + "</a>";
                    }
                    else
                    {
                        // The plain-text fallback appends only the address; hyperlinkText is
                        // dropped.
                        eOutlookItem.Body = eOutlookItem.Body + eHyperlink;
                    }

                    SetFocusBack(_mailInspector, _wordEditor);
                }

                eOutlookItem.Dispose();
            }
            catch (System.Exception)
            {
            }
        }

        protected override void OnInsertHyperlink(string eHyperlink, string hyperlinkText)
        {
            OnInsertHyperlink(eHyperlink, hyperlinkText, InsertPosition.CurrentCursorPosition);
        }

        protected override void OnInsertDateTimeStamp(InsertPosition position)
        {
            // ToString with no format uses the current culture's general pattern, short date
            // followed by long time.
            string strDateTime = DateTime.Now.ToString();
            // Goes through InsertString rather than calling OnInsertString directly.
            InsertString(strDateTime, position);
        }

        protected override void OnInsertDateTimeStamp()
        {
            OnInsertDateTimeStamp(InsertPosition.CurrentCursorPosition);
        }

        protected override void OnCloseAndQuitApplication()
        {
            // After this the application reference is null, so any later member that reads
            // _officeApplication would fail; this must be the last call on the wrapper.
            _officeApplication.Quit();
            _officeApplication = null;
        }

        /// <summary>
        /// Intentionally empty: clearing content does nothing for Outlook.
        /// </summary>
        protected override void OnClearActiveDocumentContent()
        {
        }

        /// <summary>
        /// The parameters shadow the fields of the same names. The inspector window is activated
        /// first, then the Word document, then its window receives keyboard focus.
        /// </summary>
        private void SetFocusBack(Inspector _mailInspector, Microsoft.Office.Interop.Word.Document _wordEditor)
        {
            _mailInspector.Activate();
            _wordEditor.Activate();
            _wordEditor.ActiveWindow.SetFocus();
        }

        /// <summary>
        /// Returns the wrapped current item and, as a side effect, refreshes the inspector, editor,
        /// Word application and selection fields. Null comes back when there is no application or
        /// when any step throws, for example when the item has no Word-based inspector.
        /// </summary>
        internal OutlookItem GetOutlookObjItem()
        {
            try
            {
                if (_officeApplication != null)
                {
                    Object eSelectedItem = null;

                    eSelectedItem = _outlookExtender.GetCurrentOutlookItem(_officeApplication);
                    OutlookItem eOutlookObjItem = new OutlookItem(eSelectedItem);

                    if (eOutlookObjItem != null)
                    {
                        _mailInspector = eOutlookObjItem.GetInspector;
                        // WordEditor is returned as object and is cast to the Word document behind
                        // the inspector's body.
                        _wordEditor = (Microsoft.Office.Interop.Word.Document)_mailInspector.WordEditor;
                        _wordApplication = _wordEditor.Application;
                        // The selection comes from the Word application, meaning the selection of
                        // Word's active window.
                        _wordSelection = _wordApplication.Selection;
                    }

                    return eOutlookObjItem;//return the current active outlook object
                }
                else
                {
                    return null;
                }
            }
            catch (System.Exception)
            {
                return null;
            }
        }
    }
    #endregion mkend
}
