/*
 * Wraps common Outlook automation tasks for a host add-in: finding the item the user is looking
 * at, copying, removing and saving attachments, building and sending mail, filtering and flagging
 * Inbox mail, creating and exporting tasks, managing contacts, and turning a mail into a meeting.
 * Each method takes the running Outlook Application, reaches the default Inbox or Contacts folder
 * through the MAPI session where it needs one, and works on the items it finds. The only shared
 * state is the _missing placeholder for optional COM arguments. Several methods call each other:
 * reply and meeting creation reuse CopyAttachments, the send variants reuse CreateNewMailItem, and
 * the contact finders use EscapeFilterValue to build Find filters. Most methods catch every
 * exception and either show a message or stop without one.
 */
using System;
using System.Linq;
using Microsoft.Office.Interop.Outlook;
using System.Windows.Forms;
using System.IO;
using Microsoft.Office.Interop.Word;
using BrimeDor.Office;

namespace BrimeDor.Office
{
    public class OutlookExtender
    {
        /// <summary>
        /// Type.Missing is passed for the optional COM parameters of Attachments.Add, so Outlook
        /// uses its own defaults for position and attachment type.
        /// </summary>
        private Object _missing = System.Type.Missing;

        /// <summary>
        /// Returns the open item when an inspector window exists, and otherwise the first selected
        /// item when the explorer is showing its reading pane or is the active window. Selection is
        /// 1-based, so index 1 is the first selected item. Returns null when neither case applies,
        /// for example when an explorer is active but no condition above holds.
        /// </summary>
        public object GetCurrentOutlookItem(Microsoft.Office.Interop.Outlook.Application outlookApp)
        {
            // An open inspector takes priority over any explorer selection, so a mail opened in
            // its own window wins over whatever is highlighted in the list.
            if (outlookApp.ActiveInspector() == null)
            {
                if (outlookApp.ActiveExplorer().IsPaneVisible(Microsoft.Office.Interop.Outlook.OlPane.olPreview)
                    || outlookApp.ActiveWindow() is Microsoft.Office.Interop.Outlook.Explorer)
                {
                    return outlookApp.ActiveExplorer().Selection[1];
                }
            }
            else
            {
                return outlookApp.ActiveInspector().CurrentItem;
            }
            return null;
        }

        #region Email Functionality

        /// <summary>
        /// Only mail items are handled; a null item or any other item type does nothing. Any
        /// exception ends the method with no message.
        /// </summary>
        public void ReplyWithAttachments(OutlookItem oItem)
        {

            try
            {
                
                    if (oItem != null && oItem.ItemType == Microsoft.Office.Interop.Outlook.OlItemType.olMailItem)
                    {
                        OutlookItem mailItem;
                        // Outlook's Reply does not carry the original attachments, so they are
                        // copied onto the new reply before it is shown.
                        mailItem = (OutlookItem)oItem.Reply();
                        CopyAttachments(oItem, ref mailItem);
                        // Display(false) opens the reply non-modally and leaves it unsent for the
                        // user to edit.
                        mailItem.Display(false);                       
                    }
                
                
            }
            catch (System.Exception ex)
            {
            }
        }

        /// <summary>
        /// Copies by way of disk: each attachment is written to the system temp folder under its
        /// own file name, attached to the target from there, and the temp file is deleted before
        /// the next one. Because each file is deleted before the next is saved, two attachments
        /// with the same name do not collide. The target is only added to and is never reassigned.
        /// Any exception stops the copy with no message and may leave earlier attachments already
        /// added.
        /// </summary>
        public void CopyAttachments(OutlookItem srcItem, ref OutlookItem targetItem)
        {
            try
            {
                if (srcItem.Attachments != null)
                {
                    string sFile = "";

                    //Temp path for attachment copies
                    string dStr = System.IO.Path.GetTempPath();

                    foreach (Attachment olAttt in srcItem.Attachments)
                    {
                        // Path.GetFileName keeps only the name part, so the temp file always lands
                        // directly in the temp folder.
                        sFile = dStr + System.IO.Path.GetFileName(olAttt.FileName);
                        olAttt.SaveAsFile(sFile);
                        targetItem.Attachments.Add(sFile, olAttt.DisplayName, _missing, _missing);
                        System.IO.File.Delete(sFile);

                    }
                }
            }
            catch (System.Exception ex)
            {
            }
        }

