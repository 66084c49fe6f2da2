/*
 * Connects a running Excel application to the OfficeWrapper operations. It reports the active
 * workbook's name, path and saved state, and keeps one lazily created data dictionary per
 * workbook. It writes text, hyperlinks, date-time stamps and pictures at the current selection,
 * creating a workbook first when none is active and reactivating the active sheet afterwards.
 * Pictures go as an 80x80 JPEG thumbnail in the temp folder, via the clipboard. Insert failures
 * are caught and dropped, so a failed insert changes nothing.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.IO;
using System.Text.RegularExpressions;
using System.Windows.Forms;

using Microsoft.Office.Interop.Excel;

using Image = System.Drawing.Image;

namespace BrimeDor.Office
{
    public class ExcelWrapper : OfficeWrapper
    {
        /// <summary>
        /// Set by the constructor and nulled by OnCloseAndQuitApplication; the insert and data
        /// methods test it for null, the property getters do not.
        /// </summary>
        private Microsoft.Office.Interop.Excel.Application _officeApplication;
        /// <summary>
        /// ws and rng are scratch references overwritten by each insert or clear call; no method
        /// reads a value left by an earlier call.
        /// </summary>
        private Worksheet       ws;
        private Range           rng;
        
        private object          _missing = Type.Missing;
        /// <summary>
        /// Unanchored, so it matches "Book" plus digits anywhere in the name; IsSavedOv treats a
        /// matching name as not saved.
        /// </summary>
        private Regex           _pDefaultDocumentName;

        private ExcelExtender   _excelExtender;

        // used for Data deliverance
        private Dictionary<object, Dictionary<string, object>> _cache;


        public ExcelWrapper(Microsoft.Office.Interop.Excel.Application eOfficeApplication)
        {
            _officeApplication = eOfficeApplication;
            _excelExtender = new ExcelExtender();

            _pDefaultDocumentName = new Regex(@"(Book)\d+");
        }


        protected override object OfficeApplicationOv
        {
            get { return _officeApplication; }
        }


        public override ExcelExtender ExcelExtender
        {
            get
            {
                return _excelExtender;
            }
        }


        protected override bool HasActiveDocumentOv
        {
            get { return _officeApplication.ActiveWorkbook != null; }
        }


        /// <summary>
        /// CollectMarkedFields joins values with this, so several fields land as separate lines
        /// within one cell.
        /// </summary>
        protected override string NewLineOv
        {
            get { return "\n"; }
        }


        protected override  bool IsSavedOv
        {
            // True only when Excel reports the workbook as saved and its name misses the default
            // pattern: a saved "Report.xlsx" gives true, "Book1" gives false even when Saved is
            // true. A null ActiveWorkbook makes this throw, so callers check HasActiveDocument
            // first.
            get
            {
                // Workbook explicitly saved ?
                if (_officeApplication.ActiveWorkbook.Saved)
                {
                    // not the default title ?
                    if (_pDefaultDocumentName.IsMatch(_officeApplication.ActiveWorkbook.Name))
                        // workbook has a default name
                        return false;
                }
                else
                    // Workbook has not been saved
                    return false;

                return true;
            }
        }


        protected override  string GetNameOv
        {
            get { return _officeApplication.ActiveWorkbook.Name; }
        }


        protected override  string GetPathOv
        {
            get { return _officeApplication.ActiveWorkbook.Path; }
        }


        /// <summary>
        /// Returns the same dictionary for the same workbook object on every call, so callers can
        /// keep values in it; returns null when the application is gone or no workbook is active.
        /// </summary>
        protected override Dictionary<string,object> DataOv(object activeItem)
        {
            if (_officeApplication != null)
            {
                Workbook current;

                if (activeItem == null)
                {
                    current = _officeApplication.ActiveWorkbook;
                }
                else
                {
                    current = (Workbook)activeItem;
                }


                if (current != null)
                {
                    if (_cache == null)
                        _cache = new Dictionary<object, Dictionary<string, object>>();
                        
                        // Runs on every call whatever the indentation suggests; only the line
                        // above belongs to the null test.
                        if (! _cache.ContainsKey(current))
                            _cache.Add(current, new Dictionary<string, object>());

                    return _cache[current];
                }
            }

            return null;
        }



        /// <summary>
        /// The position argument is not read; like the other inserts this always targets the
        /// current selection.
        /// </summary>
        protected override void OnInsertPicture(string sFile, InsertPosition position)
        {
            try
            {
                if (sFile.Length == 0) return;

                if (_officeApplication != null)
                {
                    if (_officeApplication.ActiveWorkbook == null)
                    {
                        _officeApplication.Workbooks.Add(_missing);
                    }

                    // If the selection is not a cell range, this conversion throws and the catch
                    // ends the call.
                    rng = _officeApplication.Selection;
                    ws = _officeApplication.ActiveWorkbook.ActiveSheet;
                
                    Image eImage = Image.FromFile(ImageToThumbnail(sFile));
                    try
                    {
                        // Passing true copies the image into the clipboard, so disposing it in
                        // finally keeps the clipboard data; the user's previous clipboard content
                        // is replaced.
                        Clipboard.SetDataObject(eImage, true);
                    }
                    finally
                    {
                        eImage.Dispose();
                    }

                    ws.Paste(rng, _missing);

                    SetFocusBack();
                }
            }
            catch (Exception)
            {
                // Just handle the exception here
                // Don't do anything -> just don't paste the picture
            }

        }


        private bool ThumbnailCallback()
        {
            return false;
        }


        private string ImageToThumbnail(string fileToResize)
        {
            // Named from the source file name only, so two sources with the same name overwrite
            // one thumbnail.
            string eFileNameToSave = Path.GetTempPath() + "THUMB_" + Path.GetFileName(fileToResize);

            // If the file loads as a non-Bitmap image, the as-cast gives null and the Width read
            // below throws to the caller.
            using (Bitmap bmSource = Image.FromFile(fileToResize, true) as Bitmap)
            {
                using (Bitmap bmpSmaller = new Bitmap(80, 80))
                {
                    double ratioOriginalMaximum = (float)(bmSource.Width) / (float)(bmSource.Height);

                    using (Graphics grSmaller = Graphics.FromImage(bmpSmaller))
                    {
                        grSmaller.Clear(Color.White);
                        grSmaller.SmoothingMode = SmoothingMode.HighQuality;

                        if (ratioOriginalMaximum == 1)
                        {
                            grSmaller.DrawImage(bmSource, 0, 0, 80, 80);
                            grSmaller.Save();
                        }
                        else if (ratioOriginalMaximum < 1)
                        {
                            // Portrait: full height, width scaled and centred. For 100x200, ratio
                            // 0.5 gives a 40x80 image at x = 40 - 20 = 20, with white bands on
                            // both sides.
                            grSmaller.DrawImage(bmSource, new RectangleF(new PointF((float)(40 - 80 * ratioOriginalMaximum/2), 0), new SizeF((float)(80 * ratioOriginalMaximum), 80)));
                            grSmaller.Save();
                        }
                        else
                        {
                            // Landscape: the inverse ratio scales the height and centres it. For
                            // 200x100, 0.5 gives an 80x40 image at y = 20.
                            double ratioMaximumOriginal = Math.Pow(ratioOriginalMaximum, -1);
                            grSmaller.DrawImage(bmSource, new RectangleF(new PointF(0, (float)(40 - 80 * ratioMaximumOriginal/2)), new SizeF(80, (float)(80 * ratioMaximumOriginal))));
                            grSmaller.Save();
                        }
                    }

                    bmpSmaller.Save(eFileNameToSave, ImageFormat.Jpeg);
                }
            }

            return eFileNameToSave;
        }


        protected override void OnInsertPicture(string sFile)
        {
            OnInsertPicture(sFile, InsertPosition.CurrentCursorPosition);
        }


        /// <summary>
        /// Writes str into the first cell of the selection only, leaving other selected cells
        /// alone; an empty string returns early and a null one throws into the catch, so neither
        /// changes anything.
        /// </summary>
        protected override void OnInsertString(string str, InsertPosition position)
        {
            try
            {
                if (str.Length == 0) return;
                
                if (_officeApplication != null)
                {
                    if (_officeApplication.ActiveWorkbook == null)
                    {
                        _officeApplication.Workbooks.Add(_missing);
                    }

                    rng = _officeApplication.Selection;
                    rng.Cells[1, 1] = str;

                    SetFocusBack();
                }
            }
            catch ( Exception )
            {
                // Just handle the exception here
                // Don't do anything -> just don't paste values to the clipboard
            }

        }


        protected override void OnInsertString(string str)
        {
            OnInsertString(str, InsertPosition.CurrentCursorPosition);
        }


        protected override void OnInsertHyperlink(string eHyperlink, string hyperlinkText, InsertPosition position)
        {
            try
            {
                if ( eHyperlink.Length == 0 )
                    return;

                if ( _officeApplication != null )
                {
                    if ( _officeApplication.ActiveWorkbook == null )
                        _officeApplication.Workbooks.Add( _missing );

                    // Unlike the other inserts this uses ActiveCell, which serves as the anchor;
                    // the remaining Add arguments are address, sub-address, screen tip and display
                    // text.
                    rng = _officeApplication.ActiveCell;
                    rng.Hyperlinks.Add( rng, eHyperlink, _missing, _missing, hyperlinkText );

                    SetFocusBack();
                }
            }
            catch ( Exception )
            {
                // Just handle the exception here
                // Don't do anything -> just don't paste values to the clipboard
            }
        }

        protected override void OnInsertHyperlink(string eHyperlink, string hyperlinkText)
        {
            OnInsertHyperlink(eHyperlink, hyperlinkText, InsertPosition.CurrentCursorPosition);
        }

        protected override void OnInsertDateTimeStamp(InsertPosition position)
        {
            // Formatted with the current culture and routed through the public InsertString, so it
            // gets the same error handling.
            string stampDateTime = System.DateTime.Now.ToString();
            InsertString(stampDateTime, position);
        }

        protected override void OnInsertDateTimeStamp()
        {
            OnInsertDateTimeStamp(InsertPosition.CurrentCursorPosition);
        }


        protected override void OnCloseAndQuitApplication()
        {
            // Closes the open workbooks discarding their changes, then quits; afterwards the
            // null-checking methods become no-ops.
            foreach (Workbook workBook in _officeApplication.Workbooks)
            {
                workBook.Close(XlSaveAction.xlDoNotSaveChanges, _missing, _missing);
            }

            _officeApplication.Quit();
            _officeApplication = null;
        }

        protected override void OnClearActiveDocumentContent()
        {
            Worksheet activeSheet = _officeApplication.ActiveWorkbook.ActiveSheet;
            // Clears values and formulas from all cells of the active sheet; nothing is caught
            // here, so a missing workbook throws to the caller.
            rng = activeSheet.Cells;
            rng.ClearContents();
       }


        /// <summary>
        /// Sets the focus back to the current workbook
        /// If this is not done Excel will later on not recognize
        /// the Addin anymore.
        /// </summary>
        private void SetFocusBack()
        {
            // Requires an active workbook, which each insert caller guarantees by creating one
            // first.
            Worksheet activeSheet = _officeApplication.ActiveWorkbook.ActiveSheet;
            activeSheet.Activate();
        }
    }
}
