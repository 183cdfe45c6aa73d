<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ClientTranslationEditor
    Inherits VelmeNex.ZennoRia.UI.Windows.Forms.StandardForm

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ClientTranslationEditor))
        Dim ListViewPopulationSettings1 As VelmeNex.ZennoRia.UI.ListViewPopulationSettings = New VelmeNex.ZennoRia.UI.ListViewPopulationSettings()
        Dim ListViewPopulationColumn1 As VelmeNex.ZennoRia.UI.ListViewPopulationColumn = New VelmeNex.ZennoRia.UI.ListViewPopulationColumn()
        Dim ListViewPopulationColumn2 As VelmeNex.ZennoRia.UI.ListViewPopulationColumn = New VelmeNex.ZennoRia.UI.ListViewPopulationColumn()
        Me.GradientFormHeader1 = New VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader(Me.components)
        Me.tscMain = New System.Windows.Forms.ToolStripContainer()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblTranslated = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblRemaining = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblTotal = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.lstKeys = New VelmeNex.ZennoRia.UI.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.imgList = New System.Windows.Forms.ImageList(Me.components)
        Me.ghTitle = New VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader(Me.components)
        Me.pnlMessage = New System.Windows.Forms.Panel()
        Me.tgTranslatedMessage = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.Label5 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.RichTextToolStrip1 = New VelmeNex.ZennoRia.UI.Windows.Forms.RichTextToolStrip()
        Me.Label4 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.Label3 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.rtfTranslatedMessage = New VelmeNex.ZennoRia.UI.Windows.Forms.RichTextbox()
        Me.MessageItemsForTranslations = New MessageItemsForTranslationsBO(Me.components)
        Me.txtTranslatedTitle = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox()
        Me.chkMessageComplete = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox()
        Me.tgOrgMessage = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.Label2 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.Label1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.RichTextbox1 = New VelmeNex.ZennoRia.UI.Windows.Forms.RichTextbox()
        Me.txtOrgTitle = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox()
        Me.pnlTextValue = New System.Windows.Forms.Panel()
        Me.tgTranslatedTextValue = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.Label6 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.chkCompleteTextvalue = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox()
        Me.txtTranslatedTextValue = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox()
        Me.tgOrgTextValue = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.txtOrgTextValue = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox()
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.cmdOpen = New System.Windows.Forms.ToolStripButton()
        Me.cmdClosePackage = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdSave = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdNavUp = New System.Windows.Forms.ToolStripButton()
        Me.cmdNavDown = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdEmail = New System.Windows.Forms.ToolStripButton()
        Me.OpenPackage = New System.Windows.Forms.OpenFileDialog()
        Me.tmFocusTextValue = New System.Windows.Forms.Timer(Me.components)
        Me.MyWaitWindow = New VelmeNex.ZennoRia.Messaging.WaitWindow(Me.components)
        Me.tmFocusMessage = New System.Windows.Forms.Timer(Me.components)
        Me.tscMain.BottomToolStripPanel.SuspendLayout()
        Me.tscMain.ContentPanel.SuspendLayout()
        Me.tscMain.TopToolStripPanel.SuspendLayout()
        Me.tscMain.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.pnlMessage.SuspendLayout()
        Me.tgTranslatedMessage.SuspendLayout()
        Me.tgOrgMessage.SuspendLayout()
        Me.pnlTextValue.SuspendLayout()
        Me.tgTranslatedTextValue.SuspendLayout()
        Me.tgOrgTextValue.SuspendLayout()
        Me.tsMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'GradientFormHeader1
        '
        Me.GradientFormHeader1.DetailText = "Use the settings below to open an existing translation package and begin the tran" & _
            "slation process."
        Me.GradientFormHeader1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GradientFormHeader1.HeaderImage = CType(resources.GetObject("GradientFormHeader1.HeaderImage"), System.Drawing.Image)
        Me.GradientFormHeader1.Location = New System.Drawing.Point(0, 0)
        Me.GradientFormHeader1.Name = "GradientFormHeader1"
        Me.GradientFormHeader1.ParentContainer = Me
        Me.GradientFormHeader1.PropertyToLocalize = "Title"
        Me.GradientFormHeader1.Size = New System.Drawing.Size(876, 60)
        Me.GradientFormHeader1.TabIndex = 0
        Me.GradientFormHeader1.TabStop = False
        Me.GradientFormHeader1.Title = "ZennoRia Client Translation Tool"
        '
        'tscMain
        '
        '
        'tscMain.BottomToolStripPanel
        '
        Me.tscMain.BottomToolStripPanel.Controls.Add(Me.StatusStrip1)
        '
        'tscMain.ContentPanel
        '
        Me.tscMain.ContentPanel.Controls.Add(Me.SplitContainer1)
        Me.tscMain.ContentPanel.Size = New System.Drawing.Size(876, 529)
        Me.tscMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tscMain.Location = New System.Drawing.Point(0, 60)
        Me.tscMain.Name = "tscMain"
        Me.tscMain.Size = New System.Drawing.Size(876, 582)
        Me.tscMain.TabIndex = 1
        Me.tscMain.Text = "ToolStripContainer1"
        '
        'tscMain.TopToolStripPanel
        '
        Me.tscMain.TopToolStripPanel.Controls.Add(Me.tsMain)
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.lblTranslated, Me.ToolStripStatusLabel2, Me.lblRemaining, Me.ToolStripStatusLabel3, Me.lblTotal})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 0)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(876, 22)
        Me.StatusStrip1.TabIndex = 0
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(71, 17)
        Me.ToolStripStatusLabel1.Text = "Translated:"
        '
        'lblTranslated
        '
        Me.lblTranslated.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTranslated.Name = "lblTranslated"
        Me.lblTranslated.Size = New System.Drawing.Size(13, 17)
        Me.lblTranslated.Text = "0"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.ToolStripStatusLabel2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(74, 17)
        Me.ToolStripStatusLabel2.Text = "Remaining:"
        '
        'lblRemaining
        '
        Me.lblRemaining.Name = "lblRemaining"
        Me.lblRemaining.Size = New System.Drawing.Size(13, 17)
        Me.lblRemaining.Text = "0"
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.ToolStripStatusLabel3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(43, 17)
        Me.ToolStripStatusLabel3.Text = "Total:"
        '
        'lblTotal
        '
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(13, 17)
        Me.lblTotal.Text = "0"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.lstKeys)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ghTitle)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.pnlTextValue)
        Me.SplitContainer1.Panel2.Controls.Add(Me.pnlMessage)
        Me.SplitContainer1.Size = New System.Drawing.Size(876, 529)
        Me.SplitContainer1.SplitterDistance = 241
        Me.SplitContainer1.TabIndex = 0
        '
        'lstKeys
        '
        Me.lstKeys.CausesValidation = False
        Me.lstKeys.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.lstKeys.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstKeys.FullRowSelect = True
        Me.lstKeys.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstKeys.HideSelection = False
        Me.lstKeys.Location = New System.Drawing.Point(0, 25)
        Me.lstKeys.MultiSelect = False
        Me.lstKeys.Name = "lstKeys"
        Me.lstKeys.ParentContainer = Me
        Me.lstKeys.PopulateOnFormLoad = VelmeNex.ZennoRia.UI.PopulateOnLoadOptions.DoNotPopulate
        ListViewPopulationSettings1.BusinessObjectType = "SFMessaging.MessageItemsForTranslationsBO"
        ListViewPopulationSettings1.DisplayFieldNames.AddRange(New String() {"msg_key"})
        ListViewPopulationColumn1.FormatString = ""
        ListViewPopulationColumn1.PopulationType = VelmeNex.ZennoRia.UI.ListViewColumnPopulationType.FieldName
        ListViewPopulationColumn2.FormatString = "{0}"
        ListViewPopulationColumn2.PopulationType = VelmeNex.ZennoRia.UI.ListViewColumnPopulationType.FieldName
        ListViewPopulationSettings1.FormatColumns.AddRange(New VelmeNex.ZennoRia.UI.ListViewPopulationColumn() {ListViewPopulationColumn1, ListViewPopulationColumn2})
        ListViewPopulationSettings1.FormatString = "{0}"
        ListViewPopulationSettings1.MethodToExecute = "CopyDataFrom;VelmeNex.ZennoRia.Business.BusinessLayerBase,VelmeNex.ZennoRia.Bus" & _
            "iness.BusinessCloneDataType"
        ListViewPopulationSettings1.ValueMember = "msg_pk"
        Me.lstKeys.PopulationDataSourceSettings = ListViewPopulationSettings1
        Me.lstKeys.Size = New System.Drawing.Size(241, 504)
        Me.lstKeys.SmallImageList = Me.imgList
        Me.lstKeys.TabIndex = 0
        Me.lstKeys.UseCompatibleStateImageBehavior = False
        Me.lstKeys.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 24
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Key"
        Me.ColumnHeader2.Width = 190
        '
        'imgList
        '
        Me.imgList.ImageStream = CType(resources.GetObject("imgList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgList.TransparentColor = System.Drawing.Color.Transparent
        Me.imgList.Images.SetKeyName(0, "media_stop_red.png")
        Me.imgList.Images.SetKeyName(1, "media_pause.png")
        Me.imgList.Images.SetKeyName(2, "check.png")
        Me.imgList.Images.SetKeyName(3, "nav_right_blue.png")
        '
        'ghTitle
        '
        Me.ghTitle.DetailText = ""
        Me.ghTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.ghTitle.Location = New System.Drawing.Point(0, 0)
        Me.ghTitle.Name = "ghTitle"
        Me.ghTitle.ParentContainer = Me
        Me.ghTitle.PropertyToLocalize = "Title"
        Me.ghTitle.Size = New System.Drawing.Size(241, 25)
        Me.ghTitle.TabIndex = 1
        Me.ghTitle.TabStop = False
        Me.ghTitle.Title = "No package open..."
        Me.ghTitle.TitleFont = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        Me.ghTitle.TitleYOffset = 1
        '
        'pnlMessage
        '
        Me.pnlMessage.Controls.Add(Me.tgTranslatedMessage)
        Me.pnlMessage.Controls.Add(Me.tgOrgMessage)
        Me.pnlMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMessage.Location = New System.Drawing.Point(0, 0)
        Me.pnlMessage.Name = "pnlMessage"
        Me.pnlMessage.Size = New System.Drawing.Size(631, 529)
        Me.pnlMessage.TabIndex = 2
        Me.pnlMessage.Visible = False
        '
        'tgTranslatedMessage
        '
        Me.tgTranslatedMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tgTranslatedMessage.Controls.Add(Me.Label5)
        Me.tgTranslatedMessage.Controls.Add(Me.RichTextToolStrip1)
        Me.tgTranslatedMessage.Controls.Add(Me.Label4)
        Me.tgTranslatedMessage.Controls.Add(Me.Label3)
        Me.tgTranslatedMessage.Controls.Add(Me.rtfTranslatedMessage)
        Me.tgTranslatedMessage.Controls.Add(Me.txtTranslatedTitle)
        Me.tgTranslatedMessage.Controls.Add(Me.chkMessageComplete)
        Me.tgTranslatedMessage.Location = New System.Drawing.Point(3, 219)
        Me.tgTranslatedMessage.Name = "tgTranslatedMessage"
        Me.tgTranslatedMessage.ParentContainer = Me
        Me.tgTranslatedMessage.Size = New System.Drawing.Size(625, 307)
        Me.tgTranslatedMessage.TabIndex = 0
        Me.tgTranslatedMessage.Title = "Translated Text"
        Me.tgTranslatedMessage.TitleHeadingGradientBegin = System.Drawing.SystemColors.GradientInactiveCaption
        Me.tgTranslatedMessage.TitleHeadingGradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.tgTranslatedMessage.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.ThemeHeadingGradient
        Me.tgTranslatedMessage.TitleTextColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.tgTranslatedMessage.TitleXOffset = 5
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label5.IgnoreManageReadOnlyState = True
        Me.Label5.Location = New System.Drawing.Point(387, 70)
        Me.Label5.Name = "Label5"
        Me.Label5.ParentContainer = Me
        Me.Label5.Size = New System.Drawing.Size(229, 14)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "(Ctrl + Insert to insert the original message)"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'RichTextToolStrip1
        '
        Me.RichTextToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.RichTextToolStrip1.Location = New System.Drawing.Point(7, 88)
        Me.RichTextToolStrip1.Name = "RichTextToolStrip1"
        Me.RichTextToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.RichTextToolStrip1.Size = New System.Drawing.Size(610, 25)
        Me.RichTextToolStrip1.TabIndex = 3
        Me.RichTextToolStrip1.Text = "RichTextToolStrip1"
        '
        'Label4
        '
        Me.Label4.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label4.IgnoreManageReadOnlyState = True
        Me.Label4.Location = New System.Drawing.Point(7, 70)
        Me.Label4.Name = "Label4"
        Me.Label4.ParentContainer = Me
        Me.Label4.Size = New System.Drawing.Size(100, 14)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Message"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label3.IgnoreManageReadOnlyState = True
        Me.Label3.Location = New System.Drawing.Point(7, 28)
        Me.Label3.Name = "Label3"
        Me.Label3.ParentContainer = Me
        Me.Label3.Size = New System.Drawing.Size(100, 14)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Title"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'rtfTranslatedMessage
        '
        Me.rtfTranslatedMessage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtfTranslatedMessage.BindingField = "msg_new_text"
        Me.rtfTranslatedMessage.BusinessObject = Me.MessageItemsForTranslations
        Me.rtfTranslatedMessage.BusinessObjectEvaluated = True
        Me.rtfTranslatedMessage.FormattingToolStrip = Me.RichTextToolStrip1
        Me.rtfTranslatedMessage.IgnoreManageReadOnlyState = True
        Me.rtfTranslatedMessage.Location = New System.Drawing.Point(7, 113)
        Me.rtfTranslatedMessage.Name = "rtfTranslatedMessage"
        Me.rtfTranslatedMessage.Size = New System.Drawing.Size(609, 166)
        Me.rtfTranslatedMessage.TabIndex = 4
        Me.rtfTranslatedMessage.Text = ""
        '
        'MessageItemsForTranslations
        '
        Me.MessageItemsForTranslations.ParentContainer = Me
        Me.MessageItemsForTranslations.SynchronizingObject = Me
        '
        'txtTranslatedTitle
        '
        Me.txtTranslatedTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTranslatedTitle.BindingEditable = True
        Me.txtTranslatedTitle.BindingField = "msg_new_title"
        Me.txtTranslatedTitle.BusinessObject = Me.MessageItemsForTranslations
        Me.txtTranslatedTitle.BusinessObjectEvaluated = True
        Me.txtTranslatedTitle.IgnoreManageReadOnlyState = True
        Me.txtTranslatedTitle.Location = New System.Drawing.Point(7, 44)
        Me.txtTranslatedTitle.Name = "txtTranslatedTitle"
        Me.txtTranslatedTitle.Size = New System.Drawing.Size(611, 20)
        Me.txtTranslatedTitle.TabIndex = 1
        '
        'chkMessageComplete
        '
        Me.chkMessageComplete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkMessageComplete.AutoSize = True
        Me.chkMessageComplete.BindingField = "msg_new_complete"
        Me.chkMessageComplete.BusinessObject = Me.MessageItemsForTranslations
        Me.chkMessageComplete.BusinessObjectEvaluated = True
        Me.chkMessageComplete.IgnoreManageReadOnlyState = True
        Me.chkMessageComplete.Location = New System.Drawing.Point(7, 285)
        Me.chkMessageComplete.Name = "chkMessageComplete"
        Me.chkMessageComplete.ParentContainer = Me
        Me.chkMessageComplete.Size = New System.Drawing.Size(232, 17)
        Me.chkMessageComplete.TabIndex = 5
        Me.chkMessageComplete.Text = "Translation complete for this item. [ Ctrl + T ]"
        '
        'tgOrgMessage
        '
        Me.tgOrgMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tgOrgMessage.Controls.Add(Me.Label2)
        Me.tgOrgMessage.Controls.Add(Me.Label1)
        Me.tgOrgMessage.Controls.Add(Me.RichTextbox1)
        Me.tgOrgMessage.Controls.Add(Me.txtOrgTitle)
        Me.tgOrgMessage.Location = New System.Drawing.Point(3, 3)
        Me.tgOrgMessage.Name = "tgOrgMessage"
        Me.tgOrgMessage.ParentContainer = Me
        Me.tgOrgMessage.Size = New System.Drawing.Size(625, 210)
        Me.tgOrgMessage.TabIndex = 3
        Me.tgOrgMessage.Title = "Original Text"
        Me.tgOrgMessage.TitleHeadingGradientBegin = System.Drawing.SystemColors.GradientInactiveCaption
        Me.tgOrgMessage.TitleHeadingGradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.tgOrgMessage.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.ThemeHeadingGradient
        Me.tgOrgMessage.TitleTextColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.tgOrgMessage.TitleXOffset = 5
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label2.IgnoreManageReadOnlyState = True
        Me.Label2.Location = New System.Drawing.Point(7, 71)
        Me.Label2.Name = "Label2"
        Me.Label2.ParentContainer = Me
        Me.Label2.Size = New System.Drawing.Size(100, 14)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Message"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label1.IgnoreManageReadOnlyState = True
        Me.Label1.Location = New System.Drawing.Point(7, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.ParentContainer = Me
        Me.Label1.Size = New System.Drawing.Size(100, 14)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Title"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RichTextbox1
        '
        Me.RichTextbox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextbox1.BackColor = System.Drawing.Color.White
        Me.RichTextbox1.BindingField = "msg_text"
        Me.RichTextbox1.BusinessObject = Me.MessageItemsForTranslations
        Me.RichTextbox1.BusinessObjectEvaluated = True
        Me.RichTextbox1.IgnoreManageReadOnlyState = True
        Me.RichTextbox1.Location = New System.Drawing.Point(7, 87)
        Me.RichTextbox1.Name = "RichTextbox1"
        Me.RichTextbox1.ReadOnly = True
        Me.RichTextbox1.Size = New System.Drawing.Size(609, 112)
        Me.RichTextbox1.TabIndex = 1
        Me.RichTextbox1.Text = ""
        '
        'txtOrgTitle
        '
        Me.txtOrgTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOrgTitle.BindingEditable = True
        Me.txtOrgTitle.BindingField = "msg_title"
        Me.txtOrgTitle.BusinessObject = Me.MessageItemsForTranslations
        Me.txtOrgTitle.BusinessObjectEvaluated = True
        Me.txtOrgTitle.IgnoreManageReadOnlyState = True
        Me.txtOrgTitle.Location = New System.Drawing.Point(7, 44)
        Me.txtOrgTitle.Name = "txtOrgTitle"
        Me.txtOrgTitle.ReadOnly = True
        Me.txtOrgTitle.Size = New System.Drawing.Size(611, 20)
        Me.txtOrgTitle.TabIndex = 0
        '
        'pnlTextValue
        '
        Me.pnlTextValue.Controls.Add(Me.tgTranslatedTextValue)
        Me.pnlTextValue.Controls.Add(Me.tgOrgTextValue)
        Me.pnlTextValue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTextValue.Location = New System.Drawing.Point(0, 0)
        Me.pnlTextValue.Name = "pnlTextValue"
        Me.pnlTextValue.Size = New System.Drawing.Size(631, 529)
        Me.pnlTextValue.TabIndex = 1
        Me.pnlTextValue.Visible = False
        '
        'tgTranslatedTextValue
        '
        Me.tgTranslatedTextValue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tgTranslatedTextValue.Controls.Add(Me.Label6)
        Me.tgTranslatedTextValue.Controls.Add(Me.chkCompleteTextvalue)
        Me.tgTranslatedTextValue.Controls.Add(Me.txtTranslatedTextValue)
        Me.tgTranslatedTextValue.Location = New System.Drawing.Point(3, 238)
        Me.tgTranslatedTextValue.Name = "tgTranslatedTextValue"
        Me.tgTranslatedTextValue.ParentContainer = Me
        Me.tgTranslatedTextValue.Size = New System.Drawing.Size(625, 288)
        Me.tgTranslatedTextValue.TabIndex = 4
        Me.tgTranslatedTextValue.Title = "Translated Text"
        Me.tgTranslatedTextValue.TitleHeadingGradientBegin = System.Drawing.SystemColors.GradientInactiveCaption
        Me.tgTranslatedTextValue.TitleHeadingGradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.tgTranslatedTextValue.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.ThemeHeadingGradient
        Me.tgTranslatedTextValue.TitleTextColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.tgTranslatedTextValue.TitleXOffset = 5
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label6.IgnoreManageReadOnlyState = True
        Me.Label6.Location = New System.Drawing.Point(391, 25)
        Me.Label6.Name = "Label6"
        Me.Label6.ParentContainer = Me
        Me.Label6.Size = New System.Drawing.Size(229, 14)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "(Ctrl + Insert to insert the original message)"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkCompleteTextvalue
        '
        Me.chkCompleteTextvalue.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkCompleteTextvalue.AutoSize = True
        Me.chkCompleteTextvalue.BindingField = "msg_new_complete"
        Me.chkCompleteTextvalue.BusinessObject = Me.MessageItemsForTranslations
        Me.chkCompleteTextvalue.BusinessObjectEvaluated = True
        Me.chkCompleteTextvalue.IgnoreManageReadOnlyState = True
        Me.chkCompleteTextvalue.Location = New System.Drawing.Point(5, 266)
        Me.chkCompleteTextvalue.Name = "chkCompleteTextvalue"
        Me.chkCompleteTextvalue.ParentContainer = Me
        Me.chkCompleteTextvalue.Size = New System.Drawing.Size(232, 17)
        Me.chkCompleteTextvalue.TabIndex = 0
        Me.chkCompleteTextvalue.Text = "Translation complete for this item. [ Ctrl + T ]"
        '
        'txtTranslatedTextValue
        '
        Me.txtTranslatedTextValue.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTranslatedTextValue.BindingEditable = True
        Me.txtTranslatedTextValue.BindingField = "msg_new_text"
        Me.txtTranslatedTextValue.BusinessObject = Me.MessageItemsForTranslations
        Me.txtTranslatedTextValue.BusinessObjectEvaluated = True
        Me.txtTranslatedTextValue.IgnoreManageReadOnlyState = True
        Me.txtTranslatedTextValue.Location = New System.Drawing.Point(5, 43)
        Me.txtTranslatedTextValue.Multiline = True
        Me.txtTranslatedTextValue.Name = "txtTranslatedTextValue"
        Me.txtTranslatedTextValue.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtTranslatedTextValue.Size = New System.Drawing.Size(615, 217)
        Me.txtTranslatedTextValue.TabIndex = 0
        '
        'tgOrgTextValue
        '
        Me.tgOrgTextValue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tgOrgTextValue.Controls.Add(Me.txtOrgTextValue)
        Me.tgOrgTextValue.Location = New System.Drawing.Point(3, 3)
        Me.tgOrgTextValue.Name = "tgOrgTextValue"
        Me.tgOrgTextValue.ParentContainer = Me
        Me.tgOrgTextValue.Size = New System.Drawing.Size(625, 226)
        Me.tgOrgTextValue.TabIndex = 3
        Me.tgOrgTextValue.Title = "Original Text"
        Me.tgOrgTextValue.TitleHeadingGradientBegin = System.Drawing.SystemColors.GradientInactiveCaption
        Me.tgOrgTextValue.TitleHeadingGradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.tgOrgTextValue.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.ThemeHeadingGradient
        Me.tgOrgTextValue.TitleTextColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.tgOrgTextValue.TitleXOffset = 5
        '
        'txtOrgTextValue
        '
        Me.txtOrgTextValue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOrgTextValue.BindingEditable = True
        Me.txtOrgTextValue.BindingField = "msg_text"
        Me.txtOrgTextValue.BusinessObject = Me.MessageItemsForTranslations
        Me.txtOrgTextValue.BusinessObjectEvaluated = True
        Me.txtOrgTextValue.IgnoreManageReadOnlyState = True
        Me.txtOrgTextValue.Location = New System.Drawing.Point(5, 26)
        Me.txtOrgTextValue.Multiline = True
        Me.txtOrgTextValue.Name = "txtOrgTextValue"
        Me.txtOrgTextValue.ReadOnly = True
        Me.txtOrgTextValue.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtOrgTextValue.Size = New System.Drawing.Size(615, 195)
        Me.txtOrgTextValue.TabIndex = 0
        '
        'tsMain
        '
        Me.tsMain.Dock = System.Windows.Forms.DockStyle.None
        Me.tsMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsMain.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdOpen, Me.cmdClosePackage, Me.ToolStripSeparator1, Me.cmdSave, Me.ToolStripSeparator2, Me.cmdNavUp, Me.cmdNavDown, Me.ToolStripSeparator3, Me.cmdEmail})
        Me.tsMain.Location = New System.Drawing.Point(0, 0)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(876, 31)
        Me.tsMain.Stretch = True
        Me.tsMain.TabIndex = 0
        '
        'cmdOpen
        '
        Me.cmdOpen.Image = CType(resources.GetObject("cmdOpen.Image"), System.Drawing.Image)
        Me.cmdOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdOpen.Name = "cmdOpen"
        Me.cmdOpen.Size = New System.Drawing.Size(61, 28)
        Me.cmdOpen.Text = "Open"
        '
        'cmdClosePackage
        '
        Me.cmdClosePackage.Enabled = False
        Me.cmdClosePackage.Image = CType(resources.GetObject("cmdClosePackage.Image"), System.Drawing.Image)
        Me.cmdClosePackage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdClosePackage.Name = "cmdClosePackage"
        Me.cmdClosePackage.Size = New System.Drawing.Size(61, 28)
        Me.cmdClosePackage.Text = "Close"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 31)
        '
        'cmdSave
        '
        Me.cmdSave.Enabled = False
        Me.cmdSave.Image = CType(resources.GetObject("cmdSave.Image"), System.Drawing.Image)
        Me.cmdSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(59, 28)
        Me.cmdSave.Text = "Save"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 31)
        '
        'cmdNavUp
        '
        Me.cmdNavUp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdNavUp.Enabled = False
        Me.cmdNavUp.Image = CType(resources.GetObject("cmdNavUp.Image"), System.Drawing.Image)
        Me.cmdNavUp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdNavUp.Name = "cmdNavUp"
        Me.cmdNavUp.Size = New System.Drawing.Size(28, 28)
        Me.cmdNavUp.Text = "Previous"
        Me.cmdNavUp.ToolTipText = "Navigate to the previous key (Ctrl + Up Arrow)"
        '
        'cmdNavDown
        '
        Me.cmdNavDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdNavDown.Enabled = False
        Me.cmdNavDown.Image = CType(resources.GetObject("cmdNavDown.Image"), System.Drawing.Image)
        Me.cmdNavDown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdNavDown.Name = "cmdNavDown"
        Me.cmdNavDown.Size = New System.Drawing.Size(28, 28)
        Me.cmdNavDown.Text = "Next"
        Me.cmdNavDown.ToolTipText = "Navigate to the next key (Ctrl + Down Arrow)"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 31)
        '
        'cmdEmail
        '
        Me.cmdEmail.Enabled = False
        Me.cmdEmail.Image = CType(resources.GetObject("cmdEmail.Image"), System.Drawing.Image)
        Me.cmdEmail.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdEmail.Name = "cmdEmail"
        Me.cmdEmail.Size = New System.Drawing.Size(129, 28)
        Me.cmdEmail.Text = "Return Translations"
        Me.cmdEmail.ToolTipText = "Returns the completed translations back via email"
        '
        'OpenPackage
        '
        Me.OpenPackage.Filter = "Translation Package|*.tpe"
        Me.OpenPackage.Title = "Open Translation Package"
        '
        'tmFocusTextValue
        '
        Me.tmFocusTextValue.Interval = 250
        '
        'MyWaitWindow
        '
        Me.MyWaitWindow.AutoSizeForm = True
        Me.MyWaitWindow.DisplayTitle = True
        Me.MyWaitWindow.Message = "The package was successfully saved."
        Me.MyWaitWindow.MessageFont = New System.Drawing.Font("Arial", 9.0!)
        Me.MyWaitWindow.ShowInScreen = False
        Me.MyWaitWindow.SynchronizingObject = Me
        Me.MyWaitWindow.Title = "Translation Message..."
        Me.MyWaitWindow.TitleFont = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.MyWaitWindow.WaitWindowLocation = VelmeNex.ZennoRia.Messaging.MessagingCardinalPosition.InsideFormTop
        '
        'tmFocusMessage
        '
        Me.tmFocusMessage.Interval = 250
        '
        'ClientTranslationEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoShowDeleteConfirmation = False
        Me.AutoShowSaveChangesMessage = False
        Me.ClientSize = New System.Drawing.Size(876, 642)
        Me.Controls.Add(Me.tscMain)
        Me.Controls.Add(Me.GradientFormHeader1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ClientTranslationEditor"
        Me.PrimaryBusinessObject = Me.MessageItemsForTranslations
        Me.RegistryRepositoryKey = "HKEY_LOCAL_MACHINE\SOFTWARE\VelmeNex\Messaging\Translation Client"
        Me.ShowInTaskbar = True
        Me.Text = "ZennoRia Translation Tool"
        Me.tscMain.BottomToolStripPanel.ResumeLayout(False)
        Me.tscMain.BottomToolStripPanel.PerformLayout()
        Me.tscMain.ContentPanel.ResumeLayout(False)
        Me.tscMain.TopToolStripPanel.ResumeLayout(False)
        Me.tscMain.TopToolStripPanel.PerformLayout()
        Me.tscMain.ResumeLayout(False)
        Me.tscMain.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.pnlMessage.ResumeLayout(False)
        Me.tgTranslatedMessage.ResumeLayout(False)
        Me.tgTranslatedMessage.PerformLayout()
        Me.tgOrgMessage.ResumeLayout(False)
        Me.tgOrgMessage.PerformLayout()
        Me.pnlTextValue.ResumeLayout(False)
        Me.tgTranslatedTextValue.ResumeLayout(False)
        Me.tgTranslatedTextValue.PerformLayout()
        Me.tgOrgTextValue.ResumeLayout(False)
        Me.tgOrgTextValue.PerformLayout()
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GradientFormHeader1 As VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader
    Friend WithEvents tscMain As System.Windows.Forms.ToolStripContainer
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents lstKeys As VelmeNex.ZennoRia.UI.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdOpen As System.Windows.Forms.ToolStripButton
    Friend WithEvents MessageItemsForTranslations As SFMessaging.MessageItemsForTranslationsBO
    Friend WithEvents OpenPackage As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ghTitle As VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader
    Friend WithEvents cmdSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents imgList As System.Windows.Forms.ImageList
    Friend WithEvents cmdClosePackage As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnlTextValue As System.Windows.Forms.Panel
    Friend WithEvents tgOrgTextValue As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents txtOrgTextValue As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents tgTranslatedTextValue As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents txtTranslatedTextValue As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents cmdNavUp As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdNavDown As System.Windows.Forms.ToolStripButton
    Friend WithEvents chkCompleteTextvalue As VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
    Friend WithEvents tmFocusTextValue As System.Windows.Forms.Timer
    Friend WithEvents MyWaitWindow As VelmeNex.ZennoRia.Messaging.WaitWindow
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblTranslated As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblRemaining As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblTotal As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents pnlMessage As System.Windows.Forms.Panel
    Friend WithEvents tgTranslatedMessage As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents rtfTranslatedMessage As VelmeNex.ZennoRia.UI.Windows.Forms.RichTextbox
    Friend WithEvents txtTranslatedTitle As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents chkMessageComplete As VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
    Friend WithEvents tgOrgMessage As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents RichTextbox1 As VelmeNex.ZennoRia.UI.Windows.Forms.RichTextbox
    Friend WithEvents txtOrgTitle As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents Label3 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents Label2 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents Label1 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents RichTextToolStrip1 As VelmeNex.ZennoRia.UI.Windows.Forms.RichTextToolStrip
    Friend WithEvents Label4 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents Label5 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents tmFocusMessage As System.Windows.Forms.Timer
    Friend WithEvents Label6 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdEmail As System.Windows.Forms.ToolStripButton

End Class
