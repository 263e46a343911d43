/*
 * Wraps one ActiveX editing control in a Windows Forms AxHost so .NET code can set its properties,
 * call its methods and receive its events. Every property and method first checks the ocx field
 * and throws InvalidActiveXStateException while the COM object is not attached; otherwise it
 * forwards the call unchanged. AttachInterfaces fills ocx from GetOcx, and CreateSink then
 * connects an AxHTMLedEventMulticaster to the control's __HTMLed event interface. DetachSink
 * releases that connection through the stored cookie. Incoming events reach .NET subscribers
 * through the internal RaiseOn methods, which read the private handler fields that the custom
 * event accessors maintain.
 */
namespace AxlorbeVia
{
    using System;
    using System.ComponentModel;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    using System.Windows.Forms;
    using System.Reflection;
    using lorbeVia;

    /// <summary>
    /// DefaultEvent names the Error event declared below, so a designer double-click generates an
    /// Error handler; DesignTimeVisible keeps the control available to form designers; the Clsid
    /// value carries the same class identifier that the constructor hands to AxHost.
    /// </summary>
    [DefaultEvent("Error")]
    [AxHost.Clsid("{a037de1c-03e9-4bf9-826a-a6f7310b2846}")]
    [DesignTimeVisible(true)]
    public class AxHTMLed : AxHost
    {
        /// <summary>
        /// Typed view of the live COM object, null until AttachInterfaces succeeds; every member
        /// below tests it before use, so it is the single gate between the wrapper and the control.
        /// </summary>
        private _HTMLed ocx;
        /// <summary>
        /// Event sink object passed to the connection point in CreateSink; it is constructed with
        /// this wrapper, which gives it a way back to the internal RaiseOn methods.
        /// </summary>
        private AxHTMLedEventMulticaster eventMulticaster;
        /// <summary>
        /// Connection handle returned when the sink is advised; DetachSink disconnects through it,
        /// and it stays null if CreateSink never got that far.
        /// </summary>
        private AxHost.ConnectionPointCookie cookie;

        /// <summary>
        /// The identifier is passed without braces; AxHost uses it to create the COM instance, so
        /// it must stay in step with the Clsid attribute above or the designer and the runtime
        /// would refer to different classes.
        /// </summary>
        public AxHTMLed() : base ("a037de1c-03e9-4bf9-826a-a6f7310b2846")
        {
        }

        /// <summary>
        /// Read-only and hidden from the property grid; DesignerSerializationVisibility.Hidden also
        /// keeps the designer from writing any value into generated initialisation code, as it does
        /// for every property in this class.
        /// </summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(1745028038)]
        public virtual clsDirectoryItem DirectoryItem
        {
            get
            {
                // This guard appears in every member: before AttachInterfaces has run, or when it
                // failed and left ocx null, the call fails with InvalidActiveXStateException
                // naming the member and whether it was a get, set or method call, instead of a
                // NullReferenceException.
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("DirectoryItem", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // The returned object is whatever the control hands back; the wrapper keeps no
                // copy, so each read goes back to the COM object.
                return this.ocx.DirectoryItem;
            }
        }

        /// <summary>
        /// Bindable with the default setting lets data-binding designers offer this property, yet
        /// it stays out of generated code like the rest, so any document content has to be assigned
        /// at run time once the control exists.
        /// </summary>
        [Bindable(BindableSupport.Default), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(1745028037)]
        public virtual string DocumentHTML
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("DocumentHTML", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.DocumentHTML;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("DocumentHTML", AxHost.ActiveXInvokeKind.PropertySet);
                }
                // The string goes to the control as is, with no check for null or empty text; how
                // the control treats such input is up to the control itself.
                this.ocx.DocumentHTML = value;
            }
        }

