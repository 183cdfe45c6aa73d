Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace UI.Windows.Forms

    ''' <summary>
    ''' A wizard: its pages (PageCollection, in order) above a footer with the Back, Next and
    ''' Cancel buttons. Next raises the page's NextClicked (which may cancel the move), then shows
    ''' the next page of the collection; on a page whose NavigationType is NextBack the button
    ''' reads Finish and raises FinishClicked instead, the program setting the pages after it.
    ''' Back returns to the page shown before. Cancel closes the form with DialogResult Cancel.
    ''' Each page shown raises its PageActivated, and takes the progress indicator (at its left
    ''' and top, marking the page's item) unless its AllowProgressIndicator is False.
    ''' </summary>
    Public Class WizardControl
        Inherits Panel
        Implements ISupportInitialize

        ''' <summary>
        ''' Next takes its pages in this order, and ShowPage hides each page of this list other than
        ''' the one shown.
        ''' </summary>
        Private _Pages As New List(Of WizardPage)
        ''' <summary>
        ''' Pages left through SetActivePage, most recent on top; Back pops from it, and ShowPage
        ''' never pushes.
        ''' </summary>
        Private _History As New Stack(Of WizardPage)
        ''' <summary>
        ''' Stays Nothing until EndInit or SetActivePage shows a page.
        ''' </summary>
        Private _ActivePage As WizardPage
        Private _Footer As New Panel()
        Private _BackButton As New System.Windows.Forms.Button()
        Private _NextButton As New System.Windows.Forms.Button()
        Private _CancelButton As New System.Windows.Forms.Button()
        Private _HelpButton As New System.Windows.Forms.Button()
        ''' <summary>
        ''' Wraps the cancel button, so the button's text can be changed from outside.
        ''' </summary>
        Private _CancelButtonSettings As WizardButtonSettings

        ''' <summary>
        ''' Raised by Next on a page whose NavigationType is NextBack.
        ''' </summary>
        Public Event FinishClicked()

        Public Sub New()
            MyBase.New()
            Me._Footer.Dock = DockStyle.Bottom
            ' The footer strip is 45 pixels high and docked at the bottom.
            Me._Footer.Height = 45
            Me._BackButton.Text = "< &Back"
            Me._NextButton.Text = "&Next >"
            Me._CancelButton.Text = "&Cancel"
            Me._HelpButton.Text = "&Help"
            Me._CancelButtonSettings = New WizardButtonSettings(Me._CancelButton)
            ' Sizes are set here, but positions are left to Footer_Resize, which lays the buttons
            ' out from the right.
            For Each button As System.Windows.Forms.Button In New System.Windows.Forms.Button() {Me._HelpButton, Me._BackButton, Me._NextButton, Me._CancelButton}
                button.Size = New Size(80, 25)
                button.Anchor = AnchorStyles.Right Or AnchorStyles.Bottom
                Me._Footer.Controls.Add(button)
            Next
            AddHandler Me._BackButton.Click, AddressOf Me.BackButton_Click
            AddHandler Me._NextButton.Click, AddressOf Me.NextButton_Click
            AddHandler Me._CancelButton.Click, AddressOf Me.CancelButton_Click
            ' The footer paints its own gradient and separator, and places its buttons again
            ' whenever it is resized.
            AddHandler Me._Footer.Paint, AddressOf Me.Footer_Paint
            AddHandler Me._Footer.Resize, AddressOf Me.Footer_Resize
            ' OnControlAdded runs for this add as well, but it skips SendToBack when the control
            ' is the footer itself.
            Me.Controls.Add(Me._Footer)
        End Sub