        /// <summary>
        /// Asks for confirmation first, then, for each selected mail item, deletes every attachment
        /// and records the removed file names at the top of the message body before saving.
        /// Non-mail items are only wrapped and released. Any exception ends the loop with no
        /// message, so items after a failing one are left untouched.
        /// </summary>
        public void RemoveAttachments(Microsoft.Office.Interop.Outlook.Application outlookApp)
        {
            try
            {
                if (System.Windows.Forms.MessageBox.Show("Do you want to remove attachments from selected items?", "Remove Attachments", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) == System.Windows.Forms.DialogResult.No)
                {
                    return;
                }


                Microsoft.Office.Interop.Outlook.Selection selection = outlookApp.ActiveExplorer().Selection;
                foreach (var item in selection)
                {

                    OutlookItem olItem = new OutlookItem(item);
                    // Class is compared with olMail, so meeting requests, reports and other
                    // classes in the selection are skipped.
                    if (olItem.Class == Microsoft.Office.Interop.Outlook.OlObjectClass.olMail)
                    {
                        //insert attachment info at the beginning of the Body
                        if (olItem.Attachments != null)
                        {
                            string strAttachments = "";
                            // Deleting an attachment shifts the rest down, so index 1 is read
                            // again each pass until Count reaches zero. With three attachments,
                            // index 1 is read, saved and deleted three times.
                            while (olItem.Attachments.Count > 0)
                            {
                                Attachment attach = olItem.Attachments[1];
                                // Names are lower-cased before they are logged and saved, so
                                // "Report.PDF" is recorded and written as "report.pdf".
                                string filePath = System.IO.Path.GetFileName(attach.FileName).ToLower();
                                // Each removed name adds one line; for a.pdf and b.txt the final
                                // text is "a.pdf - \r\nb.txt - \r\nATTACHMENT REMOVED-\r\n\r\n".
                                strAttachments = strAttachments + filePath + " - \r\n";
                                // The path is just a file name with no folder, so the copy is
                                // written relative to the process's current directory.
                                attach.SaveAsFile(filePath);
                                attach.Delete();
                            }
                            strAttachments += "ATTACHMENT REMOVED-\r\n\r\n";
                            // HTML bodies get the note prepended to the markup directly. Any other
                            // body format is edited through the inspector's Word editor instead.
                            if (olItem.BodyFormat == Microsoft.Office.Interop.Outlook.OlBodyFormat.olFormatHTML.ToString())
                            {
                                olItem.HTMLBody = strAttachments + olItem.HTMLBody;
                            }
                            else
                            {
                                Inspector inspector = (Inspector)olItem.GetInspector;
                                Document WordDoc = (Document)inspector.WordEditor;
                                // Characters is 1-based; inserting before the first character
                                // places the note at the very start of the document.
                                WordDoc.Characters[1].InsertBefore(strAttachments);
                            }
                        }
                        // Save runs for every mail item, including one whose attachment list was
                        // null, so the item is written back either way.
                        olItem.Save();
                    }
                    // Dispose is reached only when the body above completes; an exception skips it
                    // for the current item.
                    olItem.Dispose();
                }
            }
            catch (System.Exception ex)
            {
            }
        }


        /// <summary>
        /// Saves the attachments of every unread Inbox mail into folderName, naming each file after
        /// the attachment's file name. The Inbox is reached through the active explorer's session,
        /// so this needs an open explorer window.
        /// </summary>
        public void SaveUnreadInboxItemsAttachmentsToFolder(Microsoft.Office.Interop.Outlook.Application outlookApp, string folderName)
        {

            MAPIFolder inboxFolder =
            outlookApp.ActiveExplorer().Session.GetDefaultFolder(OlDefaultFolders.olFolderInbox);
            Microsoft.Office.Interop.Outlook.Items inboxItems = inboxFolder.Items;
            // Restrict returns a new filtered collection, so only unread items are enumerated; the
            // Inbox itself is not changed.
            inboxItems = inboxItems.Restrict("[Unread] = true");

            try
            {
                OutlookItem outlookItem = null;
                foreach (var item in inboxItems)
                {
                    outlookItem = new OutlookItem(item);
                    // A null Attachments collection skips the item; an empty one simply does no
                    // work.
                    if (outlookItem.Attachments != null)
                    {
                        foreach (Attachment attach in outlookItem.Attachments)
                        {
                            // The target path is built by joining with a backslash, so folderName
                            // should be given without a trailing separator; with "C:\Out" and an
                            // attachment named a.txt the file is C:\Out\a.txt.
                            attach.SaveAsFile(folderName + "\\" +
                                            System.IO.Path.GetFileName(attach.FileName));
                        }
                    }
                }
            }
            catch (System.Exception ex)
            {
                // The first failure ends the whole loop. Only errors whose message begins with
                // "Cannot save" get a prompt to create the folder; all others end silently.
                string message = ex.Message.Substring(0, 11);
                if (message == "Cannot save")
                {
                    MessageBox.Show("Create Folder " + folderName);
                }
            }
        }


