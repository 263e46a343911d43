/*
 * Receives the event calls made through the connection point and forwards each one to a .NET
 * delegate. The provider creates one instance per subscription and fills in exactly one delegate
 * field plus the advise cookie, so each instance forwards only one kind of event and ignores the
 * rest.
 */
using System.Runtime.InteropServices;
using System.Security.Permissions;

namespace lorbeVia
{	
	[ClassInterface(ClassInterfaceType.None)]
	internal sealed class __HTMLed_SinkHelper : __HTMLed
	{
		/// <summary>
		/// Public so the provider can set them directly; any field left null turns the matching
		/// event into a no-op.
		/// </summary>
		public __HTMLed_EndImageUploadEventHandler m_EndImageUploadDelegate;
		public __HTMLed_BeginImageUploadEventHandler m_BeginImageUploadDelegate;
		public __HTMLed_ToolButtonClickEventHandler m_ToolButtonClickDelegate;
		public __HTMLed_SpellCheckCompleteEventHandler m_SpellCheckCompleteDelegate;
		public __HTMLed_FTPTransferProgressEventHandler m_FTPTransferProgressDelegate;
		public __HTMLed_ASCIIKeyPressEventHandler m_ASCIIKeyPressDelegate;
		public __HTMLed_FTPErrorEventHandler m_FTPErrorDelegate;
		public __HTMLed_FTPSuccessEventHandler m_FTPSuccessDelegate;
		public __HTMLed_ErrorEventHandler m_ErrorDelegate;
		/// <summary>
		/// Cookie from Advise, read by the provider's remove_ methods to Unadvise this sink.
		/// </summary>
		public int m_dwCookie;

		public void EndImageUpload()
		{
			if ((m_EndImageUploadDelegate) != null)
				m_EndImageUploadDelegate();
		}

		public void BeginImageUpload()
		{
			if ((m_BeginImageUploadDelegate) != null)
				m_BeginImageUploadDelegate();
		}

		/// <summary>
		/// Arguments are passed by reference, so changes the handler makes to them, such as setting
		/// cancel, flow back through the same references to the caller of this method.
		/// </summary>
		public void ToolButtonClick(ref string toolbar, ref short index, ref string buttonName, ref bool cancel)
		{
			if ((m_ToolButtonClickDelegate) != null)
				m_ToolButtonClickDelegate(ref toolbar, ref index, ref buttonName, ref cancel);
		}

		public void SpellCheckComplete(ref bool cancelled)
		{
			if ((m_SpellCheckCompleteDelegate) != null)
				m_SpellCheckCompleteDelegate(ref cancelled);
		}

		public void FTPTransferProgress(ref int currentBytes, ref int totalBytes)
		{
			if ((m_FTPTransferProgressDelegate) != null)
				m_FTPTransferProgressDelegate(ref currentBytes, ref totalBytes);
		}

		public void ASCIIKeyPress(ref int keyCode, ref bool shift, ref bool control)
		{
			if ((m_ASCIIKeyPressDelegate) != null)
				m_ASCIIKeyPressDelegate(ref keyCode, ref shift, ref control);
		}

		public void FTPError(ref int errNo, ref string errDesc)
		{
			if ((m_FTPErrorDelegate) != null)
				m_FTPErrorDelegate(ref errNo, ref errDesc);
		}

		public void FTPSuccess(ref int iD, ref string message)
		{
			if ((m_FTPSuccessDelegate) != null)
				m_FTPSuccessDelegate(ref iD, ref message);
		}

		public void Error(ref int errNo, ref string errDesc)
		{
			if ((m_ErrorDelegate) != null)
				m_ErrorDelegate(ref errNo, ref errDesc);
		}
			
		/// <summary>
		/// Starts with every delegate null and a zero cookie; the provider's add_ methods overwrite
		/// the cookie through Advise and then set one delegate.
		/// </summary>
		internal __HTMLed_SinkHelper()
		{
			m_dwCookie = 0;
			m_EndImageUploadDelegate = null;
			m_BeginImageUploadDelegate = null;
			m_ToolButtonClickDelegate = null;
			m_SpellCheckCompleteDelegate = null;
			m_FTPTransferProgressDelegate = null;
			m_ASCIIKeyPressDelegate = null;
			m_FTPErrorDelegate = null;
			m_FTPSuccessDelegate = null;
			m_ErrorDelegate = null;
		}
	}	
}