        /// <summary>
        /// ComAliasName records that the COM signature carries this value as a 32-bit integer, so
        /// it is exposed as int rather than IntPtr; it is read-only and hidden from the property
        /// grid.
        /// </summary>
        [Browsable(false), ComAliasName("System.Int32"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745028036)]
        public virtual int hwnd
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("hwnd", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.hwnd;
            }
        }

        /// <summary>
        /// The FTP settings below are plain forwarding properties; none is serialized by the
        /// designer, so they must be set in code after the control has been created or the guard
        /// throws.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745028035)]
        public virtual string FTPHost
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("FTPHost", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.FTPHost;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("FTPHost", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.FTPHost = value;
            }
        }

        [DispId(1745028034), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string FTPUser
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("FTPUser", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.FTPUser;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("FTPUser", AxHost.ActiveXInvokeKind.PropertySet);
                }
                // The user name is passed straight through; this wrapper keeps no field of its own
                // for any connection setting.
                this.ocx.FTPUser = value;
            }
        }

        /// <summary>
        /// Like the other FTP settings, the value lives only inside the COM object; reading it back
        /// calls the control again rather than a cached .NET field.
        /// </summary>
        [DispId(1745028033), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string FTPPassword
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("FTPPassword", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.FTPPassword;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("FTPPassword", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.FTPPassword = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745028032)]
        public virtual string FTPInitDir
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("FTPInitDir", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.FTPInitDir;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("FTPInitDir", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.FTPInitDir = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745028031)]
        public virtual string FTPSaveToURL
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("FTPSaveToURL", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.FTPSaveToURL;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("FTPSaveToURL", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.FTPSaveToURL = value;
            }
        }

        /// <summary>
        /// Boolean flag passed through as is; whether it takes effect on a transfer already under
        /// way is decided by the control, not here.
        /// </summary>
        [DispId(1745028030), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool FTPPassive
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("FTPPassive", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.FTPPassive;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("FTPPassive", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.FTPPassive = value;
            }
        }

        /// <summary>
        /// Settable and readable like the other string properties; the wrapper does no URL parsing
        /// or validation.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745028029)]
        public virtual string BaseURL
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("BaseURL", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.BaseURL;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("BaseURL", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.BaseURL = value;
            }
        }

        /// <summary>
        /// This and the following show flags are independent booleans forwarded to the control;
        /// setting one before the control is attached throws rather than being remembered for
        /// later.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745028028)]
        public virtual bool showFormToolbar
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("showFormToolbar", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.showFormToolbar;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("showFormToolbar", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.showFormToolbar = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745028027)]
        public virtual bool showFormattingToolbar1
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("showFormattingToolbar1", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.showFormattingToolbar1;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("showFormattingToolbar1", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.showFormattingToolbar1 = value;
            }
        }

        [DispId(1745028026), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool showFormattingToolbar2
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("showFormattingToolbar2", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.showFormattingToolbar2;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("showFormattingToolbar2", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.showFormattingToolbar2 = value;
            }
        }

        /// <summary>
        /// Style text is exchanged as a single string; no CSS parsing happens in the wrapper.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745028025)]
        public virtual string CSSText
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("CSSText", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.CSSText;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("CSSText", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.CSSText = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745028024)]
        public virtual bool showCSSDropDown
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("showCSSDropDown", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.showCSSDropDown;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("showCSSDropDown", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.showCSSDropDown = value;
            }
        }

        /// <summary>
        /// Exposed for both get and set with the same guard; the wrapper attaches no meaning to the
        /// flag beyond forwarding it.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745028023)]
        public virtual bool isAccessContained
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("isAccessContained", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.isAccessContained;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("isAccessContained", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.isAccessContained = value;
            }
        }

        [DispId(1745028022), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool showDocumentBackgroundImage
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("showDocumentBackgroundImage", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.showDocumentBackgroundImage;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("showDocumentBackgroundImage", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.showDocumentBackgroundImage = value;
            }
        }

        /// <summary>
        /// Hidden from the property grid yet still writable; a set is forwarded like any other, so
        /// the wrapper itself does not stop callers from changing this flag directly.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false), DispId(1745028021)]
        public virtual bool FTPActionInProgress
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("FTPActionInProgress", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.FTPActionInProgress;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("FTPActionInProgress", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.FTPActionInProgress = value;
            }
        }

        /// <summary>
        /// Simple boolean pass-through; when ocx is null even a read throws, so code that checks
        /// this flag during form construction must wait until the control is attached.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745028020)]
        public virtual bool EditorEnabled
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("EditorEnabled", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.EditorEnabled;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("EditorEnabled", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.EditorEnabled = value;
            }
        }

        [DispId(1745028019), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool CSShttp
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("CSShttp", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.CSShttp;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("CSShttp", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.CSShttp = value;
            }
        }

        /// <summary>
        /// EdBorderStyle is an enum from the imported lorbeVia namespace; the value travels
        /// unchanged, so an undefined enum value cast from an integer is forwarded as well.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745028018)]
        public virtual EdBorderStyle BorderStyle
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("BorderStyle", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.BorderStyle;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("BorderStyle", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.BorderStyle = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745028017)]
        public virtual bool showDOMToolbar
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("showDOMToolbar", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.showDOMToolbar;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("showDOMToolbar", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.showDOMToolbar = value;
            }
        }

        /// <summary>
        /// Uses the EdHighLightStyle enum from the same imported namespace; like BorderStyle it is
        /// forwarded without range checks.
        /// </summary>
        [DispId(1745028016), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual EdHighLightStyle SelectionBorderStyle
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("SelectionBorderStyle", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.SelectionBorderStyle;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("SelectionBorderStyle", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.SelectionBorderStyle = value;
            }
        }

        /// <summary>
        /// The colour is a string rather than System.Drawing.Color, so no conversion or validation
        /// happens on the .NET side; the control interprets the text.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745028015)]
        public virtual string SelectionBorderColor
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("SelectionBorderColor", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.SelectionBorderColor;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("SelectionBorderColor", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.SelectionBorderColor = value;
            }
        }

        /// <summary>
        /// The width is also a string, so a value such as a plain number or a number with a unit
        /// reaches the control exactly as written.
        /// </summary>
        [DispId(1745028014), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string SelectionBorderWidth
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("SelectionBorderWidth", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.SelectionBorderWidth;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("SelectionBorderWidth", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.SelectionBorderWidth = value;
            }
        }

        [DispId(1745028013), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool HighlightDOMSelection
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("HighlightDOMSelection", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.HighlightDOMSelection;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("HighlightDOMSelection", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.HighlightDOMSelection = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745028012)]
        public virtual bool HighlightDOMSelectionOnClick
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("HighlightDOMSelectionOnClick", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.HighlightDOMSelectionOnClick;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("HighlightDOMSelectionOnClick", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.HighlightDOMSelectionOnClick = value;
            }
        }

        /// <summary>
        /// Boolean pass-through; UploadAllImages and CountLocalImages further down are separate
        /// calls and are not triggered by setting this flag in the wrapper.
        /// </summary>
        [DispId(1745028011), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool UploadImages
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("UploadImages", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.UploadImages;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("UploadImages", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.UploadImages = value;
            }
        }

        [DispId(1745028010), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LocalizationFile
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("LocalizationFile", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.LocalizationFile;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("LocalizationFile", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.LocalizationFile = value;
            }
        }

        /// <summary>
        /// A single string whose format is defined by the control; the wrapper neither splits nor
        /// checks it.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745028009)]
        public virtual string HiddenButtons
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("HiddenButtons", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.HiddenButtons;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("HiddenButtons", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.HiddenButtons = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745028008)]
        public virtual string LocalImageStore
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("LocalImageStore", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.LocalImageStore;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("LocalImageStore", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.LocalImageStore = value;
            }
        }

        /// <summary>
        /// Hidden from the property grid but fully readable and writable; it is a separate property
        /// from DocumentHTML and allHTML, each forwarded to its own member of the control.
        /// </summary>
        [DispId(1745028007), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
        public virtual string DocumentText
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("DocumentText", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.DocumentText;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("DocumentText", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.DocumentText = value;
            }
        }

        [DispId(1745028006), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string DocumentTitle
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("DocumentTitle", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.DocumentTitle;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("DocumentTitle", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.DocumentTitle = value;
            }
        }

        [DispId(1745028005), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool ShowFTPDialog
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("ShowFTPDialog", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ShowFTPDialog;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("ShowFTPDialog", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.ShowFTPDialog = value;
            }
        }

        /// <summary>
        /// No range check here: a value such as 0 or 70000 is forwarded unchanged, and any
        /// rejection has to come from the control.
        /// </summary>
        [DispId(1745028004), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int FTPPort
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("FTPPort", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.FTPPort;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("FTPPort", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.FTPPort = value;
            }
        }

        /// <summary>
        /// ed_FTPTransferType is an enum from the imported namespace, passed through as is.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745028003)]
        public virtual ed_FTPTransferType FTPTransferType
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("FTPTransferType", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.FTPTransferType;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("FTPTransferType", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.FTPTransferType = value;
            }
        }

        [DispId(1745028002), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string FTPProxyServer
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("FTPProxyServer", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.FTPProxyServer;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("FTPProxyServer", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.FTPProxyServer = value;
            }
        }

        [DispId(1745028001), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string FTPProxyBypassList
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("FTPProxyBypassList", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.FTPProxyBypassList;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("FTPProxyBypassList", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.FTPProxyBypassList = value;
            }
        }

        /// <summary>
        /// Hidden from the grid and not serialized; both get and set go straight to the control's
        /// allHTML member.
        /// </summary>
        [DispId(1745028000), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
        public virtual string allHTML
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("allHTML", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.allHTML;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("allHTML", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.allHTML = value;
            }
        }

        /// <summary>
        /// Callers can both read and reset this flag; assigning false simply forwards false to the
        /// control, the wrapper tracks no edit state of its own.
        /// </summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027999)]
        public virtual bool IsDirty
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("IsDirty", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.IsDirty;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("IsDirty", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.IsDirty = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027998)]
        public virtual bool relativeURLs
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("relativeURLs", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.relativeURLs;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("relativeURLs", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.relativeURLs = value;
            }
        }

        /// <summary>
        /// Same guard-and-forward pattern as the others; it reads or writes the control's
        /// useEnterAsBR setting directly.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745028179)]
        public virtual bool useEnterAsBR
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("useEnterAsBR", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.useEnterAsBR;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("useEnterAsBR", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.useEnterAsBR = value;
            }
        }

        /// <summary>
        /// Custom accessors store subscribers in the private errorHandler field instead of a
        /// compiler-generated one, so RaiseOnError can invoke them directly when the control
        /// reports the event.
        /// </summary>
        public event __HTMLed_ErrorEventHandler Error
        {
            // Synchronized locks on this instance, so concurrent add and remove calls on any of
            // these events cannot lose an update to the shared handler field.
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                // Delegate.Combine builds a new delegate each time: with no prior subscriber,
                // Combine(null, h1) returns h1 itself; adding h2 then yields a list that calls h1
                // and then h2.
                this.errorHandler = (__HTMLed_ErrorEventHandler) Delegate.Combine(this.errorHandler, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                // Delegate.Remove takes out the last matching entry: removing h1 from [h1, h2]
                // leaves h2, and removing h2 then leaves null, which the RaiseOn methods treat as
                // no subscribers.
                this.errorHandler = (__HTMLed_ErrorEventHandler) Delegate.Remove(this.errorHandler, value);
            }
        }

        /// <summary>
        /// Same accessor pattern as Error, backed by ftpSuccessHandler; the argument type is the
        /// __HTMLed_FTPSuccessEvent class declared alongside these delegates.
        /// </summary>
        public event __HTMLed_FTPSuccessEventHandler FTPSuccess
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.ftpSuccessHandler = (__HTMLed_FTPSuccessEventHandler) Delegate.Combine(this.ftpSuccessHandler, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.ftpSuccessHandler = (__HTMLed_FTPSuccessEventHandler) Delegate.Remove(this.ftpSuccessHandler, value);
            }
        }

        /// <summary>
        /// Backed by ftpErrorHandler; this is a separate event from Error, and each has its own
        /// field and RaiseOn method.
        /// </summary>
        public event __HTMLed_FTPErrorEventHandler FTPError
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.ftpErrorHandler = (__HTMLed_FTPErrorEventHandler) Delegate.Combine(this.ftpErrorHandler, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.ftpErrorHandler = (__HTMLed_FTPErrorEventHandler) Delegate.Remove(this.ftpErrorHandler, value);
            }
        }

        /// <summary>
        /// Backed by asciiKeyPressHandler and raised through RaiseOnASCIIKeyPress with its own
        /// event-argument class.
        /// </summary>
        public event __HTMLed_ASCIIKeyPressEventHandler ASCIIKeyPress
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.asciiKeyPressHandler = (__HTMLed_ASCIIKeyPressEventHandler) Delegate.Combine(this.asciiKeyPressHandler, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.asciiKeyPressHandler = (__HTMLed_ASCIIKeyPressEventHandler) Delegate.Remove(this.asciiKeyPressHandler, value);
            }
        }

        /// <summary>
        /// Backed by ftpTransferProgressHandler; the progress values travel in the
        /// __HTMLed_FTPTransferProgressEvent argument object.
        /// </summary>
        public event __HTMLed_FTPTransferProgressEventHandler FTPTransferProgress
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.ftpTransferProgressHandler = (__HTMLed_FTPTransferProgressEventHandler) Delegate.Combine(this.ftpTransferProgressHandler, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.ftpTransferProgressHandler = (__HTMLed_FTPTransferProgressEventHandler) Delegate.Remove(this.ftpTransferProgressHandler, value);
            }
        }

        /// <summary>
        /// Backed by spellCheckCompleteHandler and fired only through RaiseOnSpellCheckComplete.
        /// </summary>
        public event __HTMLed_SpellCheckCompleteEventHandler SpellCheckComplete
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.spellCheckCompleteHandler = (__HTMLed_SpellCheckCompleteEventHandler) Delegate.Combine(this.spellCheckCompleteHandler, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.spellCheckCompleteHandler = (__HTMLed_SpellCheckCompleteEventHandler) Delegate.Remove(this.spellCheckCompleteHandler, value);
            }
        }

        /// <summary>
        /// Backed by toolButtonClickHandler; details of which button was used travel in the
        /// event-argument object.
        /// </summary>
        public event __HTMLed_ToolButtonClickEventHandler ToolButtonClick
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.toolButtonClickHandler = (__HTMLed_ToolButtonClickEventHandler) Delegate.Combine(this.toolButtonClickHandler, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.toolButtonClickHandler = (__HTMLed_ToolButtonClickEventHandler) Delegate.Remove(this.toolButtonClickHandler, value);
            }
        }

        /// <summary>
        /// Unlike the events above, this one uses the standard EventHandler type, so the event
        /// carries no control-specific data beyond EventArgs.
        /// </summary>
        public event EventHandler BeginImageUpload
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.beginImageUploadHandler = (EventHandler) Delegate.Combine(this.beginImageUploadHandler, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.beginImageUploadHandler = (EventHandler) Delegate.Remove(this.beginImageUploadHandler, value);
            }
        }

        /// <summary>
        /// Also a plain EventHandler, paired with BeginImageUpload and backed by its own field.
        /// </summary>
        public event EventHandler EndImageUpload
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.endImageUploadHandler = (EventHandler) Delegate.Combine(this.endImageUploadHandler, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.endImageUploadHandler = (EventHandler) Delegate.Remove(this.endImageUploadHandler, value);
            }
        }

        /// <summary>
        /// Handler fields written only by the event accessors above and read by the RaiseOn
        /// methods; a null field means nobody is subscribed.
        /// </summary>
        private __HTMLed_ErrorEventHandler errorHandler;
        private __HTMLed_FTPSuccessEventHandler ftpSuccessHandler;
        private __HTMLed_FTPErrorEventHandler ftpErrorHandler;
        private __HTMLed_ASCIIKeyPressEventHandler asciiKeyPressHandler;
        private __HTMLed_FTPTransferProgressEventHandler ftpTransferProgressHandler;
        private __HTMLed_SpellCheckCompleteEventHandler spellCheckCompleteHandler;
        private __HTMLed_ToolButtonClickEventHandler toolButtonClickHandler;
        /// <summary>
        /// The two image-upload fields share the EventHandler type but are distinct, so subscribing
        /// to one never triggers the other.
        /// </summary>
        private EventHandler beginImageUploadHandler;
        private EventHandler endImageUploadHandler;

        /// <summary>
        /// Returns the count computed by the control; the wrapper adds no caching, so every call
        /// queries the COM object again.
        /// </summary>
        public virtual int CountLocalImages()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("CountLocalImages", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.CountLocalImages();
        }

        /// <summary>
        /// Direct pass-through returning the control's answer; the wrapper does not track which
        /// view is active.
        /// </summary>
        public virtual bool InCodeView()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("InCodeView", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.InCodeView();
        }

        /// <summary>
        /// Overload with no arguments for a COM method whose argument is optional; it goes through
        /// reflection because the typed interface method needs a ref bool.
        /// </summary>
        public virtual object GetCurrentSelection()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("GetCurrentSelection", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // Missing.Value in the argument slot tells COM interop that the optional argument was
            // left out, so the control applies its own default.
            object[] args = new object[] { System.Reflection.Missing.Value };
            // The method is looked up by name on the _HTMLed interface type; any exception the
            // control raises arrives wrapped in TargetInvocationException, unlike the direct-call
            // overload below.
            return typeof(_HTMLed).GetMethod("GetCurrentSelection").Invoke(this.ocx, args);
        }

        /// <summary>
        /// Because the flag is passed by ref, the caller's variable receives whatever value the
        /// control writes back into it.
        /// </summary>
        public virtual object GetCurrentSelection(ref bool hTMLText)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("GetCurrentSelection", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetCurrentSelection(ref hTMLText);
        }

        /// <summary>
        /// Both paths are ref arguments, so the caller must pass variables, and any value the
        /// control writes into them ends up in those variables; the bool result is the control's
        /// own success flag.
        /// </summary>
        public virtual bool PutFileFTP(ref string localFile, ref string remoteFile)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("PutFileFTP", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.PutFileFTP(ref localFile, ref remoteFile);
        }

        /// <summary>
        /// Returns the control's bool directly; a failing HRESULT from the COM call surfaces as an
        /// exception instead of false.
        /// </summary>
        public virtual bool DeleteFileFTP(ref string remoteFile)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("DeleteFileFTP", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.DeleteFileFTP(ref remoteFile);
        }

        /// <summary>
        /// Same ref and return contract as PutFileFTP, forwarding to the control's GetFileFTP.
        /// </summary>
        public virtual bool GetFileFTP(ref string localFile, ref string remoteFile)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("GetFileFTP", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetFileFTP(ref localFile, ref remoteFile);
        }

        /// <summary>
        /// No-argument overload that leaves both optional COM arguments out.
        /// </summary>
        public virtual clsDirectoryList ListFilesFTP()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("ListFilesFTP", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // Two Missing.Value entries mean both the directory and the filter are omitted, so the
            // control's defaults apply.
            object[] args = new object[] { System.Reflection.Missing.Value, System.Reflection.Missing.Value };
            // The reflective call returns object, which is cast to clsDirectoryList; a null result
            // stays null after the cast.
            return (clsDirectoryList) typeof(_HTMLed).GetMethod("ListFilesFTP").Invoke(this.ocx, args);
        }

        /// <summary>
        /// Direct typed call; remoteDirectory and filter are ref, so the caller's variables may be
        /// changed by the control.
        /// </summary>
        public virtual clsDirectoryList ListFilesFTP(ref string remoteDirectory, ref string filter)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("ListFilesFTP", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.ListFilesFTP(ref remoteDirectory, ref filter);
        }

        /// <summary>
        /// Omits the optional image path by passing Missing.Value, letting the control pick its
        /// default behaviour for a missing path.
        /// </summary>
        public virtual void Insert_Image_NoFTP()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("Insert_Image_NoFTP", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            object[] args = new object[] { System.Reflection.Missing.Value };
            typeof(_HTMLed).GetMethod("Insert_Image_NoFTP").Invoke(this.ocx, args);
        }

        /// <summary>
        /// The path is typed object so that it matches the optional COM argument; any value,
        /// including Missing.Value, is passed on unchanged.
        /// </summary>
        public virtual void Insert_Image_NoFTP(ref object localImagePath)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("Insert_Image_NoFTP", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.Insert_Image_NoFTP(ref localImagePath);
        }

        /// <summary>
        /// Returns the integer result computed by the control after the upload call completes.
        /// </summary>
        public virtual int UploadAllImages()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("UploadAllImages", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.UploadAllImages();
        }

        /// <summary>
        /// The key string is passed by ref straight to the control; the wrapper keeps no copy of
        /// it.
        /// </summary>
        public virtual void setLicenceKey(ref string licKey)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("setLicenceKey", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.setLicenceKey(ref licKey);
        }

        /// <summary>
        /// Both the HTML text and the ed_InsertType position are ref arguments, so callers must
        /// supply variables even for enum values.
        /// </summary>
        public virtual void InsertAtCursor(ref string hTMLText, ref ed_InsertType insertWhere)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("InsertAtCursor", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.InsertAtCursor(ref hTMLText, ref insertWhere);
        }

        /// <summary>
        /// Starts the control's spell check; the wrapper neither waits for nor inspects any result.
        /// </summary>
        public virtual void SpellCheck()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("SpellCheck", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.SpellCheck();
        }

        /// <summary>
        /// Start position and length are ref ints forwarded without range checks, so values such as
        /// a negative start reach the control unchanged; the returned string comes from the
        /// control.
        /// </summary>
        public virtual string selectText(ref int selStartPos, ref int selLength)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("selectText", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.selectText(ref selStartPos, ref selLength);
        }

        /// <summary>
        /// Opening and closing tag strings are forwarded as given; the wrapper does not check that
        /// they match each other.
        /// </summary>
        public virtual void FormatSelection(ref string openingTag, ref string closingTag)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("FormatSelection", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.FormatSelection(ref openingTag, ref closingTag);
        }

        /// <summary>
        /// Single forwarding call guarded like the rest; the wrapper keeps no document copy of its
        /// own to restore.
        /// </summary>
        public virtual void RevertToOriginal()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("RevertToOriginal", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.RevertToOriginal();
        }

        /// <summary>
        /// Omits both optional arguments, URL and whole-document flag, through reflection.
        /// </summary>
        public virtual void Open_document()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("Open_document", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // Two Missing.Value entries stand for the omitted URL and flag; control errors come
            // back wrapped in TargetInvocationException.
            object[] args = new object[] { System.Reflection.Missing.Value, System.Reflection.Missing.Value };
            typeof(_HTMLed).GetMethod("Open_document").Invoke(this.ocx, args);
        }

        /// <summary>
        /// Direct overload; strURL is object to match the optional COM argument, and both values
        /// are passed by ref.
        /// </summary>
        public virtual void Open_document(ref object strURL, ref bool openEntireDoc)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("Open_document", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.Open_document(ref strURL, ref openEntireDoc);
        }

        /// <summary>
        /// Reflective overload that omits the file name and whole-document flag, mirroring
        /// Open_document.
        /// </summary>
        public virtual void Save_document()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("Save_document", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            object[] args = new object[] { System.Reflection.Missing.Value, System.Reflection.Missing.Value };
            typeof(_HTMLed).GetMethod("Save_document").Invoke(this.ocx, args);
        }

        /// <summary>
        /// Direct overload with the file name as object and the flag as bool, both by ref,
        /// forwarded unchanged.
        /// </summary>
        public virtual void Save_document(ref object strFilename, ref bool bEntireDocument)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("Save_document", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.Save_document(ref strFilename, ref bEntireDocument);
        }

        /// <summary>
        /// Parameterless forwarding call; any failure reported by the control propagates to the
        /// caller as an exception.
        /// </summary>
        public virtual void Print_document()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("Print_document", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.Print_document();
        }

        /// <summary>
        /// Cut, copy and paste below are three separate parameterless forwards, each with its own
        /// guard and method name in the exception.
        /// </summary>
        public virtual void cut_document()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("cut_document", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.cut_document();
        }

        public virtual void copy_document()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("copy_document", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.copy_document();
        }

        public virtual void paste_document()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("paste_document", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.paste_document();
        }

        /// <summary>
        /// Bold, italic and underline follow the same guard-and-forward pattern; the wrapper keeps
        /// no formatting state.
        /// </summary>
        public virtual void bold_document()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("bold_document", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.bold_document();
        }

        public virtual void italic_document()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("italic_document", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.italic_document();
        }

        public virtual void underline_document()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("underline_document", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.underline_document();
        }

        /// <summary>
        /// Undo and redo forward to the control; the undo history lives entirely inside the COM
        /// object.
        /// </summary>
        public virtual void undo_document()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("undo_document", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.undo_document();
        }

        public virtual void redo_document()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("redo_document", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.redo_document();
        }

        /// <summary>
        /// The three justify methods are independent forwards; their differing capitalisation is
        /// kept as the control exposes it.
        /// </summary>
        public virtual void Left_Justify()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("Left_Justify", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.Left_Justify();
        }

        public virtual void Center_justify()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("Center_justify", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.Center_justify();
        }

        public virtual void Right_justify()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("Right_justify", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.Right_justify();
        }

        /// <summary>
        /// Overload that omits the optional image path through reflection, as Insert_Image_NoFTP
        /// does.
        /// </summary>
        public virtual void Insert_Image()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("Insert_Image", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // A single Missing.Value fills the one optional argument slot.
            object[] args = new object[] { System.Reflection.Missing.Value };
            typeof(_HTMLed).GetMethod("Insert_Image").Invoke(this.ocx, args);
        }

        /// <summary>
        /// Typed overload taking the path as object by ref and forwarding it directly.
        /// </summary>
        public virtual void Insert_Image(ref object localImagePath)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("Insert_Image", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.Insert_Image(ref localImagePath);
        }

        /// <summary>
        /// Reflective overload that leaves out the optional image URL.
        /// </summary>
        public virtual void insertImageFromURL()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("insertImageFromURL", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            object[] args = new object[] { System.Reflection.Missing.Value };
            typeof(_HTMLed).GetMethod("insertImageFromURL").Invoke(this.ocx, args);
        }

        /// <summary>
        /// Direct overload; the URL string is passed by ref without validation.
        /// </summary>
        public virtual void insertImageFromURL(ref string imageURL)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("insertImageFromURL", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.insertImageFromURL(ref imageURL);
        }

        /// <summary>
        /// Parameterless forwards to the control, guarded like every other method.
        /// </summary>
        public virtual void insert_HR()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("insert_HR", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.insert_HR();
        }

        public virtual void insert_Link()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("insert_Link", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.insert_Link();
        }

        /// <summary>
        /// Numbered and unnumbered list calls are separate forwards with no shared state in the
        /// wrapper.
        /// </summary>
        public virtual void numbered_list()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("numbered_list", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.numbered_list();
        }

        public virtual void unnumbered_list()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("unnumbered_list", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.unnumbered_list();
        }

        /// <summary>
        /// Parameterless forward; the wrapper supplies no font information of its own.
        /// </summary>
        public virtual void change_Font()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("change_Font", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.change_Font();
        }

        /// <summary>
        /// Forwards to the control; InCodeView above reads the related state back from the control
        /// rather than from any wrapper field.
        /// </summary>
        public virtual void show_Code()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("show_Code", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.show_Code();
        }

        /// <summary>
        /// The flag is passed by ref, and the bool result is returned exactly as the control
        /// produced it.
        /// </summary>
        public virtual bool sendCR(ref bool bBR)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("sendCR", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.sendCR(ref bBR);
        }

        /// <summary>
        /// Forwards the control's CleanUp call; it does not clear ocx, the cookie or any handler
        /// field in this wrapper.
        /// </summary>
        public virtual void CleanUp()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("CleanUp", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.CleanUp();
        }

        /// <summary>
        /// Called by AxHost to hook up events; it needs ocx from AttachInterfaces, and any
        /// exception while building the connection is discarded, leaving the events unconnected
        /// with no error shown to the caller.
        /// </summary>
        protected override void CreateSink()
        {
            try
            {
                // The sink is created first and given this wrapper, so event calls from the
                // control can be routed back to the RaiseOn methods.
                this.eventMulticaster = new AxHTMLedEventMulticaster(this);
                // Advises the sink on the connection point for the __HTMLed event interface of
                // ocx; the returned cookie is what DetachSink later disconnects.
                this.cookie = new AxHost.ConnectionPointCookie(this.ocx, this.eventMulticaster, typeof(__HTMLed));
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Called by AxHost when tearing down the event connection; any exception is discarded,
        /// including the one raised when cookie is still null because CreateSink failed.
        /// </summary>
        protected override void DetachSink()
        {
            try
            {
                // Disconnect unadvises the sink so the control stops calling into this wrapper.
                this.cookie.Disconnect();
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Called by AxHost once the underlying object exists; it is the only place in this class
        /// that assigns ocx.
        /// </summary>
        protected override void AttachInterfaces()
        {
            try
            {
                // The cast to _HTMLed fails if the object does not implement that interface; the
                // exception is discarded and ocx stays null, so every later member call throws
                // InvalidActiveXStateException.
                this.ocx = (_HTMLed) this.GetOcx();
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Internal entry point for forwarding the control's Error event; the sender and argument
        /// objects are passed on unchanged.
        /// </summary>
        internal void RaiseOnError(object sender, __HTMLed_ErrorEvent e)
        {
            // With no subscribers the field is null, so the event is dropped rather than causing a
            // NullReferenceException.
            if (this.errorHandler != null)
            {
                this.errorHandler(sender, e);
            }
        }

        /// <summary>
        /// Same null-check-then-invoke pattern, using the FTP success handler field.
        /// </summary>
        internal void RaiseOnFTPSuccess(object sender, __HTMLed_FTPSuccessEvent e)
        {
            if (this.ftpSuccessHandler != null)
            {
                this.ftpSuccessHandler(sender, e);
            }
        }

        /// <summary>
        /// Invokes ftpErrorHandler, which is separate from errorHandler, so Error subscribers do
        /// not see FTP errors through this path.
        /// </summary>
        internal void RaiseOnFTPError(object sender, __HTMLed_FTPErrorEvent e)
        {
            if (this.ftpErrorHandler != null)
            {
                this.ftpErrorHandler(sender, e);
            }
        }

        /// <summary>
        /// Forwards key-press notifications to every subscriber in invocation-list order.
        /// </summary>
        internal void RaiseOnASCIIKeyPress(object sender, __HTMLed_ASCIIKeyPressEvent e)
        {
            if (this.asciiKeyPressHandler != null)
            {
                this.asciiKeyPressHandler(sender, e);
            }
        }

        /// <summary>
        /// Called for each progress notification; every subscriber runs synchronously on the
        /// caller's thread before this returns.
        /// </summary>
        internal void RaiseOnFTPTransferProgress(object sender, __HTMLed_FTPTransferProgressEvent e)
        {
            if (this.ftpTransferProgressHandler != null)
            {
                this.ftpTransferProgressHandler(sender, e);
            }
        }

        /// <summary>
        /// Null-checked invoke of spellCheckCompleteHandler with the argument object as received.
        /// </summary>
        internal void RaiseOnSpellCheckComplete(object sender, __HTMLed_SpellCheckCompleteEvent e)
        {
            if (this.spellCheckCompleteHandler != null)
            {
                this.spellCheckCompleteHandler(sender, e);
            }
        }

        /// <summary>
        /// Forwards tool button clicks; an exception thrown by one subscriber stops the later ones
        /// in the list and propagates to the caller.
        /// </summary>
        internal void RaiseOnToolButtonClick(object sender, __HTMLed_ToolButtonClickEvent e)
        {
            if (this.toolButtonClickHandler != null)
            {
                this.toolButtonClickHandler(sender, e);
            }
        }

        /// <summary>
        /// Uses a plain EventArgs, so subscribers receive no upload details from this call.
        /// </summary>
        internal void RaiseOnBeginImageUpload(object sender, EventArgs e)
        {
            if (this.beginImageUploadHandler != null)
            {
                this.beginImageUploadHandler(sender, e);
            }
        }

        /// <summary>
        /// Counterpart of RaiseOnBeginImageUpload, invoking only endImageUploadHandler.
        /// </summary>
        internal void RaiseOnEndImageUpload(object sender, EventArgs e)
        {
            if (this.endImageUploadHandler != null)
            {
                this.endImageUploadHandler(sender, e);
            }
        }
    }
}