#Region " Properties "

        ''' <summary>
        ''' Returns the live list, not a copy, so changes to it take effect at the next ShowPage or
        ''' Next.
        ''' </summary>
        Public ReadOnly Property PageCollection() As List(Of WizardPage)
            Get
                Return Me._Pages
            End Get
        End Property

        Public ReadOnly Property ActivePage() As WizardPage
            Get
                Return Me._ActivePage
            End Get
        End Property

        Public ReadOnly Property CancelButtonSettings() As WizardButtonSettings
            Get
                Return Me._CancelButtonSettings
            End Get
        End Property

        ''' <summary>
        ''' Reads and writes the back button's Visible directly; it has no field of its own.
        ''' </summary>
        Public Property ShowBackButton() As Boolean
            Get
                Return Me._BackButton.Visible
            End Get
            Set(ByVal value As Boolean)
                Me._BackButton.Visible = value
            End Set
        End Property

        Public Property ShowNextButton() As Boolean
            Get
                Return Me._NextButton.Visible
            End Get
            Set(ByVal value As Boolean)
                Me._NextButton.Visible = value
            End Set
        End Property

        Public Property ShowHelpButton() As Boolean
            Get
                Return Me._HelpButton.Visible
            End Get
            Set(ByVal value As Boolean)
                Me._HelpButton.Visible = value
            End Set
        End Property

        ''' <summary>
        ''' The progress indicator the pages share.
        ''' </summary>
        Public Property ProgressIndicatorInstance() As ProgressIndicator
        ''' <summary>
        ''' Left and top are in the coordinates of the page shown, because ShowPage makes the
        ''' indicator a child of that page.
        ''' </summary>
        Public Property ProgressIndicatorLeft() As Integer
        Public Property ProgressIndicatorTop() As Integer

        Public Property DefaultHeaderImage() As Image
        Public Property HeaderTitleFont() As Font
        Public Property HeaderDetailFont() As Font
        ''' <summary>
        ''' The footer and separator colours default to the system control colours and are read only
        ''' by Footer_Paint.
        ''' </summary>
        Public Property FooterGradientBegin() As Color = SystemColors.Control
        Public Property FooterGradientEnd() As Color = SystemColors.Control
        Public Property SeparatorGradientBegin() As Color = SystemColors.ControlDark
        Public Property SeparatorGradientEnd() As Color = SystemColors.ControlDark
        Public Property ParentContainer() As ContainerControl

        ''' <summary>
        ''' Whether the designer numbers the pages.
        ''' </summary>
        Public Property ShowPageNumbersInDesigner() As Boolean

#End Region

#Region " Public Methods "

        ''' <summary>
        ''' Shows the page, hides the others and raises the page's PageActivated.
        ''' </summary>
        Public Sub SetActivePage(ByVal Page As WizardPage)
            ' A page is pushed only when a different page was showing, so showing the first page,
            ' or showing the same page again, leaves Back with nothing to return to; for example,
            ' SetActivePage(B) with A shown pushes A, and calling it again with B pushes nothing.
            If Me._ActivePage IsNot Nothing AndAlso Me._ActivePage IsNot Page Then
                Me._History.Push(Me._ActivePage)
            End If
            Me.ShowPage(Page)
        End Sub

        Public Sub SetNavigationButtonStatus(ByVal Button As WizardNavigationButtons, ByVal Status As WizardNavigationButtonStatus)
            ' Any button value other than Forward targets the cancel button.
            Dim target As System.Windows.Forms.Button = If(Button = WizardNavigationButtons.Forward, Me._NextButton, Me._CancelButton)
            ' Any status other than Enabled disables the button.
            target.Enabled = (Status = WizardNavigationButtonStatus.Enabled)
        End Sub

        ''' <summary>
        ''' Does nothing; the first page is shown in EndInit, once all pages are set.
        ''' </summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        ''' <summary>
        ''' Shows the first page once the designer has set the pages.
        ''' </summary>
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ' Only when no page is active, so a page already chosen through SetActivePage is kept.
            If Me._Pages.Count > 0 AndAlso Me._ActivePage Is Nothing Then
                Me.ShowPage(Me._Pages(0))
            End If
        End Sub

#End Region

