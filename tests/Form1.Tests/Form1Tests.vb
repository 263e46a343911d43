''' <summary>
''' Drives Form1 through its menu items as a user would, with Helpers' Open showing the form and
''' Click or ChooseFile queueing answers that a timer applies to the next modal dialog. Each answer
''' is queued before the PerformClick that raises its dialog, because that click does not return
''' until the dialog is closed. The message box texts gathered in Messages are read after the click
''' returns. FTP tests start a local FtpServer, aim the editor at it with PointAtServer, and read
''' the uploaded files back from under server.Root.
''' </summary>
Public Class Form1Facts
    ''' <summary>
    ''' Each call makes its own new folder, so two calls with the same name never share a file, and
    ''' the file itself is not created here.
    ''' </summary>
    Private Shared Function Temp(ByVal name As String) As String
        Dim folder = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return Path.Combine(folder, name)
    End Function

    ''' <summary>Answers the next file dialog with this path. The dialog opens in the file's folder: Mono's opens in the last
    ''' folder a dialog showed, and where that folder is gone, it refuses every name typed.</summary>
    Private Shared Sub ChooseFile(ByVal file As String, ByVal button As String)
        ' MWFConfig is reached by reflection, and SetValue stores the file's folder under section
        ' "FileDialog", key "LastFolder". If that type is not in the Forms assembly, GetType
        ' returns Nothing and this line throws.
        GetType(Form).Assembly.GetType("System.Windows.Forms.MWFConfig").GetMethod("SetValue").Invoke(Nothing, {"FileDialog", "LastFolder", Path.GetDirectoryName(file)})
        Answer(Function(f)
                   ' The editable name box is the first DropDown-style ComboBox found anywhere in
                   ' the dialog. Returning False when it is not there leaves the answer queued, so
                   ' the next timer tick tries it again.
                   Dim box = All(f).FirstOrDefault(Function(c) TypeOf c Is ComboBox AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown)
                   If box Is Nothing Then Return False
                   box.Text = file
                   ' Press finds the button by its text with any ampersand removed, so "Open" and
                   ' "Save" match their accelerator labels.
                   Return Press(f, button)
               End Function)
    End Sub

    Private Shared Function All(ByVal parent As Control) As IEnumerable(Of Control)
        ' Walks the tree depth-first, yielding each child and then its descendants. The parent
        ' itself is not yielded, and nothing is read until the result is enumerated.
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(All(c)))
    End Function

    Private Shared Sub PointAtServer(ByVal form As Form1, ByVal server As FtpServer)
        form.AxHTMLed1.FTPHost = "127.0.0.1"
        form.AxHTMLed1.FTPPort = server.Port
        ' The upload tests read their files back from this folder under the server root.
        Directory.CreateDirectory(Path.Combine(server.Root, "htmleditor.example/www/sample"))
    End Sub

    <Fact>
    Public Sub Start_ShowsTheSampleDocumentAndLogsTheLicenceRefusal()
        Using form = Open()
            Assert.True(form.Visible)
            Assert.Contains("rennoNex HTML Editor 2.5", form.AxHTMLed1.DocumentHTML)
            Assert.Contains("<LINK rel=""stylesheet"" type=""text/css"" href=""http://htmleditor.example/css/stylesEG.css"">", form.AxHTMLed1.allHTML)
            Assert.Contains("<BASE href=""http://htmleditor.example/"">", form.AxHTMLed1.allHTML)
            ' These are the settings the form applies at start: the image store is the startup
            ' folder and FTP goes to port 21 in ASCII mode.
            Assert.Equal(Application.StartupPath, form.AxHTMLed1.LocalImageStore)
            Assert.Equal("htmleditor.example", form.AxHTMLed1.FTPHost)
            Assert.Equal(21, form.AxHTMLed1.FTPPort)
            Assert.Equal(lorbeVia.ed_FTPTransferType.OLE_TRANSFER_ASCII, form.AxHTMLed1.FTPTransferType)
            Assert.Contains("Error : 1 - The licence key is not valid", form.txtMessage.Text)
        End Using
    End Sub

    <Fact>
    Public Sub OpenFileAndSaveToFile_GoThroughTheFileDialogs()
        ' Temp gives source and target separate folders, so ChooseFile sets a different last
        ' folder for each dialog.
        Dim source = Temp("page.html"), target = Temp("saved.html")
        File.WriteAllText(source, "<HTML><HEAD><TITLE>Opened</TITLE></HEAD><BODY><P>From disk</P></BODY></HTML>")
        Using form = Open()
            ChooseFile(source, "Open")
            form.OpenFileToolStripMenuItem.PerformClick()
            ' DocumentHTML holds only the body content, while allHTML holds the whole page; that
            ' is why the title is checked separately and found in the saved file.
            Assert.Equal("<P>From disk</P>", form.AxHTMLed1.DocumentHTML)
            Assert.Equal("Opened", form.AxHTMLed1.DocumentTitle)
            ChooseFile(target, "Save")
            form.SaveToFileToolStripMenuItem.PerformClick()
            Assert.Equal(form.AxHTMLed1.allHTML, File.ReadAllText(target))
            Assert.Contains("<TITLE>Opened</TITLE>", File.ReadAllText(target))
        End Using
    End Sub

    <Fact>
    Public Sub SaveToWebserver_UploadsTheBodyAndLogsTheTransfer()
        Using server As New FtpServer("sampleuser", "<ftp-password>"), form = Open()
            PointAtServer(form, server)
            ' Queued for the message box that follows the upload. Its text, captured into
            ' Messages, is checked after the click.
            Click("OK")
            form.SaveToWebserverToolStripMenuItem.PerformClick()
            ' The uploaded name is the form's window handle in decimal followed by ".inc".
            Dim uploaded = Path.Combine(server.Root, "htmleditor.example/www/sample", form.Handle.ToString() & ".inc")
            Assert.Equal(form.AxHTMLed1.DocumentHTML, File.ReadAllText(uploaded))
            Assert.StartsWith("Cant find your browser exe", Messages.Last())
            Assert.Contains("FTP Transfer Progress : ", form.txtMessage.Text)
            Assert.Contains("FTP Success Event : ", form.txtMessage.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SaveToWebserver_WithAWrongPassword_LogsTheFtpErrorAndSaysSo()
        ' The server expects a different password than the form sends, so the login fails with
        ' 530.
        Using server As New FtpServer("sampleuser", "another"), form = Open()
            PointAtServer(form, server)
            Click("OK")
            form.SaveToWebserverToolStripMenuItem.PerformClick()
            Assert.Equal("Could not save to FTP Server", Messages.Last())
            Assert.Contains("FTP Error : 530 - ", form.txtMessage.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Print_MakesAPdfOfInkedPagesAndExitClosesTheWindow()
        Dim pdfs = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "PDF")
        ' The PDFs present beforehand are kept so the new one can be found as the set difference.
        Dim before = If(Directory.Exists(pdfs), Directory.GetFiles(pdfs), {})
        Using form = Open()
            ' 150 short lines are enough to need more than one printed page, which the check on
            ' images.Length relies on.
            form.AxHTMLed1.DocumentText = String.Join(vbLf, Enumerable.Range(1, 150).Select(Function(i) "line " & i))
            Click("OK")
            form.PrintToolStripMenuItem.PerformClick()
            Dim waited = 0
            ' Polls every 100 ms for up to 200 rounds, about 20 seconds, until a new file appears
            ' in the PDF folder.
            While (Not Directory.Exists(pdfs) OrElse Directory.GetFiles(pdfs).Length = before.Length) AndAlso waited < 200
                Threading.Thread.Sleep(100)
                waited += 1
            End While
            ' The poll stops as soon as a new file exists, so a further second passes before it is
            ' read.
            Threading.Thread.Sleep(1000)
            Dim pages = Temp("page")
            ' Single throws unless exactly one new PDF appeared. Each page is rendered to a PNG in
            ' the new folder behind the "page" prefix.
            Process.Start("pdftoppm", "-png -r 20 """ & Directory.GetFiles(pdfs).Except(before).Single() & """ " & pages).WaitForExit()
            ' That folder was empty until now, so it holds only the rendered pages.
            Dim images = Directory.GetFiles(Path.GetDirectoryName(pages))
            Assert.True(images.Length > 1)
            For Each image In images
                Using page As New Drawing.Bitmap(image)
                    ' Every page must have at least one dark pixel (brightness below 0.5). Index i
                    ' maps to x = i Mod width and y = i \ width, so with width 170, i = 345 gives
                    ' x 5, y 2.
                    Assert.Contains(Enumerable.Range(0, page.Width * page.Height), Function(i) page.GetPixel(i Mod page.Width, i \ page.Width).GetBrightness() < 0.5)
                End Using
            Next
            form.ExitToolStripMenuItem.PerformClick()
            ' Exit disposes the form; the Dispose at End Using then runs on a form that is already
            ' disposed.
            Assert.True(form.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub Edit_CutCopyPasteUndoRedo_ActOnTheDocument()
        Using form = Open()
            form.AxHTMLed1.DocumentHTML = "one two"
            ' selectText takes a start and a length: (0, 4) selects "one ", which the cut removes,
            ' leaving "two".
            form.AxHTMLed1.selectText(0, 4)
            form.CutToolStripMenuItem.PerformClick()
            Assert.Equal("two", form.AxHTMLed1.DocumentHTML)
            ' A length of 0 puts the caret at the end of "two", so the paste appends "one ".
            form.AxHTMLed1.selectText(3, 0)
            form.PasteToolStripMenuItem.PerformClick()
            Assert.Equal("twoone ", form.AxHTMLed1.DocumentHTML)
            form.AxHTMLed1.selectText(0, 3)
            form.CopyToolStripMenuItem.PerformClick()
            form.AxHTMLed1.selectText(7, 0)
            form.PasteToolStripMenuItem.PerformClick()
            Assert.Equal("twoone two", form.AxHTMLed1.DocumentHTML)
            ' The two undos reverse both pastes, back to "two"; a single redo restores the first
            ' paste.
            form.UndoToolStripMenuItem.PerformClick()
            form.UndoToolStripMenuItem.PerformClick()
            Assert.Equal("two", form.AxHTMLed1.DocumentHTML)
            form.RedoToolStripMenuItem.PerformClick()
            Assert.Equal("twoone ", form.AxHTMLed1.DocumentHTML)
        End Using
    End Sub

    <Fact>
    Public Sub LockTheEditor_TogglesEditorEnabled()
        Using form = Open()
            form.LocktheEditorToolStripMenuItem.PerformClick()
            Assert.False(form.AxHTMLed1.EditorEnabled)
            Dim surface = All(form.AxHTMLed1).OfType(Of TextBox)().Single()
            Assert.True(surface.ReadOnly)
            Assert.False(All(form.AxHTMLed1).OfType(Of ToolStrip)().Any(Function(t) t.Visible))
            ' A second click unlocks the editor, making the surface writable again and showing all
            ' three toolbars.
            form.LocktheEditorToolStripMenuItem.PerformClick()
            Assert.True(form.AxHTMLed1.EditorEnabled)
            Assert.False(surface.ReadOnly)
            Assert.Equal(3, All(form.AxHTMLed1).OfType(Of ToolStrip)().Count(Function(t) t.Visible))
        End Using
    End Sub

    <Fact>
    Public Sub Images_AutoUploadInsertAndUploadAll()
        Dim image = Temp("pic.png")
        File.WriteAllBytes(image, {137, 80, 78, 71, 0, 1, 2})
        Using server As New FtpServer("sampleuser", "<ftp-password>"), form = Open()
            PointAtServer(form, server)
            ' Temp("x") makes a fresh empty folder, not the one that holds pic.png.
            form.AxHTMLed1.LocalImageStore = Path.GetDirectoryName(Temp("x"))
            form.AutoUploadImagesToolStripMenuItem.PerformClick()
            Assert.True(form.AxHTMLed1.UploadImages)
            Assert.True(form.AutoUploadImagesToolStripMenuItem.Checked)
            ' The second click clears the check again, so each click toggles.
            form.AutoUploadImagesToolStripMenuItem.PerformClick()
            Assert.False(form.AutoUploadImagesToolStripMenuItem.Checked)

            Click("OK")
            form.UploadalllocalimagesToolStripMenuItem.PerformClick()
            Assert.Equal("No images to upload!", Messages.Last())

            ChooseFile(image, "Open")
            form.InsertImageandalwaysFTPToolStripMenuItem.PerformClick()
            ' The remote path includes "www" while the inserted URL does not.
            Dim remote = Path.Combine(server.Root, "htmleditor.example/www/sample/pic.png")
            Assert.Equal(File.ReadAllBytes(image), File.ReadAllBytes(remote))
            Assert.Contains("<IMG src=""http://htmleditor.example/sample/pic.png"">", form.AxHTMLed1.DocumentHTML)

            ' The remote copy is deleted so that its reappearance proves upload-all sent it again.
            File.Delete(remote)
            ' The document now points at the local file by a file URI, which upload-all rewrites
            ' to the web address.
            form.AxHTMLed1.DocumentHTML = "<IMG src=""" & New Uri(image).AbsoluteUri & """>"
            form.UploadalllocalimagesToolStripMenuItem.PerformClick()
            Assert.True(File.Exists(remote))
            Assert.Equal("<IMG src=""http://htmleditor.example/sample/pic.png"">", form.AxHTMLed1.DocumentHTML)
        End Using
    End Sub

    <Fact>
    Public Sub CheckSpelling_CorrectsAWordThenLogsCompletion()
        Using form = Open()
            ' The misspelt class name stays as it was; only "recieve" in the text is corrected.
            form.AxHTMLed1.DocumentHTML = "<P class=wrongg>I recieve</P>"
            Click("Yes")
            form.CheckSpellingToolStripMenuItem.PerformClick()
            Assert.Equal("<P class=wrongg>I receive</P>", form.AxHTMLed1.DocumentHTML)
            Assert.Contains("Spell Check Complete : False", form.txtMessage.Text)
        End Using
    End Sub

    <Fact>
    Public Sub CheckSpelling_Cancelled_LeavesTheRestAndLogsTrue()
        Using form = Open()
            form.AxHTMLed1.DocumentHTML = "speling mistaik"
            ' Cancel ends the check at once. Compare the previous test, where the finished check
            ' logs False.
            Click("Cancel")
            form.CheckSpellingToolStripMenuItem.PerformClick()
            Assert.Equal("speling mistaik", form.AxHTMLed1.DocumentHTML)
            Assert.Contains("Spell Check Complete : True", form.txtMessage.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Selection_GetFormatAndInsert()
        Using form = Open()
            form.AxHTMLed1.DocumentHTML = "<B>bold</B> plain"
            form.AxHTMLed1.selectText(0, 11)
            ' Each selection menu item shows a message box, so an OK is queued before each one.
            Click("OK")
            form.GetSelectionasTextToolStripMenuItem.PerformClick()
            Assert.Equal("bold", Messages.Last())
            Click("OK")
            form.GetSelectionasHTMLToolStripMenuItem.PerformClick()
            Assert.Equal("<B>bold</B>", Messages.Last())

            Const field = "<A href="""" style=""color=BLUE"">MAILMERGEFIELD</A>"
            form.AxHTMLed1.DocumentHTML = "x"
            form.AxHTMLed1.selectText(0, 1)
            form.FormatSelectioninSPANToolStripMenuItem.PerformClick()
            Assert.Equal("<SPAN style=""color=green"">x</SPAN>", form.AxHTMLed1.DocumentHTML)
            form.AxHTMLed1.DocumentHTML = "ab"
            ' Selects "b", so the field lands between "a" and "b".
            form.AxHTMLed1.selectText(1, 1)
            form.InsertbeforeselectionToolStripMenuItem.PerformClick()
            Assert.Equal("a" & field & "b", form.AxHTMLed1.DocumentHTML)
            form.AxHTMLed1.DocumentHTML = "ab"
            form.AxHTMLed1.selectText(0, 1)
            form.InsertafterselectionToolStripMenuItem.PerformClick()
            Assert.Equal("a" & field & "b", form.AxHTMLed1.DocumentHTML)
            ' Selects the leading "a" of the visible text "aMAILMERGEFIELDb", which the field then
            ' replaces.
            form.AxHTMLed1.selectText(0, 1)
            form.InsertandreplaceselectionToolStripMenuItem.PerformClick()
            Assert.Equal(field & field & "b", form.AxHTMLed1.DocumentHTML)
            form.AxHTMLed1.DocumentHTML = "aaa" & vbLf & "bbb" & vbLf & "ccc"
            ' Offsets count the line breaks: "aaa" is 0-2, the break is 3, "bbb" is 4-6 and the
            ' break is 7. So (5, 3) covers "bb" and the second break, and the field goes in at
            ' offset 8, before "ccc".
            form.AxHTMLed1.selectText(5, 3)
            form.InsertafterselectionToolStripMenuItem.PerformClick()
            Assert.Equal("aaa" & vbLf & "bbb" & vbLf & field & "ccc", form.AxHTMLed1.DocumentHTML)
        End Using
    End Sub

    <Fact>
    Public Sub Events_ToolButtonClickReachesTheLogAndKeysTheDebugOutput()
        Dim debug As New StringWriter
        ' Captures Debug output so the key log can be checked at the end.
        Diagnostics.Debug.Listeners.Add(New Diagnostics.TextWriterTraceListener(debug))
        Using form = Open()
            form.AxHTMLed1.DocumentHTML = "word"
            form.AxHTMLed1.selectText(0, 4)
            ' Looks through the items of every toolbar for the one named "bold".
            Dim bold = All(form.AxHTMLed1).OfType(Of ToolStrip)().SelectMany(Function(t) t.Items.Cast(Of ToolStripItem)()).First(Function(i) i.Name = "bold")
            bold.PerformClick()
            Assert.Contains("Clicked : bold", form.txtMessage.Text)
            Assert.Equal("<B>word</B>", form.AxHTMLed1.DocumentHTML)
            Dim surface = All(form.AxHTMLed1).OfType(Of TextBox)().Single()
            ' Calls the protected OnKeyPress by reflection to simulate typing "q", whose character
            ' code 113 appears in the debug line.
            surface.GetType().GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(surface, {New KeyPressEventArgs("q"c)})
            Assert.Contains("Ed : 113", debug.ToString())
        End Using
    End Sub
End Class
