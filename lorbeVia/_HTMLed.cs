/*
 * Declares the managed contract of the HTML editor control and of its events. _HTMLed carries the
 * properties and commands that the wrapper forwards to the control. __HTMLed is the outgoing
 * interface whose methods the control calls to raise events. __HTMLed_Event is tied to __HTMLed by
 * ComEventInterface and turns each of those methods into an add_/remove_ pair, served by
 * __HTMLed_EventProvider through the connection point found by __HTMLed's Guid. Each delegate has
 * the same parameters as the __HTMLed method of the same name, so what the control passes reaches
 * a handler by reference. The enums and the two directory classes are the values the commands take
 * and return.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace lorbeVia
{
	/// <summary>
	/// The editor control's interface, as the wrapper AxHTMLed calls it. Parameters that the
	/// wrapper's parameterless overloads leave as Missing.Value are optional.
	/// </summary>
	public interface _HTMLed
	{
		clsDirectoryItem DirectoryItem { get; }
		string DocumentHTML { get; set; }
		int hwnd { get; }
		string FTPHost { get; set; }
		string FTPUser { get; set; }
		string FTPPassword { get; set; }
		string FTPInitDir { get; set; }
		string FTPSaveToURL { get; set; }
		bool FTPPassive { get; set; }
		string BaseURL { get; set; }
		bool showFormToolbar { get; set; }
		bool showFormattingToolbar1 { get; set; }
		bool showFormattingToolbar2 { get; set; }
		string CSSText { get; set; }
		bool showCSSDropDown { get; set; }
		bool isAccessContained { get; set; }
		bool showDocumentBackgroundImage { get; set; }
		bool FTPActionInProgress { get; set; }
		bool EditorEnabled { get; set; }
		bool CSShttp { get; set; }
		EdBorderStyle BorderStyle { get; set; }
		bool showDOMToolbar { get; set; }
		EdHighLightStyle SelectionBorderStyle { get; set; }
		string SelectionBorderColor { get; set; }
		string SelectionBorderWidth { get; set; }
		bool HighlightDOMSelection { get; set; }
		bool HighlightDOMSelectionOnClick { get; set; }
		bool UploadImages { get; set; }
		string LocalizationFile { get; set; }
		string HiddenButtons { get; set; }
		string LocalImageStore { get; set; }
		string DocumentText { get; set; }
		string DocumentTitle { get; set; }
		bool ShowFTPDialog { get; set; }
		int FTPPort { get; set; }
		ed_FTPTransferType FTPTransferType { get; set; }
		string FTPProxyServer { get; set; }
		string FTPProxyBypassList { get; set; }
		string allHTML { get; set; }
		bool IsDirty { get; set; }
		bool relativeURLs { get; set; }
		bool useEnterAsBR { get; set; }

		int CountLocalImages();
		bool InCodeView();
		/// <summary>
		/// The flag is passed by reference and defaults to false when left out. The result is typed
		/// object, so a caller has to cast it before using it as text.
		/// </summary>
		object GetCurrentSelection([Optional, DefaultParameterValue(false)] ref bool hTMLText);
		bool PutFileFTP(ref string localFile, ref string remoteFile);
		bool DeleteFileFTP(ref string remoteFile);
		bool GetFileFTP(ref string localFile, ref string remoteFile);
		/// <summary>
		/// Both parameters default to empty strings. Because they are ref, a caller that passes its
		/// own variables gets back whatever the callee leaves in them.
		/// </summary>
		clsDirectoryList ListFilesFTP([Optional, DefaultParameterValue("")] ref string remoteDirectory, [Optional, DefaultParameterValue("")] ref string filter);
		/// <summary>
		/// The path is typed object rather than string, so a caller can leave it out by passing
		/// Missing.Value. Insert_Image, Open_document and Save_document take their first argument
		/// the same way.
		/// </summary>
		void Insert_Image_NoFTP([Optional] ref object localImagePath);
		int UploadAllImages();
		void setLicenceKey(ref string licKey);
		/// <summary>
		/// Both arguments are by reference, so the position has to be held in a variable of type
		/// ed_InsertType before the call; an enum literal cannot be passed directly.
		/// </summary>
		void InsertAtCursor(ref string hTMLText, ref ed_InsertType insertWhere);
		void SpellCheck();
		string selectText(ref int selStartPos, ref int selLength);
		void FormatSelection(ref string openingTag, ref string closingTag);
		void RevertToOriginal();
		/// <summary>
		/// openEntireDoc defaults to true when left out, as bEntireDocument does for Save_document.
		/// </summary>
		void Open_document([Optional] ref object strURL, [Optional, DefaultParameterValue(true)] ref bool openEntireDoc);
		void Save_document([Optional] ref object strFilename, [Optional, DefaultParameterValue(true)] ref bool bEntireDocument);
		void Print_document();
		void cut_document();
		void copy_document();
		void paste_document();
		void bold_document();
		void italic_document();
		void underline_document();
		void undo_document();
		void redo_document();
		void Left_Justify();
		void Center_justify();
		void Right_justify();
		void Insert_Image([Optional] ref object localImagePath);
		void insertImageFromURL([Optional, DefaultParameterValue("")] ref string imageURL);
		void insert_HR();
		void insert_Link();
		void numbered_list();
		void unnumbered_list();
		void change_Font();
		void show_Code();
		/// <summary>
		/// The flag is by reference, so a caller has to pass a variable rather than the literal
		/// true or false.
		/// </summary>
		bool sendCR(ref bool bBR);
		void CleanUp();
	}

	/// <summary>
	/// The control's event interface. Its Guid is the one __HTMLed_EventProvider.Init looks the
	/// connection point up by.
	/// </summary>
	[Guid("b4357cf9-168b-450a-bf6f-bd5cf3ee89a7")]
	public interface __HTMLed
	{
		void EndImageUpload();
		void BeginImageUpload();
		/// <summary>
		/// Every parameter is by reference, so a handler can assign cancel or any other argument,
		/// and the assigned value is what the caller of the event method sees afterwards. index is
		/// a 16-bit short, unlike the int counts of the other events.
		/// </summary>
		void ToolButtonClick(ref string toolbar, ref short index, ref string buttonName, ref bool cancel);
		void SpellCheckComplete(ref bool cancelled);
		/// <summary>
		/// Both counts are 32-bit ints, so byte counts on this event stop at int.MaxValue, while
		/// clsDirectoryItem.Size is a long.
		/// </summary>
		void FTPTransferProgress(ref int currentBytes, ref int totalBytes);
		void ASCIIKeyPress(ref int keyCode, ref bool shift, ref bool control);
		void FTPError(ref int errNo, ref string errDesc);
		void FTPSuccess(ref int iD, ref string message);
		void Error(ref int errNo, ref string errDesc);
	}

	/// <summary>
	/// ComEventInterface tells the runtime that, on a COM object cast to __HTMLed_Event, the
	/// add_/remove_ methods are implemented by __HTMLed_EventProvider for the source interface
	/// __HTMLed. A subscription made through this interface therefore goes to the provider, not to
	/// the COM object itself.
	/// </summary>
	[ComEventInterface(typeof(__HTMLed), typeof(__HTMLed_EventProvider))]
	public interface __HTMLed_Event
	{
		/// <summary>
		/// Each add_/remove_ pair takes the delegate type declared for the __HTMLed method of the
		/// same name, so a handler must match that method's by-reference parameters exactly.
		/// </summary>
		void add_EndImageUpload(__HTMLed_EndImageUploadEventHandler aDelegate);
		void remove_EndImageUpload(__HTMLed_EndImageUploadEventHandler aDelegate);
		void add_BeginImageUpload(__HTMLed_BeginImageUploadEventHandler aDelegate);
		void remove_BeginImageUpload(__HTMLed_BeginImageUploadEventHandler aDelegate);
		void add_ToolButtonClick(__HTMLed_ToolButtonClickEventHandler aDelegate);
		void remove_ToolButtonClick(__HTMLed_ToolButtonClickEventHandler aDelegate);
		void add_SpellCheckComplete(__HTMLed_SpellCheckCompleteEventHandler aDelegate);
		void remove_SpellCheckComplete(__HTMLed_SpellCheckCompleteEventHandler aDelegate);
		void add_FTPTransferProgress(__HTMLed_FTPTransferProgressEventHandler aDelegate);
		void remove_FTPTransferProgress(__HTMLed_FTPTransferProgressEventHandler aDelegate);
		void add_ASCIIKeyPress(__HTMLed_ASCIIKeyPressEventHandler aDelegate);
		void remove_ASCIIKeyPress(__HTMLed_ASCIIKeyPressEventHandler aDelegate);
		void add_FTPError(__HTMLed_FTPErrorEventHandler aDelegate);
		void remove_FTPError(__HTMLed_FTPErrorEventHandler aDelegate);
		void add_FTPSuccess(__HTMLed_FTPSuccessEventHandler aDelegate);
		void remove_FTPSuccess(__HTMLed_FTPSuccessEventHandler aDelegate);
		void add_Error(__HTMLed_ErrorEventHandler aDelegate);
		void remove_Error(__HTMLed_ErrorEventHandler aDelegate);
	}

	public delegate void __HTMLed_EndImageUploadEventHandler();
	public delegate void __HTMLed_BeginImageUploadEventHandler();
	public delegate void __HTMLed_ToolButtonClickEventHandler(ref string toolbar, ref short index, ref string buttonName, ref bool cancel);
	public delegate void __HTMLed_SpellCheckCompleteEventHandler(ref bool cancelled);
	public delegate void __HTMLed_FTPTransferProgressEventHandler(ref int currentBytes, ref int totalBytes);
	public delegate void __HTMLed_ASCIIKeyPressEventHandler(ref int keyCode, ref bool shift, ref bool control);
	public delegate void __HTMLed_FTPErrorEventHandler(ref int errNo, ref string errDesc);
	public delegate void __HTMLed_FTPSuccessEventHandler(ref int iD, ref string message);
	public delegate void __HTMLed_ErrorEventHandler(ref int errNo, ref string errDesc);

	/// <summary>
	/// Where InsertAtCursor puts its HTML: before the selection, after it, or in its place.
	/// </summary>
	public enum ed_InsertType
	{
		/// <summary>
		/// The values are explicit because the enum crosses to the control as its integer: 0 is
		/// before, 1 is after and 2 is replace. Renumbering would change which position the control
		/// receives.
		/// </summary>
		in_insert_before = 0,
		in_insert_after = 1,
		in_replace = 2,
	}

	/// <summary>
	/// The FTP transfer mode of PutFileFTP and GetFileFTP.
	/// </summary>
	public enum ed_FTPTransferType
	{
		/// <summary>
		/// No member has the value 0, so a default or uninitialized ed_FTPTransferType holds a
		/// value that names neither ASCII nor binary.
		/// </summary>
		OLE_TRANSFER_ASCII = 1,
		OLE_TRANSFER_BINARY = 2,
	}

	/// <summary>
	/// One file of a remote folder.
	/// </summary>
	public class clsDirectoryItem
	{
		public string Name;
		/// <summary>
		/// Size is a long, unlike the int byte counts of FTPTransferProgress, so a size above
		/// int.MaxValue still fits here.
		/// </summary>
		public long Size;
	}

	/// <summary>
	/// The files that ListFilesFTP found.
	/// </summary>
	public class clsDirectoryList : List<clsDirectoryItem>
	{
	}
}
