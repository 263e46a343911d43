<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveToFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveToWebserverToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UndoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RedoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LocktheEditorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ImagesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AutoUploadImagesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InsertImageandalwaysFTPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UploadalllocalimagesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CheckSpellingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SelectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GetSelectionasTextToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GetSelectionasHTMLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FormatSelectioninSPANToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InsertHTMLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InsertbeforeselectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InsertafterselectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InsertandreplaceselectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.leftRaftingContainer = New System.Windows.Forms.ToolStripPanel
        Me.rightRaftingContainer = New System.Windows.Forms.ToolStripPanel
        Me.topRaftingContainer = New System.Windows.Forms.ToolStripPanel
        Me.bottomRaftingContainer = New System.Windows.Forms.ToolStripPanel
        Me.txtMessage = New System.Windows.Forms.TextBox
        Me.AxHTMLed1 = New AxlorbeVia.AxHTMLed
        Me.MenuStrip1.SuspendLayout()
        Me.topRaftingContainer.SuspendLayout()
        CType(Me.AxHTMLed1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.OptionsToolStripMenuItem, Me.SelectionToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(6, 2, 0, 2)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenFileToolStripMenuItem, Me.SaveToFileToolStripMenuItem, Me.SaveToWebserverToolStripMenuItem, Me.PrintToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Text = "File"
        '
        'OpenFileToolStripMenuItem
        '
        Me.OpenFileToolStripMenuItem.Name = "OpenFileToolStripMenuItem"
        Me.OpenFileToolStripMenuItem.Text = "Open File"
        '
        'SaveToFileToolStripMenuItem
        '
        Me.SaveToFileToolStripMenuItem.Name = "SaveToFileToolStripMenuItem"
        Me.SaveToFileToolStripMenuItem.Text = "Save To File"
        '
        'SaveToWebserverToolStripMenuItem
        '
        Me.SaveToWebserverToolStripMenuItem.Name = "SaveToWebserverToolStripMenuItem"
        Me.SaveToWebserverToolStripMenuItem.Text = "Save To Webserver"
        '
        'PrintToolStripMenuItem
        '
        Me.PrintToolStripMenuItem.Name = "PrintToolStripMenuItem"
        Me.PrintToolStripMenuItem.Text = "Print"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Text = "exit"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CutToolStripMenuItem, Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem, Me.UndoToolStripMenuItem, Me.RedoToolStripMenuItem})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Text = "Edit"
        '
        'CutToolStripMenuItem
        '
        Me.CutToolStripMenuItem.Name = "CutToolStripMenuItem"
        Me.CutToolStripMenuItem.Text = "Cut"
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.Text = "Copy"
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.Text = "Paste"
        '
        'UndoToolStripMenuItem
        '
        Me.UndoToolStripMenuItem.Name = "UndoToolStripMenuItem"
        Me.UndoToolStripMenuItem.Text = "Undo"
        '
        'RedoToolStripMenuItem
        '
        Me.RedoToolStripMenuItem.Name = "RedoToolStripMenuItem"
        Me.RedoToolStripMenuItem.Text = "Redo"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LocktheEditorToolStripMenuItem, Me.ImagesToolStripMenuItem, Me.CheckSpellingToolStripMenuItem})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Text = "Options"
        '
        'LocktheEditorToolStripMenuItem
        '
        Me.LocktheEditorToolStripMenuItem.Name = "LocktheEditorToolStripMenuItem"
        Me.LocktheEditorToolStripMenuItem.Text = "Lock the Editor"
        '
        'ImagesToolStripMenuItem
        '
        Me.ImagesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AutoUploadImagesToolStripMenuItem, Me.InsertImageandalwaysFTPToolStripMenuItem, Me.UploadalllocalimagesToolStripMenuItem})
        Me.ImagesToolStripMenuItem.Name = "ImagesToolStripMenuItem"
        Me.ImagesToolStripMenuItem.Text = "Images"
        '
        'AutoUploadImagesToolStripMenuItem
        '
        Me.AutoUploadImagesToolStripMenuItem.Name = "AutoUploadImagesToolStripMenuItem"
        Me.AutoUploadImagesToolStripMenuItem.Text = "Auto Upload Images"
        '
        'InsertImageandalwaysFTPToolStripMenuItem
        '
        Me.InsertImageandalwaysFTPToolStripMenuItem.Name = "InsertImageandalwaysFTPToolStripMenuItem"
        Me.InsertImageandalwaysFTPToolStripMenuItem.Text = "Insert Image and always FTP"
        '
        'UploadalllocalimagesToolStripMenuItem
        '
        Me.UploadalllocalimagesToolStripMenuItem.Name = "UploadalllocalimagesToolStripMenuItem"
        Me.UploadalllocalimagesToolStripMenuItem.Text = "Upload all local images"
        '
        'CheckSpellingToolStripMenuItem
        '
        Me.CheckSpellingToolStripMenuItem.Name = "CheckSpellingToolStripMenuItem"
        Me.CheckSpellingToolStripMenuItem.Text = "Check Spelling"
        '
        'SelectionToolStripMenuItem
        '
        Me.SelectionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GetSelectionasTextToolStripMenuItem, Me.GetSelectionasHTMLToolStripMenuItem, Me.FormatSelectioninSPANToolStripMenuItem, Me.InsertHTMLToolStripMenuItem})
        Me.SelectionToolStripMenuItem.Name = "SelectionToolStripMenuItem"
        Me.SelectionToolStripMenuItem.Text = "Selection"
        '
        'GetSelectionasTextToolStripMenuItem
        '
        Me.GetSelectionasTextToolStripMenuItem.Name = "GetSelectionasTextToolStripMenuItem"
        Me.GetSelectionasTextToolStripMenuItem.Text = "Get Selection as Text"
        '
        'GetSelectionasHTMLToolStripMenuItem
        '
        Me.GetSelectionasHTMLToolStripMenuItem.Name = "GetSelectionasHTMLToolStripMenuItem"
        Me.GetSelectionasHTMLToolStripMenuItem.Text = "Get Selection as HTML"
        '
        'FormatSelectioninSPANToolStripMenuItem
        '
        Me.FormatSelectioninSPANToolStripMenuItem.Name = "FormatSelectioninSPANToolStripMenuItem"
        Me.FormatSelectioninSPANToolStripMenuItem.Text = "Format Selection in SPAN"
        '
        'InsertHTMLToolStripMenuItem
        '
        Me.InsertHTMLToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InsertbeforeselectionToolStripMenuItem, Me.InsertafterselectionToolStripMenuItem, Me.InsertandreplaceselectionToolStripMenuItem})
        Me.InsertHTMLToolStripMenuItem.Name = "InsertHTMLToolStripMenuItem"
        Me.InsertHTMLToolStripMenuItem.Text = "Insert HTML"
        '
        'InsertbeforeselectionToolStripMenuItem
        '
        Me.InsertbeforeselectionToolStripMenuItem.Name = "InsertbeforeselectionToolStripMenuItem"
        Me.InsertbeforeselectionToolStripMenuItem.Text = "Insert before selection"
        '
        'InsertafterselectionToolStripMenuItem
        '
        Me.InsertafterselectionToolStripMenuItem.Name = "InsertafterselectionToolStripMenuItem"
        Me.InsertafterselectionToolStripMenuItem.Text = "Insert after selection"
        '
        'InsertandreplaceselectionToolStripMenuItem
        '
        Me.InsertandreplaceselectionToolStripMenuItem.Name = "InsertandreplaceselectionToolStripMenuItem"
        Me.InsertandreplaceselectionToolStripMenuItem.Text = "Insert and replace selection"
        '
        'leftRaftingContainer
        '
        Me.leftRaftingContainer.Dock = System.Windows.Forms.DockStyle.Left
        Me.leftRaftingContainer.Name = "leftRaftingContainer"
        '
        'rightRaftingContainer
        '
        Me.rightRaftingContainer.Dock = System.Windows.Forms.DockStyle.Right
        Me.rightRaftingContainer.Name = "rightRaftingContainer"
        '
        'topRaftingContainer
        '
        Me.topRaftingContainer.Controls.Add(Me.MenuStrip1)
        Me.topRaftingContainer.Dock = System.Windows.Forms.DockStyle.Top
        Me.topRaftingContainer.Name = "topRaftingContainer"
        '
        'bottomRaftingContainer
        '
        Me.bottomRaftingContainer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.bottomRaftingContainer.Name = "bottomRaftingContainer"
        '
        'txtMessage
        '
        Me.txtMessage.AcceptsReturn = True
        Me.txtMessage.Location = New System.Drawing.Point(8, 407)
        Me.txtMessage.Multiline = True
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMessage.Size = New System.Drawing.Size(707, 77)
        Me.txtMessage.TabIndex = 5
        '
        'AxHTMLed1
        '
        Me.AxHTMLed1.Enabled = True
        Me.AxHTMLed1.Location = New System.Drawing.Point(6, 33)
        Me.AxHTMLed1.Name = "AxHTMLed1"
        Me.AxHTMLed1.OcxState = CType(resources.GetObject("AxHTMLed1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxHTMLed1.Size = New System.Drawing.Size(708, 364)
        Me.AxHTMLed1.TabIndex = 10
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(721, 492)
        Me.Controls.Add(Me.AxHTMLed1)
        Me.Controls.Add(Me.txtMessage)
        Me.Controls.Add(Me.leftRaftingContainer)
        Me.Controls.Add(Me.rightRaftingContainer)
        Me.Controls.Add(Me.topRaftingContainer)
        Me.Controls.Add(Me.bottomRaftingContainer)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.MenuStrip1.ResumeLayout(False)
        Me.topRaftingContainer.ResumeLayout(False)
        Me.topRaftingContainer.PerformLayout()
        CType(Me.AxHTMLed1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents leftRaftingContainer As System.Windows.Forms.ToolStripPanel
    Friend WithEvents rightRaftingContainer As System.Windows.Forms.ToolStripPanel
    Friend WithEvents topRaftingContainer As System.Windows.Forms.ToolStripPanel
    Friend WithEvents bottomRaftingContainer As System.Windows.Forms.ToolStripPanel
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveToFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveToWebserverToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UndoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RedoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LocktheEditorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImagesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckSpellingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AutoUploadImagesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InsertImageandalwaysFTPToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UploadalllocalimagesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GetSelectionasTextToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GetSelectionasHTMLToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FormatSelectioninSPANToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InsertHTMLToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InsertbeforeselectionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InsertafterselectionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InsertandreplaceselectionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtMessage As System.Windows.Forms.TextBox
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AxHTMLed1 As AxlorbeVia.AxHTMLed

End Class
