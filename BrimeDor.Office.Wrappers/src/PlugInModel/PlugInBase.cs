/*
 * Base user control for plug-ins, which the host fills with an Office wrapper, plug-in info,
 * caption and call parameters. Start stores the parameters, runs the OnStart hook and only marks
 * the plug-in as started after the hook returns. Close, Rebuild and BeforeNavigateTo only forward
 * to virtual hooks that derived plug-ins override. NavigateTo raises EventNavigateTo so the
 * container, not the plug-in, performs the navigation. The container size is read lazily from the
 * parent control when it is not set.
 */
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using System.Reflection;
using EXO = Microsoft.Office.Interop.Excel;
using OFF = Microsoft.Office.Core;
using BrimeDor.Office;
using System.Collections;

namespace BrimeDor.Office.PlugInModel
{
    /// <summary>
    /// Basisplugin voor GALNENIX.Office. Elke plugin in GALNENIX.Office moet overerven van deze klasse.
    /// </summary>
    [ToolboxItem(false)]
    public partial class PlugInBase : UserControl, IPlugIn, IPlugInContainer
    {
        #region Private members

        private PlugInInfo _plugInInfo;
        private SortedList _params;
        private bool _allowNavigation;
        private OfficeWrapper _officeWrapper;
        private string _caption;
        private int _captionID;
        private bool _started;
        private int _containerWidth;
        private int _containerHeight;
        private object _missing;
        #endregion

        #region PlugInBase Event bindings

        public event DelegateNavigateTo EventNavigateTo;
        
        #endregion

        protected PlugInBase()
        {
            InitializeComponent();
            _started = false;
            _missing = System.Reflection.Missing.Value;
        }



        #region IPlugIn Members

        //OfficeWrapper
        public OfficeWrapper OfficeWrapper
        {
            get
            {
                return _officeWrapper;
            }
            set
            {
                _officeWrapper = value;
            }
        }

        public int ContainerWidth
        {
            get
            {
                // Zero means "not set": the first read that has a parent caches the parent's
                // width. Later parent resizes are not picked up unless the setter puts 0 back.
                // Without a parent it returns 0 and tries again on the next read.
                if (_containerWidth == 0 && Parent != null)
                {
                    _containerWidth = this.Parent.Width;
                }

                return _containerWidth;
            }
            set { _containerWidth = value; }
        }

        public int ContainerHeight
        {
            get
            {
                if( _containerHeight == 0 && Parent != null )
                {
                    // The parent height less 60 is cached, so a parent 500 high gives 460.
                    _containerHeight = this.Parent.Height - 60;
                }

                return _containerHeight;
            }
            set { _containerHeight = value; }
        }

        public PlugInInfo PlugInInfo
        {
            get
            {
                return _plugInInfo;
            }
            set
            {
                _plugInInfo = value;
            }
        }

        public bool Started
        {
            get
            {
                return _started;
            }
        }

        public SortedList CallParameters
        {
            get
            {
                return _params;
            }
            set
            {
                _params = value;
            }
        }

        public bool AllowNavigation
        {
            get
            {
                return _allowNavigation;
            }
            // Only derived classes may change this. BeforeNavigateTo resets it to true before
            // calling its hook, so the hook can set it to false to refuse navigation.
            protected set
            {
                _allowNavigation = value;
            }
        }

        public string Caption
        {
            get
            {
                return _caption;
            }
            set
            {
                _caption = value;
            }
        }

        public int CaptionId
        {
            get
            {
                return _captionID;
            }
            set
            {
                _captionID = value;
            }
        }

        public void Start( SortedList paramList )
        {
            _params = new SortedList();
            // The fresh list is replaced by paramList itself, so the parameterless Start leaves
            // CallParameters null.
            _params = paramList;
            // Started reads false while OnStart runs. It stays false if OnStart throws.
            _started = false;
            OnStart();
            _started = true;
        }

        public void Start()
        {
            Start(null);
        }

        public void Close()
        {
            OnClose();
        }

        public void Rebuild()
        {
            OnRebuild();
        }

        public void BeforeNavigateTo()
        {
            // Navigation is allowed by default, and only an override of OnBeforeNavigateTo can
            // deny it.
            _allowNavigation = true;

            OnBeforeNavigateTo();
        }
        #endregion

        #region Overridables

        protected virtual void OnStart()
        {            
        }
        
        protected virtual void OnClose()
        {
        }

        protected virtual void OnRebuild()
        {
        }

        protected virtual void OnBeforeNavigateTo()
        {
        }

        #endregion

        #region IPlugInContainer Members

        public void NavigateTo( string assemblyPlugInLongName, SortedList paramList )
        {
 	        // With no subscriber the navigation request is dropped without any error.
 	        if(EventNavigateTo != null)
            {
                EventNavigateTo(assemblyPlugInLongName, paramList);
            }
        }

        #endregion
    }
}