        /// <summary>
        /// Same per-attachment save as the unread-Inbox version, but over the explorer's current
        /// selection, releasing each wrapped item after its attachments are written. Any exception
        /// ends the loop with no message.
        /// </summary>
        public void SaveSelectedItemsAttachmentsToFolder(Microsoft.Office.Interop.Outlook.Application outlookApp, string folderName)
        {
            try
            {
                Microsoft.Office.Interop.Outlook.Selection selection = outlookApp.ActiveExplorer().Selection;
                foreach (var item in selection)
                {

                    OutlookItem olItem = new OutlookItem(item);
                    if (olItem.Attachments != null)
                    {
                        foreach (Attachment olAttt in olItem.Attachments)
                        {
                            olAttt.SaveAsFile(folderName + "\\" + System.IO.Path.GetFileName(olAttt.FileName));
                        }
                    }
                    olItem.Dispose();
                }
            }
            catch (System.Exception ex)
            {
            }
        }

        #endregion



        #region Send Email

        /// <summary>
        /// Builds but does not send or show a new mail; the two methods below decide what happens
        /// next. AttachmentFiles is a comma-separated list of paths, and a null or empty string
        /// means no attachments.
        /// </summary>
        public Microsoft.Office.Interop.Outlook.MailItem CreateNewMailItem(Microsoft.Office.Interop.Outlook.Application outlookApp,
            string subject, string sendTo, string mailBody, string AttachmentFiles, OlImportance importance)
        {
            Microsoft.Office.Interop.Outlook.MailItem newMail = null;
            try
            {
                newMail = outlookApp.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem);
                newMail.Subject = subject;
                newMail.To = sendTo;
                newMail.Body = mailBody;
                newMail.Importance = importance;

                if (AttachmentFiles != null && AttachmentFiles.Length > 0)
                {
                    // Entries are used exactly as split, with no trimming, and any entry for which
                    // File.Exists is false is skipped without a message. "a.txt,b.txt" yields the
                    // two paths a.txt and b.txt.
                    string[] files = AttachmentFiles.Split(',');
                    foreach (string file in files)
                    {
                        if (File.Exists(file))
                        {
                            newMail.Attachments.Add(file, _missing, _missing, _missing);
                        }
                    }
                }
            }
            catch (System.Exception ex)
            {
                // A failed creation or attachment goes to the caller, so no partly filled item is sent or shown.
                throw;
            }

            return newMail;
        }

        /// <summary>
        /// Creates the mail through CreateNewMailItem and opens it non-modally for the user to
        /// review. Errors from creation reach the caller.
        /// </summary>
        public void CreateAndDisplayMailItem(Microsoft.Office.Interop.Outlook.Application outlookApp,
           string subject, string sendTo, string mailBody, string AttachmentFiles, OlImportance importance)
        {

            Microsoft.Office.Interop.Outlook.MailItem newMail = CreateNewMailItem(outlookApp, subject, sendTo, mailBody,
                AttachmentFiles, importance);
            newMail.Display(false);

        }


        /// <summary>
        /// Creates the mail through CreateNewMailItem and sends it at once with no window. Errors
        /// from creation or Send reach the caller.
        /// </summary>
        public void CreateAndSendMailItem(Microsoft.Office.Interop.Outlook.Application outlookApp,
            string subject, string sendTo, string mailBody, string AttachmentFiles, OlImportance importance)
        {
            Microsoft.Office.Interop.Outlook.MailItem newMail = CreateNewMailItem(outlookApp, subject, sendTo, mailBody,
                AttachmentFiles, importance);
            newMail.Send();
        }

        #endregion

        #region Filter User Mail

        /// <summary>
        /// Moves unread Inbox mail whose subject contains filter, ignoring case, into the default
        /// Junk folder. Any exception ends the method with no message.
        /// </summary>
        public void MoveFilteredItemToJunkFolder(Microsoft.Office.Interop.Outlook.Application outlookApp, string filter)
        {
            try
            {
                // Connect to folders
                Microsoft.Office.Interop.Outlook.NameSpace mapiNamespace = outlookApp.GetNamespace("MAPI");
                MAPIFolder inboxFolder = mapiNamespace.GetDefaultFolder(OlDefaultFolders.olFolderInbox);

                Microsoft.Office.Interop.Outlook.Items items = inboxFolder.Items;
                items = items.Restrict("[Unread] = true");

                // The loop runs from Count down to 1 because moving an item out of the restricted
                // collection shifts the items after it. With five items, moving item 3 leaves
                // items 2 and 1 at the same indexes for the next passes.
                for (int i = items.Count; i >= 1; i--)
                {
                    // The as-cast yields null for non-mail entries, which are then skipped.
                    MailItem olMail = items[i] as MailItem;
                    // Only the exact class "IPM.Note" passes, so any other message class is left
                    // in place.
                    if (olMail != null && olMail.MessageClass == "IPM.Note")
                    {
                        // Both sides are upper-cased, so a filter of "offer" matches a subject
                        // containing "OFFER". An empty filter matches every subject.
                        if (olMail.Subject.ToUpper().Contains(filter.ToUpper()))
                        {
                            olMail.Move(mapiNamespace.GetDefaultFolder(OlDefaultFolders.olFolderJunk));
                        }
                    }
                }
            }
            catch (System.Exception ex)
            {
            }
        }

