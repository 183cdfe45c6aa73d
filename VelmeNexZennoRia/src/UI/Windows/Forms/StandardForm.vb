Imports System.ComponentModel
Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.Messaging

Namespace UI.Windows.Forms

    ''' <summary>
    ''' The base of the suite's forms. It saves and undoes its business objects together (Save,
    ''' Undo, Edit, with the events around them), shows the rules a save found broken beside the
    ''' bound controls, keeps the bound controls read-only while their business object is not
    ''' being edited, asks before a row is deleted and before unsaved changes are lost, fills its
    ''' combo boxes when it loads, shows messages by key, and keeps the window's place and size
    ''' under its registry key from one run to the next.
    ''' </summary>
    Public Class StandardForm
        Inherits Form
        Implements IContainerControl

        Private _ErrorProvider As New ErrorProvider()
        ''' <summary>
        ''' The business objects whose BusinessRulesChecked the form passes on.
        ''' </summary>
        Private _WatchedBusinessObjects As New List(Of BusinessLayer)

#Region " Events "

        ''' <summary>
        ''' Raised before Save writes anything; setting Cancel stops it.
        ''' </summary>
        Public Event BeforeSave(ByVal e As BeforeSaveUndoByFormEventArgs)

        ''' <summary>
        ''' Raised when Save has saved every business object.
        ''' </summary>
        Public Event AfterSave(ByVal e As AfterSaveUndoByFormEventArgs)

        ''' <summary>
        ''' Raised when Undo has taken every business object back.
        ''' </summary>
        Public Event AfterUndo(ByVal e As AfterSaveUndoByFormEventArgs)

        ''' <summary>
        ''' Raised when a business object of the form has checked its rules in Save; setting
        ''' IgnoreRulesAndForceSave saves it all the same.
        ''' </summary>
        Public Event BusinessRulesChecked(ByVal e As BusinessRulesCheckedEventArgs)

        ''' <summary>
        ''' Raised when saving failed with an error; without a handler the error is shown.
        ''' </summary>
        Public Event ErrorSaving(ByVal e As ErrorSavingByFormEventArgs)

        ''' <summary>
        ''' Raised when the window is closed (with no DialogResult) while a business object holds
        ''' unsaved changes: SaveChanges saves them and closes, IgnoreChanges closes and leaves
        ''' them, Cancel keeps the window open. It starts as the user's answer to the save-changes
        ''' message when AutoShowSaveChangesMessage is set, else IgnoreChanges.
        ''' </summary>
        Public Event UnsavedChangesExist(ByVal e As UnsavedChangesExistEventArgs)

#End Region

#Region " Properties "

        ''' <summary>
        ''' The business object the form edits; it is saved first.
        ''' </summary>
        Public Property PrimaryBusinessObject() As BusinessLayer

        ''' <summary>
        ''' Whether a row of the form's business objects is deleted only after the user confirms
        ''' AutoDeleteMessage.
        ''' </summary>
        Public Property AutoShowDeleteConfirmation() As Boolean = True

        Public Property AutoDeleteMessage() As String = "Are you sure you wish to delete the current record?"

        Public Property AutoDeleteTitle() As String = "Delete Record?"

        ''' <summary>
        ''' Whether the form offers to save unsaved changes when the window is closed.
        ''' </summary>
        Public Property AutoShowSaveChangesMessage() As Boolean = True

        ''' <summary>
        ''' The control that takes the focus when the form opens on a new row.
        ''' </summary>
        Public Property FocusControlOnAdd() As Control

        ''' <summary>
        ''' The control that takes the focus when the form opens on a row being edited, or Edit
        ''' is called.
        ''' </summary>
        Public Property FocusControlOnEdit() As Control

        Public Property ErrorProviderBlinkStyle() As ErrorBlinkStyle
            Get
                Return Me._ErrorProvider.BlinkStyle
            End Get
            Set(ByVal value As ErrorBlinkStyle)
                Me._ErrorProvider.BlinkStyle = value
            End Set
        End Property

        Public Property ErrorProviderIconAlignment() As ErrorIconAlignment = ErrorIconAlignment.MiddleRight

        ''' <summary>
        ''' The registry key ("HKEY_LOCAL_MACHINE\...") under which the window's place and size
        ''' are kept; none while empty.
        ''' </summary>
        Public Property RegistryRepositoryKey() As String = ""

        ''' <summary>
        ''' The business objects of the form (its fields), the primary one first and each parent
        ''' before the objects whose ParentBusinessObject it is.
        ''' </summary>
        Protected ReadOnly Property BusinessObjects() As List(Of BusinessLayer)
            Get
                Dim found As New List(Of BusinessLayer)
                Dim ordered As New List(Of BusinessLayer)
                Dim type As Type = Me.GetType()

                Do While type IsNot GetType(StandardForm)
                    For Each field As FieldInfo In type.GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
                        Dim bo As BusinessLayer = TryCast(field.GetValue(Me), BusinessLayer)
                        If bo IsNot Nothing AndAlso Not found.Contains(bo) Then
                            found.Add(bo)
                        End If
                    Next
                    type = type.BaseType
                Loop
                If Me.PrimaryBusinessObject IsNot Nothing Then
                    found.Remove(Me.PrimaryBusinessObject)
                    found.Insert(0, Me.PrimaryBusinessObject)
                End If
                Do While found.Count > 0
                    Dim nextBo As BusinessLayer = found.FirstOrDefault(Function(bo) bo.ParentBusinessObject Is Nothing OrElse Not found.Contains(bo.ParentBusinessObject))
                    If nextBo Is Nothing Then
                        nextBo = found(0)
                    End If
                    found.Remove(nextBo)
                    ordered.Add(nextBo)
                Loop
                Return ordered
            End Get
        End Property