#Region " Private Members "

        ''' <summary>
        ''' Used by SetActivePage, EndInit and Back; it changes what is shown but leaves the history
        ''' untouched.
        ''' </summary>
        Private Sub ShowPage(ByVal Page As WizardPage)
            Dim indicator As ProgressIndicator = Me.ProgressIndicatorInstance

            Me._ActivePage = Page
            For Each other As WizardPage In Me._Pages
                ' Exactly the given page of the list is made visible, and all others are hidden.
                other.Visible = other Is Page
            Next
            ' Without a shared indicator, this block is skipped and pages show none.
            If indicator IsNot Nothing Then
                indicator.Visible = Page.AllowProgressIndicator
                If Page.AllowProgressIndicator Then
                    ' Reparenting moves the single indicator onto the page shown, so it appears on
                    ' that visible page alone.
                    indicator.Parent = Page
                    indicator.Location = New Point(Me.ProgressIndicatorLeft, Me.ProgressIndicatorTop)
                    indicator.CurrentItemKey = Page.ProgressIndicatorItemKey
                End If
            End If
            ' Back is enabled only while the history holds a page; after Back pops the last entry,
            ' it turns off.
            Me._BackButton.Enabled = Me._History.Count > 0
            ' A NextBack page is the last step, so Next reads Finish there.
            Me._NextButton.Text = If(Page.NavigationType = WizardPageNavigationType.NextBack, "&Finish", "&Next >")
            ' On a normal page, Next works only if a page follows; with three pages, the third
            ' gives IndexOf 2 < 2, which is False, so Next is disabled there.
            Me._NextButton.Enabled = Page.NavigationType = WizardPageNavigationType.NextBack OrElse Me._Pages.IndexOf(Page) < Me._Pages.Count - 1
            ' PageActivated is raised last, so its handlers see the final button and indicator
            ' state and can still change it, for example through SetNavigationButtonStatus.
            Page.OnPageActivated(New PageEventArgs(Page))
        End Sub

        ''' <summary>
        ''' Keeps the footer docked first, so that the pages fill the space above it.
        ''' </summary>
        Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            If e.Control IsNot Me._Footer Then
                ' SendToBack moves the footer to the back of the z-order; WinForms docks controls
                ' from the back first, so the footer claims the bottom before any page.
                Me._Footer.SendToBack()
            End If
        End Sub

        Private Sub NextButton_Click(ByVal sender As Object, ByVal e As EventArgs)
            Dim page As WizardPage = Me._ActivePage
            Dim args As New NextBackEventArgs()

            ' Handlers of the page's NextClicked run first and may set CancelNavigation to keep
            ' the wizard where it is.
            page.OnNextClicked(args)
            If args.CancelNavigation Then
                Return
            End If
            ' A NextBack page raises FinishClicked and stays shown; any change of page is left to
            ' the handler.
            If page.NavigationType = WizardPageNavigationType.NextBack Then
                RaiseEvent FinishClicked()
            ElseIf Me._Pages.IndexOf(page) < Me._Pages.Count - 1 Then
                ' Going through SetActivePage pushes the page left, so Back can return to it; for
                ' example, the page at index 1 leads to index 2.
                Me.SetActivePage(Me._Pages(Me._Pages.IndexOf(page) + 1))
            End If
        End Sub

        Private Sub BackButton_Click(ByVal sender As Object, ByVal e As EventArgs)
            ' Guards the pop; the Back button is also disabled when the history is empty.
            If Me._History.Count > 0 Then
                ' ShowPage pushes nothing, so repeated Backs walk further back: after A, B, C the
                ' history is [A, B]; Back shows B with [A] left, and Back again shows A with
                ' nothing left.
                Me.ShowPage(Me._History.Pop())
            End If
        End Sub

        Private Sub CancelButton_Click(ByVal sender As Object, ByVal e As EventArgs)
            ' FindForm returns Nothing when the wizard is not on a form, and then Cancel does
            ' nothing.
            Dim form As Form = Me.FindForm()
            If form IsNot Nothing Then
                ' Setting DialogResult already closes a modal form; the explicit Close also closes
                ' one shown modeless.
                form.DialogResult = DialogResult.Cancel
                form.Close()
            End If
        End Sub

        Private Sub Footer_Resize(ByVal sender As Object, ByVal e As EventArgs)
            ' Buttons are placed from the right with a 10-pixel margin and 6-pixel gaps; for a
            ' footer 400 wide, Cancel goes at 304, Next at 218, Back at 132 and Help at 46.
            Dim left As Integer = Me._Footer.Width - 10
            For Each button As System.Windows.Forms.Button In New System.Windows.Forms.Button() {Me._CancelButton, Me._NextButton, Me._BackButton, Me._HelpButton}
                left -= button.Width + 6
                ' Vertically centred, then one pixel lower; in the 45-pixel footer a 25-pixel
                ' button sits at (45 - 25) \ 2 + 1 = 11.
                button.Location = New Point(left, (Me._Footer.Height - button.Height) \ 2 + 1)
            Next
        End Sub

        Private Sub Footer_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
            Dim area As Rectangle = Me._Footer.ClientRectangle
            ' Painting is skipped when the footer is empty, since a gradient brush cannot take an
            ' empty rectangle.
            If area.Width = 0 OrElse area.Height = 0 Then
                Return
            End If
            Using brush As New LinearGradientBrush(area, Me.FooterGradientBegin, Me.FooterGradientEnd, LinearGradientMode.Vertical)
                e.Graphics.FillRectangle(brush, area)
            End Using
            ' A 2-pixel line across the top of the footer, shaded from left to right, divides it
            ' from the pages.
            Using separator As New LinearGradientBrush(New Rectangle(0, 0, area.Width, 2), Me.SeparatorGradientBegin, Me.SeparatorGradientEnd, LinearGradientMode.Horizontal)
                e.Graphics.FillRectangle(separator, 0, 0, area.Width, 2)
            End Using
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' The settings of a wizard button.
    ''' </summary>
    Public Class WizardButtonSettings

        Private _Button As System.Windows.Forms.Button

        Friend Sub New(ByVal Button As System.Windows.Forms.Button)
            Me._Button = Button
        End Sub

        ''' <summary>
        ''' Reads and writes the wrapped button's text directly.
        ''' </summary>
        Public Property ButtonText() As String
            Get
                Return Me._Button.Text
            End Get
            Set(ByVal value As String)
                Me._Button.Text = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' A page of a WizardControl, painted in its gradient (or the theme's solid background),
    ''' with its watermark image, and for a welcome page its image at the left.
    ''' </summary>
    Public Class WizardPage
        Inherits Panel
        Implements ISupportInitialize

        ''' <summary>
        ''' Raised when the wizard shows the page.
        ''' </summary>
        Public Event PageActivated(ByVal e As PageEventArgs)

        ''' <summary>
        ''' Raised when Next is pressed on the page, before the wizard moves.
        ''' </summary>
        Public Event NextClicked(ByVal e As NextBackEventArgs)

        Public Sub New()
            MyBase.New()
            ' Uses the same styles as the wizard's other painted panels: no flicker, and a full
            ' repaint on resize, because the gradient and the watermark placement depend on size.
            Me.SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw, True)
        End Sub

#Region " Properties "

        Public Property PageType() As WizardPageType = WizardPageType.Standard
        Public Property PageDescription() As String = ""
        ''' <summary>
        ''' With Automatic, Next moves to the following page; with NextBack, Next becomes Finish.
        ''' </summary>
        Public Property NavigationType() As WizardPageNavigationType = WizardPageNavigationType.Automatic
        Public Property DisplayStyle() As WizardPageDisplayStyle = WizardPageDisplayStyle.Color
        ''' <summary>
        ''' When False, ShowPage hides the shared indicator while this page is shown.
        ''' </summary>
        Public Property AllowProgressIndicator() As Boolean = True

        ''' <summary>
        ''' The key of the progress indicator's item that the page marks.
        ''' </summary>
        Public Property ProgressIndicatorItemKey() As String = ""
        Public Property GradientBegin() As Color = SystemColors.Control
        Public Property GradientEnd() As Color = SystemColors.Control
        Public Property SeparatorGradientBegin() As Color = SystemColors.ControlDark
        Public Property SeparatorGradientEnd() As Color = SystemColors.ControlDark
        ''' <summary>
        ''' When True, the theme's solid background replaces GradientBegin and GradientEnd.
        ''' </summary>
        Public Property RenderAsSolidBackground() As Boolean
        Public Property WatermarkImage() As Image
        ''' <summary>
        ''' Read by name in OnPaintBackground: the first word gives the row, the last word gives the
        ''' column.
        ''' </summary>
        Public Property WatermarkAlignment() As ContentAlignment = ContentAlignment.BottomRight
        Public Property WelcomePageImage() As Image
        Public Property ParentContainer() As ContainerControl

        ''' <summary>
        ''' The name of the property whose text is localized.
        ''' </summary>
        Public Property PropertyToLocalize() As String = ""