        /// <summary>
        /// Sets the given flag icon on every unread Inbox mail from one sender and saves each one.
        /// The address comparison is an exact, case-sensitive string match against
        /// SenderEmailAddress. Any exception stops the loop with no message, leaving earlier items
        /// already saved.
        /// </summary>
        public void SetFlagOnMessagesFromUser(Microsoft.Office.Interop.Outlook.Application outlookApp, string emailAddress,
            OlFlagIcon flag)
        {
            try
            {
                Microsoft.Office.Interop.Outlook.NameSpace mapiNamespace = outlookApp.GetNamespace("MAPI");
                MAPIFolder inboxFolder = mapiNamespace.GetDefaultFolder(OlDefaultFolders.olFolderInbox);
                Microsoft.Office.Interop.Outlook.Items items = inboxFolder.Items.Restrict("[Unread]= true");
                MailItem olMail;
                foreach (var olMailRaw in items)
                {
                    olMail = olMailRaw as MailItem;
                    if (olMail != null && olMail.SenderEmailAddress == emailAddress)
                    {
                        olMail.FlagIcon = flag;
                        olMail.Save();
                    }
                }
            }
            catch (System.Exception ex)
            {
            }
        }

        /// <summary>
        /// Runs the caller's filter string over the whole Inbox with Find and FindNext and shows
        /// the subjects of matching mail items in one message box. Unlike the methods above, this
        /// search is not limited to unread items.
        /// </summary>
        public void SearchInBox(Microsoft.Office.Interop.Outlook.Application outlookApp, string filter)
        {
            try
            {
                MAPIFolder inboxFolder =
                outlookApp.ActiveExplorer().Session.GetDefaultFolder(OlDefaultFolders.olFolderInbox);
                Microsoft.Office.Interop.Outlook.Items inboxItems = inboxFolder.Items;
                Microsoft.Office.Interop.Outlook.MailItem mailItem = null;
                object itemFind;
                String listOfFoundItems = String.Empty;
                // Find starts the search and returns null when nothing matches; FindNext continues
                // from the previous match of that same collection, so both calls must use the same
                // inboxItems object.
                itemFind = inboxItems.Find(filter);

                while (itemFind != null)
                {
                    mailItem = itemFind as MailItem;
                    // Matches that are not mail items are passed over but still advance the
                    // search.
                    if (mailItem != null)
                    {
                        listOfFoundItems = listOfFoundItems + "\n" + mailItem.Subject;
                    }
                    //get the next one
                    itemFind = inboxItems.FindNext();
                }
                // With no matches the message is just the header text; each match adds a newline
                // and then its subject.
                listOfFoundItems = " The following e-mail messages were found: " + listOfFoundItems;

                MessageBox.Show(listOfFoundItems);
            }
            catch (System.Exception ex)
            {
            }
        }
        #endregion



        #region Task Items

