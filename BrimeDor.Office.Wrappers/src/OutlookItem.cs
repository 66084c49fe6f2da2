/*
 * Wraps one Outlook item of any kind in a single class by reaching every member through late
 * binding. The Get, Set and Call helpers look a member up by name on the item's runtime type with
 * Type.InvokeMember, so the same code reads mail, contacts, tasks and appointments. Every property
 * and method goes through one of these helpers and shares only _item. ItemType works out
 * CreateItem's kind from Class, and Reply wraps the item Outlook returns in a new wrapper.
 */
using System;
using System.Reflection;
using Microsoft.Office.Interop.Outlook;

namespace BrimeDor.Office
{
    /// <summary>
    /// One wrapper over any Outlook item (mail, contact, task, appointment, ...): the members all
    /// items share, read and written by name on the item itself.
    /// </summary>
    public class OutlookItem : IDisposable
    {
        /// <summary>
        /// Dispose sets this to null, and after that every member that reads it throws
        /// NullReferenceException.
        /// </summary>
        private object _item;

        public OutlookItem(object item)
        {
            _item = item;
        }

        /// <summary>The wrapped item.</summary>
        public object InnerObject
        {
            get { return _item; }
        }

        private object Get(string name)
        {
            // On a COM object this resolves the name through IDispatch, so a member the item
            // doesn't have fails only when it is called, not at compile time.
            return _item.GetType().InvokeMember(name, BindingFlags.GetProperty, null, _item, null);
        }

        private void Set(string name, object value)
        {
            // The new value is passed as the single argument of the property setter.
            _item.GetType().InvokeMember(name, BindingFlags.SetProperty, null, _item, new[] { value });
        }

        private object Call(string name, params object[] args)
        {
            return _item.GetType().InvokeMember(name, BindingFlags.InvokeMethod, null, _item, args);
        }

        public OlObjectClass Class
        {
            get { return (OlObjectClass)Get("Class"); }
        }

        /// <summary>The kind of item, as CreateItem names it.</summary>
        public OlItemType ItemType
        {
            get
            {
                // Only appointments, contacts and tasks are mapped, and every other class falls to
                // olMailItem; a note, for example, reports olMailItem.
                switch (Class)
                {
                    case OlObjectClass.olAppointment: return OlItemType.olAppointmentItem;
                    case OlObjectClass.olContact: return OlItemType.olContactItem;
                    case OlObjectClass.olTask: return OlItemType.olTaskItem;
                    default: return OlItemType.olMailItem;
                }
            }
        }

        public Attachments Attachments
        {
            get { return (Attachments)Get("Attachments"); }
        }

        public Recipients Recipients
        {
            get { return (Recipients)Get("Recipients"); }
        }

        public Inspector GetInspector
        {
            get { return (Inspector)Get("GetInspector"); }
        }

        /// <summary>The body format's name, such as "olFormatHTML".</summary>
        public string BodyFormat
        {
            // ToString is called on whatever value comes back, so a null result throws
            // NullReferenceException.
            get { return Get("BodyFormat").ToString(); }
        }

        public string HTMLBody
        {
            get { return (string)Get("HTMLBody"); }
            set { Set("HTMLBody", value); }
        }

        public string Body
        {
            get { return (string)Get("Body"); }
            set { Set("Body", value); }
        }

        public string Subject
        {
            get { return (string)Get("Subject"); }
            set { Set("Subject", value); }
        }

        public string Categories
        {
            get { return (string)Get("Categories"); }
            set { Set("Categories", value); }
        }

        public string SenderEmailAddress
        {
            get { return (string)Get("SenderEmailAddress"); }
        }

        /// <summary>A reply to the item, itself wrapped.</summary>
        public object Reply()
        {
            // The return type is object, but the result is always an OutlookItem, so callers cast
            // to it.
            return new OutlookItem(Call("Reply"));
        }

        public void Display(bool modal)
        {
            Call("Display", modal);
        }

        public void Save()
        {
            Call("Save");
        }

        /// <summary>Lets go of the item.</summary>
        public void Dispose()
        {
            _item = null;
        }
    }
}
