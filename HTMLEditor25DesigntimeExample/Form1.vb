''' <summary>
''' Menu handlers on this form pass file, edit, selection and image commands to the embedded editor
''' control AxHTMLed1, and the control's events are written to a timestamped log in txtMessage
''' through addMessage. Form1_Load sets up what the other handlers depend on: the local image store,
''' the licence key, the stylesheet, the base URL, the sample HTML and the FTP settings. Saving to
''' the web server runs in a fixed order: an optional image upload, a save to a local temp file, an
''' FTP put under a name built from the window handle, and then a browser opened at the page that
''' shows that uploaded file.
''' </summary>
Public Class Form1

    Private Sub OpenFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenFileToolStripMenuItem.Click
        AxHTMLed1.Open_document()
    End Sub

    Private Sub SaveToFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToFileToolStripMenuItem.Click
        AxHTMLed1.Save_document()
    End Sub

    Private Sub SaveToWebserverToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToWebserverToolStripMenuItem.Click
        ' The temp file may not exist yet, so an error from Kill is ignored, and normal error
        ' handling is restored straight after so later failures still surface.
        On Error Resume Next
        Kill("C:\temp.inc")
        On Error GoTo 0

        ' The upload is only offered when the document references local images; answering No still
        ' continues to the save and FTP steps.
        If AxHTMLed1.CountLocalImages > 0 Then
            If MsgBox("Upload locally referenced images before continuing?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                AxHTMLed1.UploadAllImages()
            End If
        End If


        ' Because the file was deleted above, the upload below can only send what this call
        ' writes, never an older save left at the same path.
        AxHTMLed1.Save_document("C:\temp.inc", False)

        ''[ get a file name based on this form's window handle and extension ]
        Dim filename As String = System.Convert.ToString(Me.Handle) + ".inc"

        ' The browser is only launched when PutFileFTP reports True; any other result shows the
        ' failure box instead.
        If AxHTMLed1.PutFileFTP("C:\temp.inc", filename) = True Then
            ' Dir returns an empty string when the path does not exist, so this check keeps Shell
            ' from being called on a missing executable.
            If Dir("C:\Program Files\Internet Explorer\IEXPLORE.EXE") <> "" Then
                Shell("C:\Program Files\Internet Explorer\IEXPLORE.EXE http://htmleditor.example/showcontent.asp?pagetodisplay=sample/" + System.Convert.ToString(Me.Handle) + ".inc", AppWinStyle.NormalFocus)
            Else
                MsgBox("Cant find your browser exe .. please edit the line of code before this one!!!", MsgBoxStyle.Information)
            End If
        Else
            MsgBox("Could not save to FTP Server", MsgBoxStyle.Information, "HTML Editor VB.NET Example")
        End If
    End Sub

    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click
        AxHTMLed1.Print_document()
    End Sub

    Private Sub ExitToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' Dispose releases the form and the controls it holds, including the editor, which also
        ' removes the window.
        Dispose()
    End Sub

    ''[ edit ]
    Private Sub CutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutToolStripMenuItem.Click
        AxHTMLed1.cut_document()
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        AxHTMLed1.copy_document()
    End Sub

    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem.Click
        AxHTMLed1.paste_document()
    End Sub

    Private Sub UndoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UndoToolStripMenuItem.Click
        AxHTMLed1.undo_document()
    End Sub

    Private Sub RedoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RedoToolStripMenuItem.Click
        AxHTMLed1.redo_document()
    End Sub

    ''[selection ]
    Private Sub GetSelectionasTextToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GetSelectionasTextToolStripMenuItem.Click
        MsgBox(AxHTMLed1.GetCurrentSelection(False))
    End Sub

    Private Sub GetSelectionasHTMLToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GetSelectionasHTMLToolStripMenuItem.Click
        MsgBox(AxHTMLed1.GetCurrentSelection(True))
    End Sub

    Private Sub FormatSelectioninSPANToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormatSelectioninSPANToolStripMenuItem.Click

        ' The current selection is wrapped between the opening and closing tags passed here; each
        ' doubled quote in the literal becomes a single quote character in the HTML.
        AxHTMLed1.FormatSelection("<SPAN style=""color=green"">", "</SPAN>")
    End Sub

    Private Sub InsertbeforeselectionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertbeforeselectionToolStripMenuItem.Click
        ' This handler and the next two insert the same placeholder anchor and differ only in the
        ' insert type: before the selection, after it, or replacing it.
        AxHTMLed1.InsertAtCursor("<A href="""" style=""color=BLUE"">MAILMERGEFIELD</A>", lorbeVia.ed_InsertType.in_insert_before)
    End Sub

    Private Sub InsertafterselectionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertafterselectionToolStripMenuItem.Click
        AxHTMLed1.InsertAtCursor("<A href="""" style=""color=BLUE"">MAILMERGEFIELD</A>", lorbeVia.ed_InsertType.in_insert_after)
    End Sub

    Private Sub InsertandreplaceselectionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertandreplaceselectionToolStripMenuItem.Click
        AxHTMLed1.InsertAtCursor("<A href="""" style=""color=BLUE"">MAILMERGEFIELD</A>", lorbeVia.ed_InsertType.in_replace)
    End Sub

    Private Sub addMessage(ByVal strMessage As String)
        ' New entries are put in front, so the newest is on top: with existing text "A" and
        ' message "B" the box reads "<time> - B", a line break, then "A". Nothing here trims the
        ' log, so it grows for as long as the form is open.
        txtMessage.Text = Now & " - " & strMessage & vbCrLf & txtMessage.Text
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The editor starts empty and gets the sample only further down, after the stylesheet and
        ' base URL are set.
        AxHTMLed1.DocumentHTML = ""

        ''[ some sample help text ]
        Dim strHTML As String

        ' The sample markup is built by plain concatenation and handed to the control as it
        ' stands, so opening and closing tags must be matched by hand across these lines.
        strHTML = "<DIV class=HeadCell align=center><FONT SIZE=4>rennoNex HTML Editor 2.5</FONT></DIV>"

        strHTML = strHTML + "<TABLE cellSpacing=0 cellPadding=0>"
        strHTML = strHTML + "<TR>"
        strHTML = strHTML + "<TD width=200><A href=""http://htmleditor.example/vpages.aspx?ID=HTML Editor OCX""><IMG height=138 alt=""HTML Editor Control 2.5"" src=""http://htmleditor.example/contentImages/editor6.jpg"" width=200 border=0></A></TD>"
        strHTML = strHTML + "<TD vAlign=top><BR><BR>New Features : <BR>"

        strHTML = strHTML + "<UL>"

        strHTML = strHTML + "<LI>Links and images paths may be made relative"
        strHTML = strHTML + "<LI>Full support for Microsoft Access"
        strHTML = strHTML + "<LI>Images may be inserted and referenced in your HTML as local files and batch uploaded"

        strHTML = strHTML + "<LI>Localization of tool tips and Context menus via an editable language file"
        strHTML = strHTML + "<LI>Selection Highlighting for Cells, Tables and other HTML elements"
        strHTML = strHTML + "<LI>Fully customizable toolbars"
        strHTML = strHTML + "<LI>FTP Image Library Browsing"
        strHTML = strHTML + "<LI>Spell Checking</span>"

        strHTML = strHTML + "<BR><A href=""http://htmleditor.example/download/setupHTMLEdit.exe""><IMG height=21 alt=""Click to download an evaluation version of the HTML Editor ActiveX control"" src=""http://htmleditor.example/contentImages/download.gif"" width=81 border=0></A></LI></UL></TD></TR>"
 
        strHTML = strHTML + "<TR>"
        strHTML = strHTML + "<TD class=paddedCell colSpan=2>"
        strHTML = strHTML + "A data bindable HTML WYSIWYG Designer ActiveX Control for Website CMS designers. Features table editting, CSS support via a CSS file or string. The embedded FTP class can upload images to a webserver automatically or, can be used independently to manage other website content. <BR><BR>HTML DOM branch status bar allows manipulation of tags, object properties and CSS classes of any HTML node. The CSS class of any HTML element can be altered with a single mouse click. Images may be resized proportionally or&nbsp;by 'click-and-drag'. <BR><BR>The editing features of the control can be disabled "
        strHTML = strHTML + "( which hides all the UI controls, and prevents&nbsp; the control from reacting to mouse and keyboard events in the displayed HTML ).&nbsp; <BR><BR><BR><A href=""http://htmleditor.example/vpages.aspx?ID=HTML Editor OCX"">more&nbsp;info&nbsp;....&nbsp;</A></TD></TR></TABLE>"

        ' Local images are kept in the folder the executable was started from.
        AxHTMLed1.LocalImageStore = Application.StartupPath


        'Developer Licence Key
        AxHTMLed1.setLicenceKey("licenceKey")


        ' Auto-upload starts off; the menu handler further down flips this flag and copies it to
        ' the menu check mark.
        AxHTMLed1.UploadImages = False

        'CHANGE THE LOOK
        AxHTMLed1.CSSText = "http://htmleditor.example/css/stylesEG.css"

        'This is really useful if your HTML dosnt have a header ! AND..you specify a path to a CSS file
        AxHTMLed1.BaseURL = "http://htmleditor.example/"

        'HERE is the HTML 
        AxHTMLed1.DocumentHTML = strHTML

        'FTP Parameters ... Not needed if you are letting the viewer ..EDIT via the toolbar and FTP FROM block your HTML ie hitting the SAVE to web server button ..
        AxHTMLed1.FTPHost = "htmleditor.example"
        AxHTMLed1.FTPInitDir = "htmleditor.example/www/sample"
        AxHTMLed1.FTPPassive = True
        AxHTMLed1.FTPPassword = "<ftp-password>"
        AxHTMLed1.FTPSaveToURL = "http://htmleditor.example/sample/"
        ' Files are sent in ASCII transfer mode, which matches the text file that the web-server
        ' save uploads.
        AxHTMLed1.FTPTransferType = lorbeVia.ed_FTPTransferType.OLE_TRANSFER_ASCII
        AxHTMLed1.FTPUser = "sampleuser"

        'updated in 2.5
        AxHTMLed1.ShowFTPDialog = False
    End Sub

    Private Sub AxHTMLed1_ASCIIKeyPress(ByVal sender As Object, ByVal e As AxlorbeVia.__HTMLed_ASCIIKeyPressEvent) Handles AxHTMLed1.ASCIIKeyPress
        ' Key codes only go to the debug output, not to the on-form log.
        System.Diagnostics.Debug.Print("Ed : " & e.keyCode.ToString)
    End Sub

    Private Sub AxHTMLed1_Error(ByVal sender As Object, ByVal e As AxlorbeVia.__HTMLed_ErrorEvent) Handles AxHTMLed1.Error
        ' Errors the control raises as events are logged with their number and description, so the
        ' form never sees them as exceptions.
        addMessage("Error : " & e.errNo.ToString & " - " & e.errDesc)
    End Sub

    Private Sub AxHTMLed1_FTPError(ByVal sender As Object, ByVal e As AxlorbeVia.__HTMLed_FTPErrorEvent) Handles AxHTMLed1.FTPError
        addMessage("FTP Error : " & e.errNo.ToString & " - " & e.errDesc)
    End Sub

    Private Sub AxHTMLed1_FTPSuccess(ByVal sender As Object, ByVal e As AxlorbeVia.__HTMLed_FTPSuccessEvent) Handles AxHTMLed1.FTPSuccess
        addMessage("FTP Success Event : " & e.iD.ToString & " - " & e.message)
    End Sub

    Private Sub AxHTMLed1_FTPTransferProgress(ByVal sender As System.Object, ByVal e As AxlorbeVia.__HTMLed_FTPTransferProgressEvent) Handles AxHTMLed1.FTPTransferProgress
        ' Each progress event adds its own line, for example "4096 of 16384", so a large transfer
        ' writes many lines to the log.
        addMessage("FTP Transfer Progress : " & e.currentBytes.ToString & " of " & e.totalBytes.ToString)
    End Sub

    Private Sub AxHTMLed1_SpellCheckComplete(ByVal sender As System.Object, ByVal e As AxlorbeVia.__HTMLed_SpellCheckCompleteEvent) Handles AxHTMLed1.SpellCheckComplete
        addMessage("Spell Check Complete : " & e.cancelled.ToString)
    End Sub

    Private Sub AxHTMLed1_ToolButtonClick(ByVal sender As Object, ByVal e As AxlorbeVia.__HTMLed_ToolButtonClickEvent) Handles AxHTMLed1.ToolButtonClick
        addMessage("Clicked : " & e.buttonName)
    End Sub

    Private Sub LocktheEditorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LocktheEditorToolStripMenuItem.Click
        ' This toggles the editor between enabled and locked; unlike the auto-upload item, this
        ' menu item's check mark is not updated here.
        AxHTMLed1.EditorEnabled = Not (AxHTMLed1.EditorEnabled)
    End Sub

    Private Sub AutoUploadImagesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoUploadImagesToolStripMenuItem.Click
        AxHTMLed1.UploadImages = Not (AxHTMLed1.UploadImages)
        ' The check mark is read back from the control after the toggle, so the menu and the
        ' property stay in step.
        AutoUploadImagesToolStripMenuItem.Checked = AxHTMLed1.UploadImages
    End Sub

    Private Sub CheckSpellingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckSpellingToolStripMenuItem.Click
        AxHTMLed1.SpellCheck()
    End Sub

    Private Sub InsertImageandalwaysFTPToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertImageandalwaysFTPToolStripMenuItem.Click
        AxHTMLed1.Insert_Image()
    End Sub

    Private Sub UploadalllocalimagesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UploadalllocalimagesToolStripMenuItem.Click
        ' The count is checked first so the user gets a message instead of a call with no images
        ' to send.
        If AxHTMLed1.CountLocalImages > 0 Then
            AxHTMLed1.UploadAllImages()
        Else
            MsgBox("No images to upload!", MsgBoxStyle.Information)
        End If
    End Sub
End Class