#End Region

        ''' <summary>
        ''' Friend, so only the wizard raises these events, at the points it chooses.
        ''' </summary>
        Friend Sub OnPageActivated(ByVal e As PageEventArgs)
            RaiseEvent PageActivated(e)
        End Sub

        ''' <summary>
        ''' The wizard reads the same argument object's CancelNavigation after the handlers return.
        ''' </summary>
        Friend Sub OnNextClicked(ByVal e As NextBackEventArgs)
            RaiseEvent NextClicked(e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        ''' <summary>
        ''' Does nothing; the wizard's EndInit shows the first page.
        ''' </summary>
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
            Dim area As Rectangle = Me.ClientRectangle
            ' Nothing is drawn on an empty page, since a gradient brush cannot take an empty
            ' rectangle.
            If area.Width = 0 OrElse area.Height = 0 Then
                Return
            End If
            If Me.RenderAsSolidBackground Then
                e.Graphics.Clear(ApplicationTheme.PropertiesInForce.SolidBackground)
            Else
                Using brush As New LinearGradientBrush(area, Me.GradientBegin, Me.GradientEnd, LinearGradientMode.Vertical)
                    e.Graphics.FillRectangle(brush, area)
                End Using
            End If
            If Me.PageType = WizardPageType.Welcome AndAlso Me.WelcomePageImage IsNot Nothing Then
                ' Drawn at the top left at its own width, into a height no taller than the page,
                ' so a taller image is squeezed to fit; an image 314 high on a page 300 high is
                ' drawn 300 high.
                e.Graphics.DrawImage(Me.WelcomePageImage, 0, 0, Me.WelcomePageImage.Width, Math.Min(Me.WelcomePageImage.Height, area.Height))
            End If
            If Me.WatermarkImage IsNot Nothing Then
                Dim size As Size = Me.WatermarkImage.Size
                ' A name ending in Left gives 0, Center gives the centre, and Right gives the
                ' right edge; BottomRight with a 100-wide image on a 400-wide page gives 300.
                Dim left As Integer = If(Me.WatermarkAlignment.ToString().EndsWith("Left"), 0, If(Me.WatermarkAlignment.ToString().EndsWith("Center"), (area.Width - size.Width) \ 2, area.Width - size.Width))
                ' A name starting with Top gives 0, Middle gives the middle, and Bottom gives the
                ' bottom edge; an 80-high image on a 300-high page at the bottom gives 220.
                Dim top As Integer = If(Me.WatermarkAlignment.ToString().StartsWith("Top"), 0, If(Me.WatermarkAlignment.ToString().StartsWith("Middle"), (area.Height - size.Height) \ 2, area.Height - size.Height))
                e.Graphics.DrawImage(Me.WatermarkImage, left, top, size.Width, size.Height)
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Passed to PageActivated: the page shown.
    ''' </summary>
    Public Class PageEventArgs
        Inherits EventArgs

        Private _Page As WizardPage

        Public Sub New(ByVal Page As WizardPage)
            Me._Page = Page
        End Sub

        Public ReadOnly Property Page() As WizardPage
            Get
                Return Me._Page
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Passed to NextClicked: setting CancelNavigation keeps the wizard on the page.
    ''' </summary>
    Public Class NextBackEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' False by default, so Next moves on unless a handler sets it.
        ''' </summary>
        Public Property CancelNavigation() As Boolean

    End Class

End Namespace
