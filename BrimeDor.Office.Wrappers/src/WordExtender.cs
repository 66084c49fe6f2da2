using System;
using System.Text.RegularExpressions;
using Microsoft.Office.Interop.Word;
using Application = Microsoft.Office.Interop.Word.Application;
using Document = Microsoft.Office.Interop.Word.Document;
using Range = Microsoft.Office.Interop.Word.Range;

namespace BrimeDor.Office
{
    /// <summary>
    /// This class is developed for supporting reflection based PlugIn model, which enable
    /// a PlugIn to use the functionalities of Microsoft Word via this WordExtender.
    /// </summary>
    public class WordExtender
    {
        #region Constructor

        #endregion

        /// <summary>
        /// This method will search the document and highlight each occurance of the word provided.
        /// </summary>
        /// <param name="wrdApplication">The word application currently being used</param>
        /// <param name="wordSearch">The word that needs to be used</param>
        /// <param name="sFileName">The document to be opened and searched for the word</param>
        public void FindAndHighlightWordInDocument(Application wrdApplication, string wordSearch, string sFileName)
        {

            // A null search string or file name throws instead of returning.
            if ((wrdApplication == null) || (wordSearch.Length == 0))
            {
                return;
            }

            // Open the current active document if one is not provided
            if (sFileName.Length > 0)
            {
                var oFileName = (object)sFileName;

                // The third and twelfth arguments are ConfirmConversions false and Visible true.
                wrdDoc = wrdApplication.Documents.Open(ref oFileName, ref _missing, ref bFalse,
                                              ref bTrue, ref _missing, ref _missing, ref _missing,
                                              ref _missing, ref _missing, ref _missing, ref _missing,
                                              ref bTrue, ref _missing, ref _missing, ref _missing,
                                              ref _missing);
            }
            else
            {
                wrdDoc = wrdApplication.ActiveDocument;
            }

            wrdApplication.Visible = true;

            foreach (Range oRange in wrdDoc.Words)
            {
                // The search text is used as a regular expression, so characters like "." or "("
                // act as pattern syntax; an invalid pattern throws.
                var oRegEx = new Regex(wordSearch);
                Match oMatch = oRegEx.Match(oRange.Text);

                if (oMatch.Success)
                {
                    oRange.HighlightColorIndex = WdColorIndex.wdYellow;
                    // Each match is selected in turn, so the selection ends on the last matching
                    // word.
                    oRange.Select();
                }
            }
        }

        /// <summary>
        ///  This method selects the sentence at the specified index
        /// </summary>
        /// <param name="indSentence">Index of the sentence. 1 based indexing</param>
        /// <param name="wrdApplication">The word application currently being used</param>
        /// <returns>True (if successful) / False</returns>
        private bool SelectSentence(int indSentence, Application wrdApplication)
        {
            bool bSuccess = false;

            if (indSentence > 0)
            {
                wrdDoc = wrdApplication.ActiveDocument;
                // Word collections are 1-based, so indexes from 1 to Count are valid; 0 and larger
                // values return false.
                if (wrdDoc.Sentences.Count >= indSentence)
                {
                    // Sentence collection is 1 indexed
                    startPosition = wrdDoc.Sentences[indSentence].Start;
                    // Overwrites the shared position fields, so later range calls in this object
                    // use the new offsets instead of 0.
                    endPosition = wrdDoc.Sentences[indSentence].End;
                    rng = wrdDoc.Range(ref startPosition, ref endPosition);
                    rng.Select();
                    bSuccess = true;
                }
            }
            return bSuccess;
        }
        /// <summary>
        ///  This method inserts text at the specified location
        /// </summary>
        /// <param name="wrdApplication">The word application currently being used</param>
        internal void SelectionInsertText(Application wrdApplication)
        {

            // Create shortcuts for commonly used objects.
            wrdSelection = wrdApplication.Selection;
            // IntelliMark in Word 2002 may insert spaces when you select a whole word, for example Word.
            bool wTmpOption = wrdApplication.Options.Overtype;
            // Overtype is turned off so typed text does not overwrite the characters after it; the
            // saved value is restored at the end.
            if (wrdApplication.Options.Overtype)
            {
                wrdApplication.Options.Overtype = false;
            }

            // Typing text when the selection is an insertion point inserts the text without replacing any other text. 
            if (wrdSelection.Type == WdSelectionType.wdSelectionIP)
            {
                wrdSelection.TypeText("Inserting at insertion point. ");
                wrdSelection.TypeParagraph();
            }

            // Typing text when the selection is a block of text deletes the selected text, by default, before inserting the new text.
            // To insert text before or after a text block, collapse the selection to its starting or ending point.     
            else if (wrdSelection.Type == WdSelectionType.wdSelectionNormal)
            {
                // When typing replaces the selection, the selection is collapsed to its start
                // first so the block is kept and the text goes before it.
                if (wrdApplication.Options.ReplaceSelection)
                {
                    dirCollapse = WdCollapseDirection.wdCollapseStart;
                    wrdSelection.Collapse(ref dirCollapse);
                }
                wrdSelection.TypeText("Inserting before a text block. ");
                wrdSelection.TypeParagraph();
            }
            // Restored only on normal return; an exception above leaves overtype switched off.
            wrdApplication.Options.Overtype = wTmpOption;
        }

        /// <summary>
        /// This method converts a .doc to .docx
        /// </summary>
        /// <param name="sourceDoc">Source document (.doc)</param>
        /// <param name="destinationDocx">Destination Document (.docx)</param>
        private static void ConvertDocToDocx(string sourceDoc, string destinationDocx)
        {
            object oMissing = Type.Missing;
            object oFalse = false;

            // Start Word and create a new document.
            Type typ = Type.GetTypeFromCLSID(new Guid("000209FF-0000-0000-C000-000000000046"));
            // Starts a separate, hidden Word instance, so the user's open Word session is not
            // touched.
            Application appWord = (Application) Activator.CreateInstance(typ);
            appWord.Visible = false;

            try
            {
                // Open the old format document.
                object oDoc = sourceDoc;
                Document docOld = appWord.Documents.Open(ref oDoc, ref oMissing, ref oMissing, ref oMissing, ref oMissing,
                                    ref oMissing, ref oMissing, ref oMissing, ref oMissing, ref oMissing, 
                                    ref oMissing, ref oMissing, ref oMissing, ref oMissing, ref oMissing, ref oMissing);

                // Convert the .doc to a .docx and save it
                oDoc = destinationDocx;
                // Saved in the XML document format, so the destination should carry a .docx
                // extension.
                object toDocxFormat = WdSaveFormat.wdFormatXMLDocument; //.docx
                docOld.SaveAs(ref oDoc, ref toDocxFormat, ref oMissing, ref oMissing, ref oMissing, ref oMissing,
                               ref oMissing, ref oMissing, ref oMissing, ref oMissing, ref oMissing, ref oMissing, 
                               ref oMissing, ref oMissing, ref oMissing, ref oMissing);
                
                // Close the .doc
                docOld.Close(ref oFalse, ref oMissing, ref oMissing);
            }
            finally
            {
                // Quit Word.
                appWord.Quit(ref oFalse, ref oMissing, ref oMissing);
            }
        }

        private Document wrdDoc;
        private Range rng;
        private Selection wrdSelection;
        private object dirCollapse;
        private object startPosition = 0;
        private object endPosition = 0;
        private object bTrue = true;
        private object bFalse = false;
        private object _missing = Type.Missing;
    }
}
