/*
 * Turns the callbacks that arrive through this multicaster's methods into events on an AxHTMLed
 * parent control. Each callback that has arguments copies them into a new event object with
 * public, writable fields. It passes that object, with the parent as sender, to the parent's
 * matching Raise method. It then copies the fields back into its ref parameters, so any change
 * made to the object during that call reaches the caller's variables. The two image-upload
 * callbacks carry no data and pass a fresh EventArgs.
 */
namespace AxlorbeVia
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Windows.Forms;


    /// <summary>
    /// Carries an error number and description for the Error callback; the fields stay writable so
    /// a changed value can flow back through Error's ref parameters.
    /// </summary>
    public class __HTMLed_ErrorEvent
    {
        public int errNo;
        public string errDesc;

        public __HTMLed_ErrorEvent(int errNo, string errDesc)
        {
            this.errNo = errNo;
            this.errDesc = errDesc;
        }
    }


    /// <summary>
    /// Carries the FTPSuccess values; iD and message are copied back to the caller after the event
    /// is raised.
    /// </summary>
    public class __HTMLed_FTPSuccessEvent
    {
        public int iD;
        public string message;

        public __HTMLed_FTPSuccessEvent(int iD, string message)
        {
            this.iD = iD;
            this.message = message;
        }
    }

    public class __HTMLed_FTPErrorEvent
    {
        public int errNo;
        public string errDesc;

        public __HTMLed_FTPErrorEvent(int errNo, string errDesc)
        {
            this.errNo = errNo;
            this.errDesc = errDesc;
        }
    }


    /// <summary>
    /// If keyCode or a modifier flag is changed while the event is raised, the caller receives the
    /// changed value, not the one it passed in.
    /// </summary>
    public class __HTMLed_ASCIIKeyPressEvent
    {
        public int keyCode;
        public bool shift;
        public bool control;

        public __HTMLed_ASCIIKeyPressEvent(int keyCode, bool shift, bool control)
        {
            this.keyCode = keyCode;
            this.shift = shift;
            this.control = control;
        }
    }


    /// <summary>
    /// Both counts are int, so progress can only be reported within the int range.
    /// </summary>
    public class __HTMLed_FTPTransferProgressEvent
    {
        public int currentBytes;
        public int totalBytes;

        public __HTMLed_FTPTransferProgressEvent(int currentBytes, int totalBytes)
        {
            this.currentBytes = currentBytes;
            this.totalBytes = totalBytes;
        }
    }


    public class __HTMLed_SpellCheckCompleteEvent
    {
        public bool cancelled;

        public __HTMLed_SpellCheckCompleteEvent(bool cancelled)
        {
            this.cancelled = cancelled;
        }
    }


    /// <summary>
    /// The cancel field starts with the caller's value, and whatever it holds after the event is
    /// raised becomes the caller's cancel value; index is a short, matching the callback's
    /// parameter.
    /// </summary>
    public class __HTMLed_ToolButtonClickEvent
    {
        public string toolbar;
        public short index;
        public string buttonName;
        public bool cancel;

        public __HTMLed_ToolButtonClickEvent(string toolbar, short index, string buttonName, bool cancel)
        {
            this.toolbar = toolbar;
            this.index = index;
            this.buttonName = buttonName;
            this.cancel = cancel;
        }
    }

    /// <summary>
    /// ClassInterfaceType.None stops COM interop from generating a class interface, so this class
    /// is exposed only through the interface it implements, lorbeVia.__HTMLed.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public class AxHTMLedEventMulticaster : lorbeVia.__HTMLed
    {
        public AxHTMLedEventMulticaster(AxHTMLed parent)
        {
            this.parent = parent;
        }

        /// <summary>
        /// Set once by the constructor and never checked for null; a null parent makes the first
        /// callback throw NullReferenceException.
        /// </summary>
        private AxHTMLed parent;

        /// <summary>
        /// Example: a call with errNo 5 whose event object gets errNo set to 7 during RaiseOnError
        /// returns with the caller's errNo equal to 7.
        /// </summary>
        public virtual void Error(ref int errNo, ref string errDesc)
        {
            __HTMLed_ErrorEvent e = new __HTMLed_ErrorEvent(errNo, errDesc);
            parent.RaiseOnError(parent, e);
            // The write-back runs only after RaiseOnError returns; if that call throws, the ref
            // parameters keep their original values.
            errNo = e.errNo;
            errDesc = e.errDesc;
        }

        public virtual void FTPSuccess(ref int iD, ref string message)
        {
            __HTMLed_FTPSuccessEvent e = new __HTMLed_FTPSuccessEvent(iD, message);
            parent.RaiseOnFTPSuccess(parent, e);
            iD = e.iD;
            message = e.message;
        }

        /// <summary>
        /// Follows the same copy, raise and write-back steps as Error, but through RaiseOnFTPError.
        /// </summary>
        public virtual void FTPError(ref int errNo, ref string errDesc)
        {
            __HTMLed_FTPErrorEvent e = new __HTMLed_FTPErrorEvent(errNo, errDesc);
            parent.RaiseOnFTPError(parent, e);
            errNo = e.errNo;
            errDesc = e.errDesc;
        }

        public virtual void ASCIIKeyPress(ref int keyCode, ref bool shift, ref bool control)
        {
            __HTMLed_ASCIIKeyPressEvent e = new __HTMLed_ASCIIKeyPressEvent(keyCode, shift, control);
            parent.RaiseOnASCIIKeyPress(parent, e);
            keyCode = e.keyCode;
            shift = e.shift;
            control = e.control;
        }

        /// <summary>
        /// Both byte counts are written back, even though a progress report is usually only read.
        /// </summary>
        public virtual void FTPTransferProgress(ref int currentBytes, ref int totalBytes)
        {
            __HTMLed_FTPTransferProgressEvent e = new __HTMLed_FTPTransferProgressEvent(currentBytes, totalBytes);
            parent.RaiseOnFTPTransferProgress(parent, e);
            currentBytes = e.currentBytes;
            totalBytes = e.totalBytes;
        }

        public virtual void SpellCheckComplete(ref bool cancelled)
        {
            __HTMLed_SpellCheckCompleteEvent e = new __HTMLed_SpellCheckCompleteEvent(cancelled);
            parent.RaiseOnSpellCheckComplete(parent, e);
            cancelled = e.cancelled;
        }

        /// <summary>
        /// All four values are written back, including ones left unchanged, so the caller always
        /// sees the event object's final state.
        /// </summary>
        public virtual void ToolButtonClick(ref string toolbar, ref short index, ref string buttonName, ref bool cancel)
        {
            __HTMLed_ToolButtonClickEvent e = new __HTMLed_ToolButtonClickEvent(toolbar, index, buttonName, cancel);
            parent.RaiseOnToolButtonClick(parent, e);
            toolbar = e.toolbar;
            index = e.index;
            buttonName = e.buttonName;
            cancel = e.cancel;
        }

        /// <summary>
        /// No data travels with this callback; a new EventArgs is created on every call, and
        /// nothing is returned.
        /// </summary>
        public virtual void BeginImageUpload()
        {
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnBeginImageUpload(parent, e);
        }

        public virtual void EndImageUpload()
        {
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnEndImageUpload(parent, e);
        }
    }

    /// <summary>
    /// Handler signatures for the event objects above, taking the sender first and then the
    /// matching event object.
    /// </summary>
    public delegate void __HTMLed_ASCIIKeyPressEventHandler(object sender, __HTMLed_ASCIIKeyPressEvent e);

    public delegate void __HTMLed_ErrorEventHandler(object sender, __HTMLed_ErrorEvent e);

    public delegate void __HTMLed_FTPErrorEventHandler(object sender, __HTMLed_FTPErrorEvent e);

    public delegate void __HTMLed_FTPSuccessEventHandler(object sender, __HTMLed_FTPSuccessEvent e);

    public delegate void __HTMLed_FTPTransferProgressEventHandler(object sender, __HTMLed_FTPTransferProgressEvent e);

    public delegate void __HTMLed_SpellCheckCompleteEventHandler(object sender, __HTMLed_SpellCheckCompleteEvent e);

    public delegate void __HTMLed_ToolButtonClickEventHandler(object sender, __HTMLed_ToolButtonClickEvent e);
}