#End Region

#Region " Public Methods "

        ''' <summary>
        ''' Raises BeforeSave, then saves every business object of the form (see
        ''' BusinessObjects); broken rules stop the save and are shown beside the bound controls.
        ''' Raises AfterSave when all is saved, ErrorSaving when saving failed.
        ''' </summary>
        Public Function Save() As SaveUndoResult
            Dim before As New BeforeSaveUndoByFormEventArgs()
            Dim result As SaveUndoResult = SaveUndoResult.Success

            Me._ErrorProvider.Clear()
            RaiseEvent BeforeSave(before)
            If before.Cancel Then
                Return SaveUndoResult.Failed
            End If
            Try
                For Each bo As BusinessLayer In Me.BusinessObjects
                    Me.WatchBusinessObject(bo)
                    result = bo.Save()
                    If result <> SaveUndoResult.Success Then
                        Return result
                    End If
                Next
            Catch ex As Exception
                If Me.ErrorSavingEvent Is Nothing Then
                    InfoBox.ErrorBox("Error Saving", ex.Message)
                Else
                    RaiseEvent ErrorSaving(New ErrorSavingByFormEventArgs(ex))
                End If
                Return SaveUndoResult.Failed
            End Try
            Me.ManageReadOnlyState()
            RaiseEvent AfterSave(New AfterSaveUndoByFormEventArgs())
            Return SaveUndoResult.Success
        End Function

        ''' <summary>
        ''' Takes every business object of the form back to how it was last filled or saved, then
        ''' raises AfterUndo.
        ''' </summary>
        Public Function Undo() As SaveUndoResult
            Me._ErrorProvider.Clear()
            For Each bo As BusinessLayer In Me.BusinessObjects
                bo.Undo(BusinessUndoType.AllRows)
            Next
            Me.ManageReadOnlyState()
            RaiseEvent AfterUndo(New AfterSaveUndoByFormEventArgs())
            Return SaveUndoResult.Success
        End Function

        ''' <summary>
        ''' Starts editing every business object of the form, makes their controls editable and
        ''' focuses FocusControlOnEdit.
        ''' </summary>
        Public Sub Edit()
            For Each bo As BusinessLayer In Me.BusinessObjects
                bo.Edit()
            Next
            Me.ManageReadOnlyState()
            If Me.FocusControlOnEdit IsNot Nothing Then
                Me.FocusControlOnEdit.Select()
            End If
        End Sub

        ''' <summary>
        ''' Shows the current row of each business object in its bound controls again.
        ''' </summary>
        Public Sub RefreshBusinessObjects()
            For Each bo As BusinessLayer In Me.BusinessObjects
                If bo.CurrentRowIndex >= 0 Then
                    bo.CurrentRowIndex = bo.CurrentRowIndex
                End If
            Next
        End Sub

        ''' <summary>
        ''' Shows the message of a key (see MessageForm.ShowMessageByKey).
        ''' </summary>
        Public Function ShowMessageByKey(ByVal Key As String, ByVal ParamArray Args() As Object) As MessageFunctionType
            Return MessageForm.ShowMessageByKey(Key, Args)
        End Function

        ''' <summary>
        ''' Whether the row may be deleted: True unless AutoShowDeleteConfirmation is set and the
        ''' user answers No to AutoDeleteMessage. A business object asks its ParentContainer.
        ''' </summary>
        Public Function ConfirmDelete() As Boolean
            If Not Me.AutoShowDeleteConfirmation Then
                Return True
            End If
            Return MessageForm.ShowMessage(Me.AutoDeleteTitle, Me.AutoDeleteMessage, "", MessageFunction.YesNo, MessagingIcon.DocumentDelete, MessagingSounds.Exclamation) = MessageFunctionType.Yes
        End Function

#End Region

#Region " Private Members "

        ''' <summary>
        ''' The bound controls of the form, at any depth.
        ''' </summary>
        Private Function GetBoundControls(ByVal Parent As Control) As IEnumerable(Of Control)
            Dim found As New List(Of Control)
            For Each child As Control In Parent.Controls
                If TypeOf child Is IBusinessBindable Then
                    found.Add(child)
                End If
                found.AddRange(Me.GetBoundControls(child))
            Next
            Return found
        End Function

        ''' <summary>
        ''' Makes the controls bound to a business object that manages the read-only state
        ''' editable only while it is being edited (a text box through ReadOnly, the others through
        ''' Enabled), except those whose IgnoreManageReadOnlyState is set.
        ''' </summary>
        Private Sub ManageReadOnlyState()
            For Each control As Control In Me.GetBoundControls(Me)
                Dim bo As BusinessLayer = TryCast(CType(control, IBusinessBindable).BusinessObject, BusinessLayer)
                Dim ignore As PropertyDescriptor = TypeDescriptor.GetProperties(control)("IgnoreManageReadOnlyState")
                If bo Is Nothing OrElse Not bo.ManageUIReadOnlyState OrElse (ignore IsNot Nothing AndAlso CBool(ignore.GetValue(control))) Then
                    Continue For
                End If
                If TypeOf control Is TextBoxBase Then
                    CType(control, TextBoxBase).ReadOnly = Not bo.IsEditing
                Else
                    control.Enabled = bo.IsEditing
                End If
            Next
        End Sub

        Private Sub WatchBusinessObject(ByVal BusinessObject As BusinessLayer)
            If Not Me._WatchedBusinessObjects.Contains(BusinessObject) Then
                Me._WatchedBusinessObjects.Add(BusinessObject)
                AddHandler BusinessObject.BusinessRulesChecked, AddressOf Me.BusinessObject_BusinessRulesChecked
            End If
        End Sub

        ''' <summary>
        ''' Passes the check on to the form's handlers, then, unless they force the save, shows
        ''' each broken rule beside the controls bound to its field.
        ''' </summary>
        Private Sub BusinessObject_BusinessRulesChecked(ByVal e As BusinessRulesCheckedEventArgs)
            RaiseEvent BusinessRulesChecked(e)
            If e.IgnoreRulesAndForceSave OrElse e.CountOfBrokenRulesTotal = 0 Then
                Return
            End If
            For Each control As Control In Me.GetBoundControls(Me)
                Dim bindable As IBusinessBindable = CType(control, IBusinessBindable)
                For Each rule As BrokenRule In e.AllBrokenRules.Where(Function(pair) pair.Key Is bindable.BusinessObject).SelectMany(Function(pair) pair.Value)
                    If String.Equals(rule.FieldName, bindable.BindingField, StringComparison.OrdinalIgnoreCase) Then
                        Me._ErrorProvider.SetIconAlignment(control, Me.ErrorProviderIconAlignment)
                        Me._ErrorProvider.SetError(control, rule.Description)
                    End If
                Next
            Next
        End Sub

#End Region

#Region " Loading and Closing "

        ''' <summary>
        ''' Fills the combo boxes (lowest InitializationPriority first), shows the current rows,
        ''' sets the read-only state and the focus, and puts the window where it was when it last
        ''' closed.
        ''' </summary>
        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            If Not Me.DesignMode Then
                For Each combo As ComboBox In Me.GetAllControls(Me).OfType(Of ComboBox)().OrderBy(Function(found) found.InitializationPriority).ToList()
                    combo.Requery()
                Next
                Me.RefreshBusinessObjects()
                Me.ManageReadOnlyState()
                If Me.PrimaryBusinessObject IsNot Nothing AndAlso Me.PrimaryBusinessObject.IsEditing Then
                    Dim focus As Control = If(Me.PrimaryBusinessObject.CurrentRowIndex >= 0 AndAlso Me.PrimaryBusinessObject.CurrentRow.RowState = DataRowState.Added, Me.FocusControlOnAdd, Me.FocusControlOnEdit)
                    If focus IsNot Nothing Then
                        Me.ActiveControl = focus
                    End If
                End If
            End If
            If Me.RegistryRepositoryKey.Length > 0 AndAlso Not Me.DesignMode Then
                Dim bounds As Object = Registry.GetValue(Me.RegistryRepositoryKey, "SF_FormBounds", Nothing)
                If bounds IsNot Nothing Then
                    Me.StartPosition = FormStartPosition.Manual
                    Me.Bounds = CType(New RectangleConverter().ConvertFromInvariantString(CStr(bounds)), Rectangle)
                    Me.WindowState = CType(Registry.GetValue(Me.RegistryRepositoryKey, "SF_FormState", CInt(FormWindowState.Normal)), FormWindowState)
                End If
            End If
            MyBase.OnLoad(e)
        End Sub

        ''' <summary>
        ''' A window of its own is active once shown, as Windows reports it before Shown: Mono
        ''' raises Activated only when a window manager gives the window the focus.
        ''' </summary>
        Protected Overrides Sub OnShown(ByVal e As EventArgs)
            If Me.TopLevel AndAlso Form.ActiveForm IsNot Me Then
                Me.OnActivated(EventArgs.Empty)
            End If
            MyBase.OnShown(e)
        End Sub

        Private Function GetAllControls(ByVal Parent As Control) As IEnumerable(Of Control)
            Dim found As New List(Of Control)
            For Each child As Control In Parent.Controls
                found.Add(child)
                found.AddRange(Me.GetAllControls(child))
            Next
            Return found
        End Function

        ''' <summary>
        ''' When the window is closed with no DialogResult while a business object holds unsaved
        ''' changes, asks what to do (see UnsavedChangesExist).
        ''' </summary>
        Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
            If Not Me.DesignMode AndAlso Me.DialogResult = DialogResult.None AndAlso Me.BusinessObjects.Any(Function(bo) bo.IsDirty) Then
                Dim status As ExitStatus = ExitStatus.IgnoreChanges
                If Me.AutoShowSaveChangesMessage Then
                    Select Case MessageForm.ShowMessage("Save Changes?", "Do you want to save the changes you made?", "", MessageFunction.YesNoCancel, MessagingIcon.Save, MessagingSounds.Exclamation)
                        Case MessageFunctionType.Yes
                            status = ExitStatus.SaveChanges
                        Case MessageFunctionType.Cancel
                            status = ExitStatus.Cancel
                    End Select
                End If
                Dim unsaved As New UnsavedChangesExistEventArgs(status)
                RaiseEvent UnsavedChangesExist(unsaved)
                If unsaved.ExitStatus = ExitStatus.Cancel OrElse (unsaved.ExitStatus = ExitStatus.SaveChanges AndAlso Me.Save() <> SaveUndoResult.Success) Then
                    e.Cancel = True
                End If
            End If
            MyBase.OnFormClosing(e)
        End Sub

        ''' <summary>
        ''' Keeps the window's place and size (as it is when not maximized) and whether it is
        ''' maximized. A key the user may not write is left as it was.
        ''' </summary>
        Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
            If Me.RegistryRepositoryKey.Length > 0 AndAlso Not Me.DesignMode Then
                Dim bounds As Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
                Try
                    Registry.SetValue(Me.RegistryRepositoryKey, "SF_FormBounds", New RectangleConverter().ConvertToInvariantString(bounds))
                    Registry.SetValue(Me.RegistryRepositoryKey, "SF_FormState", If(Me.WindowState = FormWindowState.Maximized, CInt(FormWindowState.Maximized), CInt(FormWindowState.Normal)), RegistryValueKind.DWord)
                Catch ex As UnauthorizedAccessException
                Catch ex As System.Security.SecurityException
                End Try
            End If
            MyBase.OnFormClosed(e)
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' Passed to a form's BeforeSave; setting Cancel stops the save.
    ''' </summary>
    Public Class BeforeSaveUndoByFormEventArgs
        Inherits EventArgs

        Public Property Cancel() As Boolean

    End Class

    ''' <summary>
    ''' Passed to a form's AfterSave and AfterUndo.
    ''' </summary>
    Public Class AfterSaveUndoByFormEventArgs
        Inherits EventArgs
    End Class

End Namespace