        /// <summary>
        /// Creates and saves a new, not-started task at 0% complete. There is no try block, so
        /// Outlook errors reach the caller.
        /// </summary>
        public void CreateTaskItem(Microsoft.Office.Interop.Outlook.Application outlookApp, string subjectTask,
            string ownerOfTask, string bodyTask)
        {
            Microsoft.Office.Interop.Outlook.TaskItem taskItem =
                outlookApp.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olTaskItem);
            taskItem.Subject = subjectTask;
            taskItem.Owner = ownerOfTask;
            taskItem.Body = bodyTask;
            taskItem.PercentComplete = 0;
            taskItem.Status = Microsoft.Office.Interop.Outlook.OlTaskStatus.olTaskNotStarted;
            taskItem.Save();
        }

        /// <summary>
        /// Copies a mail's subject and body into a new task owned by the current session user. Null
        /// items and non-mail items are ignored. Errors are shown in a message box.
        /// </summary>
        public void NewTaskFromEmail(Microsoft.Office.Interop.Outlook.Application outlookApp, OutlookItem olItem, bool display)
        {
            try
            {
                if (olItem == null) return;
                if (olItem.ItemType != Microsoft.Office.Interop.Outlook.OlItemType.olMailItem) return;

                Microsoft.Office.Interop.Outlook.TaskItem taskItem =
                    outlookApp.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olTaskItem);
                taskItem.Subject = olItem.Subject;
                taskItem.Owner = outlookApp.Session.CurrentUser.Name;
                taskItem.Body = olItem.Body;
                taskItem.PercentComplete = 0;
                taskItem.Status = Microsoft.Office.Interop.Outlook.OlTaskStatus.olTaskNotStarted;

                // When display is true the task is only opened for the user and is not saved here;
                // when false it is saved at once with no window.
                if (display)
                {
                    taskItem.Display(false);
                }
                else
                {
                    taskItem.Save();
                }
            }
            catch (System.Exception ex)
            {
                MessageBox.Show("The following error occurred: " + ex.Message);
            }
        }

        /// <summary>
        /// Writes the tasks in _Tasks to filePath as XML: a Tasks root in the "OutlookTaskExporter"
        /// namespace holding one SummaryInfo line and one Task element per task. Each Task element
        /// has Subject, Due and PercentComplete attributes, one category child per category, and a
        /// Notes child. An existing file is deleted and replaced.
        /// </summary>
        public void ExportTasks(string userName, Microsoft.Office.Interop.Outlook.Folder _Tasks, string filePath)
        {

            //create document
            System.Xml.XmlDocument xmlDoc = new System.Xml.XmlDocument();

            //create processing instruction
            xmlDoc.AppendChild(xmlDoc.CreateProcessingInstruction("xml", "version=\"1.0\""));

            //create processing instruction showing this is a valid vsto solution
            xmlDoc.AppendChild(xmlDoc.CreateProcessingInstruction("mso-solutionextension", "URI=\"OutlookTaskExporter\" manifestPath=\"OutlookTaskExporterSolution.xml\""));

            //create root
            System.Xml.XmlElement xmlRoot = xmlDoc.CreateElement("Tasks", "OutlookTaskExporter");
            // The root is appended after the two processing instructions, so they appear before it
            // in the saved file.
            xmlDoc.AppendChild(xmlRoot);

            //create summary element
            System.Xml.XmlNode xmlSummaryNode = xmlRoot;
            //create summary nodes
            System.Xml.XmlNode xmlSummary = xmlDoc.CreateElement("SummaryInfo", "OutlookTaskExporter");
            // The summary combines userName with today's date in the local short-date format,
            // separated by "--".
            xmlSummary.InnerText = "Status Report for: " + userName + "--" + DateTime.Now.ToShortDateString();
            xmlSummaryNode.AppendChild(xmlSummary);

            //for each task
            foreach (TaskItem _task in _Tasks.Items)
            {
                // Each task is built fully before being appended, so a task that fails partway is
                // left out of the output. A NullReferenceException skips the task silently; any
                // other error shows "Export failed." and the loop goes on to the next task.
                try
                {

                    //create a task node for each task
                    xmlSummary = xmlDoc.CreateElement("Task", "OutlookTaskExporter");

                    //create subject attribute
                    System.Xml.XmlAttribute xmlAttribute = xmlDoc.CreateAttribute("Subject");
                    xmlAttribute.InnerText = _task.Subject;
                    xmlSummary.Attributes.Append(xmlAttribute);

                    //create duedate attribute
                    xmlAttribute = xmlDoc.CreateAttribute("Due");
                    // Due and PercentComplete are written as text; the date uses the local
                    // short-date format, so the file depends on the machine's culture.
                    xmlAttribute.InnerText = _task.DueDate.ToShortDateString();
                    xmlSummary.Attributes.Append(xmlAttribute);

                    //create %complete attribute
                    xmlAttribute = xmlDoc.CreateAttribute("PercentComplete");
                    xmlAttribute.InnerText = _task.PercentComplete.ToString();
                    xmlSummary.Attributes.Append(xmlAttribute);

                    //get task categories
                    string strCategories = _task.Categories;
                    if (strCategories != null)
                    {

                        //for each category, create resulting xml
                        string[] dataCategories = strCategories.Split(',');

                        // GetUpperBound(0) is Length - 1, so every split entry is visited.
                        // Categories "Work, Urgent" split to "Work" and " Urgent", and TrimStart
                        // turns these into the elements "Work" and "Urgent".
                        for (int i = 0; i <= (dataCategories.GetUpperBound(0)); i++)
                        {
                            System.Xml.XmlNode xmlCategory = xmlDoc.CreateElement("category", "OutlookTaskExporter");
                            xmlCategory.InnerText = dataCategories[i].TrimStart(' ');
                            xmlSummary.AppendChild(xmlCategory);
                        }
                    }

                    //create notes node
                    System.Xml.XmlNode xmlNotes = xmlDoc.CreateElement("Notes", "OutlookTaskExporter");
                    xmlNotes.InnerText = _task.Body;
                    xmlSummary.AppendChild(xmlNotes);

                    //add node to xml
                    xmlSummaryNode.AppendChild(xmlSummary);
                }
                catch (System.NullReferenceException)
                {
                }
                catch (System.Exception ex)
                {
                    MessageBox.Show("Export failed.", "Export");
                }
            }

            //save xml doc
            try
            {
                // The old file is removed before saving. A read-only or denied path shows the
                // system message; other save errors reach the caller.
                FileInfo exportFile = new FileInfo(filePath);

                if (exportFile.Exists)
                {
                    File.Delete(filePath);
                }

                xmlDoc.Save(filePath);
            }
            catch (System.UnauthorizedAccessException UAEx)
            {
                //catch when file is read only
                MessageBox.Show(UAEx.Message, "Export");
            }


        }

        #endregion


        #region Contact Items

        /// <summary>
        /// Sends one separate mail to each contact in the default Contacts folder, optionally
        /// narrowed by an Outlook restriction string. The first failure stops the loop and shows
        /// its message, so contacts after it get no mail.
        /// </summary>
        public void SendEmailtoContacts(Microsoft.Office.Interop.Outlook.Application outlookApp,
            string subject, string sendTo, string mailBody, string AttachmentFiles, string restriction,
            OlImportance importance)
        {
            Microsoft.Office.Interop.Outlook.NameSpace mapiNamespace = null;
            Microsoft.Office.Interop.Outlook.MAPIFolder OutlookContactFolder;
            mapiNamespace = outlookApp.GetNamespace("MAPI");
            try
            {
                OutlookContactFolder = mapiNamespace.GetDefaultFolder(OlDefaultFolders.olFolderContacts);
                Microsoft.Office.Interop.Outlook.Items items;
                // A null or empty restriction means every item in the Contacts folder is
                // considered.
                if (restriction != null && restriction.Length > 0)
                {
                    items = OutlookContactFolder.Items.Restrict(restriction);
                }
                else
                {
                    items = OutlookContactFolder.Items;
                }

                // OfType keeps only ContactItem entries, so other items kept in the Contacts
                // folder are passed over.
                foreach (ContactItem oContact in items.OfType<ContactItem>())
                {
                    // Each contact with a first e-mail address gets its own mail sent to it; other
                    // entries are skipped, and sendTo is not used.
                    if (!String.IsNullOrEmpty(oContact.Email1Address))
                    {
                        CreateAndSendMailItem(outlookApp, subject, oContact.Email1Address, mailBody, AttachmentFiles, importance);
                    }
                }
            }
            catch (System.Exception ex)
            {
                MessageBox.Show("The following error occurred: " + ex.Message);
            }
        }


        /// <summary>
        /// Opens a window for every contact whose last name contains findLastName, then reports how
        /// many were opened. The match is case-sensitive, contacts with no last name are skipped,
        /// and an empty search string matches every contact that has a last name. Any exception
        /// ends the method with no message.
        /// </summary>
        public void FindContactsByLastName(Microsoft.Office.Interop.Outlook.Application outlookApp, string findLastName)
        {
            try
            {
                Microsoft.Office.Interop.Outlook.NameSpace mapiNamespace = null;
                Microsoft.Office.Interop.Outlook.Folder OutlookContactFolder;
                mapiNamespace = outlookApp.GetNamespace("MAPI");
                OutlookContactFolder = (Microsoft.Office.Interop.Outlook.Folder)mapiNamespace.GetDefaultFolder(OlDefaultFolders.olFolderContacts);
                Microsoft.Office.Interop.Outlook.Items contacts = OutlookContactFolder.Items;

                int count = 0;
                foreach (ContactItem oContact in contacts.OfType<ContactItem>())
                {
                    if (oContact.LastName != null && oContact.LastName.Contains(findLastName))
                    {
                        oContact.Display(false);
                        count++;
                    }
                }
                MessageBox.Show("You have " + count + " contacts with last names that contain " + findLastName + ".");
            }
            catch (System.Exception ex)
            {

            }
        }

        /// <summary>
        /// Opens the first contact whose first and last names both match exactly, or shows a
        /// not-found message. The folder lookup runs before the try block, so errors reaching the
        /// Contacts folder go to the caller.
        /// </summary>
        public void FindContactByNameAndLastName(Microsoft.Office.Interop.Outlook.Application outlookApp, string firstName, string lastName)
        {
            Microsoft.Office.Interop.Outlook.NameSpace mapiNamespace = null;
            Microsoft.Office.Interop.Outlook.Folder OutlookContactFolder;
            mapiNamespace = outlookApp.GetNamespace("MAPI");
            OutlookContactFolder = (Microsoft.Office.Interop.Outlook.Folder)mapiNamespace.GetDefaultFolder(OlDefaultFolders.olFolderContacts);
            Microsoft.Office.Interop.Outlook.Items items = OutlookContactFolder.Items;

            try
            {
                // Both values are quoted in the filter, so EscapeFilterValue doubles any single
                // quote; a last name of O'Brien becomes the literal 'O''Brien'.
                Microsoft.Office.Interop.Outlook.ContactItem oContact = items.Find(String.Format("[FirstName]='{0}' and [LastName]='{1}'", EscapeFilterValue(firstName), EscapeFilterValue(lastName)));
                if (oContact != null)
                {
                    oContact.Display(false);
                }
                else
                {
                    System.Windows.Forms.MessageBox.Show("The contact information was not found.");
                }
            }
            catch (System.Exception ex)
            {
            }

        }

        /// <summary>
        /// Creates, fills and saves a new contact, then optionally opens it. CreateItem runs
        /// outside the try block, so its errors reach the caller; failures while filling or saving
        /// show a fixed message.
        /// </summary>
        public void AddContact(Microsoft.Office.Interop.Outlook.Application outlookApp, bool display,
            string firstName, string lastName, string email1Address, string customerID, string mainPhoneNr,
            string mailingAddressStreet, string mailingAddressCity, string mailingAddressState, string mailingAddressCountry)
        {


            Microsoft.Office.Interop.Outlook.ContactItem oContact =
                outlookApp.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olContactItem);
            try
            {
                oContact.FirstName = firstName;
                oContact.LastName = lastName;
                oContact.Email1Address = email1Address;
                oContact.CustomerID = customerID;
                oContact.PrimaryTelephoneNumber = mainPhoneNr;
                oContact.MailingAddressStreet = mailingAddressStreet;
                oContact.MailingAddressCity = mailingAddressCity;
                oContact.MailingAddressState = mailingAddressState;
                oContact.MailingAddressCountry = mailingAddressCountry;

                // Save comes before Display, so the contact is stored even if the user then closes
                // the window without saving.
                oContact.Save();

                if (display)
                {
                    // Display(true) opens the contact modally, so this call does not return until
                    // the user closes the window.
                    oContact.Display(true);
                }

            }
            catch (System.Exception ex)
            {

                System.Windows.Forms.MessageBox.Show("The new contact was not saved.");
            }
        }


        /// <summary>
        /// Returns one text line per matching address slot, checking Email1, Email2 and Email3 of
        /// every contact for partialAddress. A contact that matches in two slots produces two
        /// lines. The match is case-sensitive, an empty partialAddress matches every non-null
        /// address, and no match returns an empty string. There is no try block, so errors reach
        /// the caller.
        /// </summary>
        public string SearchContactsContainEmail(Microsoft.Office.Interop.Outlook.Application outlookApp, string partialAddress)
        {
            string output = String.Empty;

            Microsoft.Office.Interop.Outlook.NameSpace mapiNamespace = outlookApp.GetNamespace("MAPI");
            Microsoft.Office.Interop.Outlook.Folder contactsFolder = (Microsoft.Office.Interop.Outlook.Folder)mapiNamespace.GetDefaultFolder(OlDefaultFolders.olFolderContacts);
            foreach (ContactItem olCon in contactsFolder.Items.OfType<ContactItem>())
            {
                if (olCon.Email1Address != null && olCon.Email1Address.Contains(partialAddress))
                {
                    output = output + " Contact: " + olCon.FirstName + " " + olCon.LastName + " Email Address is: " + olCon.Email1Address + ". \n";
                }
                if (olCon.Email2Address != null && olCon.Email2Address.Contains(partialAddress))
                {
                    output = output + " Contact: " + olCon.FirstName + " " + olCon.LastName + " Email Address is: " + olCon.Email2Address + ". \n";
                }
                if (olCon.Email3Address != null && olCon.Email3Address.Contains(partialAddress))
                {
                    output = output + " Contact: " + olCon.FirstName + " " + olCon.LastName + " Email Address is: " + olCon.Email3Address + ". \n";
                }
            }


            return output;
        }

        /// <summary>
        /// Looks for an exact address match in Email1Address, then Email2Address, then
        /// Email3Address, and returns the first contact found. Returns null when nothing matches or
        /// when any error occurs.
        /// </summary>
        public ContactItem SearchContactWithEmail(Microsoft.Office.Interop.Outlook.Application outlookApp, string eMailAddress)
        {
            ContactItem foundContact = null;
            try
            {
                Microsoft.Office.Interop.Outlook.NameSpace ns = outlookApp.GetNamespace("MAPI");
                Microsoft.Office.Interop.Outlook.Folder cFolder = (Microsoft.Office.Interop.Outlook.Folder)ns.GetDefaultFolder(OlDefaultFolders.olFolderContacts);
                foundContact = cFolder.Items.Find("[Email1Address] = '" + EscapeFilterValue(eMailAddress) + "'");
                if (foundContact == null)
                {
                    foundContact = cFolder.Items.Find("[Email2Address] = '" + EscapeFilterValue(eMailAddress) + "'");
                    if (foundContact == null)
                    {
                        foundContact = cFolder.Items.Find("[Email3Address] = '" + EscapeFilterValue(eMailAddress) + "'");
                    }
                }
            }
            catch (System.Exception ex)
            {

            }
            return foundContact;
        }

        /// <summary>
        /// Deletes the first contact whose last and first names both match exactly; when none
        /// matches nothing happens. Any exception ends the method with no message.
        /// </summary>
        public void DeleteContact(Microsoft.Office.Interop.Outlook.Application outlookApp, string lastName, string firstName)
        {
            try
            {
                Microsoft.Office.Interop.Outlook.NameSpace mapiNamespace = outlookApp.GetNamespace("MAPI");
                Microsoft.Office.Interop.Outlook.Folder cFolder = (Microsoft.Office.Interop.Outlook.Folder)mapiNamespace.GetDefaultFolder(OlDefaultFolders.olFolderContacts);

                ContactItem contact = cFolder.Items.Find(
                    String.Format("[LastName]='{0}' AND [FirstName]='{1}'", EscapeFilterValue(lastName), EscapeFilterValue(firstName)))
                    as ContactItem;
                if (contact != null)
                {
                    contact.Delete();
                }
            }
            catch (System.Exception ex)
            {

            }
        }

        /// <summary>
        /// Doubles single quotes so a value can sit inside a quoted Find filter; "O'Neil" becomes
        /// "O''Neil". A null value stays null, which String.Format and string concatenation both
        /// insert as empty text.
        /// </summary>
        private static string EscapeFilterValue(string value)
        {
            return value == null ? null : value.Replace("'", "''");
        }
        #endregion

        #region Create Meeting
        //Meeting Request Sample
        public void NewMeetingRequestFromEmail(Microsoft.Office.Interop.Outlook.Application outlookApp, OutlookItem olItem)
        {
            // Turns a mail into a new appointment that carries the mail's categories, body,
            // subject and attachments, with the sender and the mail's other recipients added as
            // attendees, and opens it unsaved. Null items and non-mail items are ignored, and
            // errors are shown in a message box.
            try
            {
                if (olItem == null) return;
                if (olItem.ItemType != Microsoft.Office.Interop.Outlook.OlItemType.olMailItem) return;

                // The new appointment is wrapped the same way as the source mail so that
                // CopyAttachments can take it as its target.
                OutlookItem mItem = new
                    OutlookItem(outlookApp.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olAppointmentItem));


                mItem.Categories = olItem.Categories;
                mItem.Body = olItem.Body;
                mItem.Subject = olItem.Subject;

                //Copy attachments
                CopyAttachments(olItem, ref mItem);

                //initially add sender to the recipient 
                //who got this email
                Microsoft.Office.Interop.Outlook.Recipient newRecipient =
                    mItem.Recipients.Add(olItem.SenderEmailAddress);
                //resolve the recipient. Use it for the main recipient of mItem
                newRecipient.Resolve();

                //copy from the incoming email to new item
                foreach (Microsoft.Office.Interop.Outlook.Recipient rr in olItem.Recipients)
                {
                    // Each of the mail's recipients is added through RecipientToParticipant, which
                    // skips the current user and chooses required or optional from the recipient's
                    // role in the mail.
                    RecipientToParticipant(outlookApp, rr, mItem.Recipients);
                }
                // The request is only displayed; nothing is saved or sent until the user acts in
                // the window.
                mItem.Display(false);
            }
            catch (System.Exception ex)
            {
                MessageBox.Show("The following error occurred: " + ex.Message);
            }
        }

        #endregion

        /// <summary>
        /// Adds recipient to participants as a meeting attendee unless its address equals the
        /// current user's, compared case-insensitively. To and originator recipients become
        /// required attendees, while CC and BCC recipients become optional. Any other recipient
        /// type keeps whatever type Add gave it. Each added participant is then resolved against
        /// the address book.
        /// </summary>
        private void RecipientToParticipant(Microsoft.Office.Interop.Outlook.Application outlookApp, Microsoft.Office.Interop.Outlook.Recipient recipient,
            Microsoft.Office.Interop.Outlook.Recipients participants)
        {
            //we don't want to add ourself as the attendee
            if (recipient.Address.ToLower() != outlookApp.Session.CurrentUser.Address.ToLower())
            {
                // The attendee is created from the address string alone, so the display name of
                // the original recipient is not carried over.
                Microsoft.Office.Interop.Outlook.Recipient participant = participants.Add(recipient.Address);

                //BCC and CC recipients go as optional attendees,
                //originator and "To" recipients as required attendees
                switch (recipient.Type)
                {
                    case (int)Microsoft.Office.Interop.Outlook.OlMailRecipientType.olBCC:
                        participant.Type = Convert.ToInt32(Microsoft.Office.Interop.Outlook.OlMeetingRecipientType.olOptional);
                        break;
                    case (int)Microsoft.Office.Interop.Outlook.OlMailRecipientType.olCC:
                        participant.Type = Convert.ToInt32(Microsoft.Office.Interop.Outlook.OlMeetingRecipientType.olOptional);
                        break;
                    case (int)Microsoft.Office.Interop.Outlook.OlMailRecipientType.olOriginator:
                        participant.Type = Convert.ToInt32(Microsoft.Office.Interop.Outlook.OlMeetingRecipientType.olRequired);
                        break;
                    case (int)Microsoft.Office.Interop.Outlook.OlMailRecipientType.olTo:
                        participant.Type = Convert.ToInt32(Microsoft.Office.Interop.Outlook.OlMeetingRecipientType.olRequired);
                        break;

                }
                //resolve the recipient
                participant.Resolve();
            }
        }

    }
}
