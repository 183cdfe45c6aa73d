Namespace Business

    ''' <summary>
    ''' How CopyDataFrom fills a business object from a table or from another business object.
    ''' Every mode clears the rows already held first.
    ''' </summary>
    Public Enum BusinessCloneDataType As Integer
        ''' <summary>Every row of the source table, with its row state.</summary>
        ClearAndFillFromCompleteTable = 0
        ''' <summary>Only the rows the source's view shows (its Filter), in the view's order.</summary>
        ClearAndFillFromDefaultView = 1
        ''' <summary>Every row of the source table, and the source's Sort and Filter as well.</summary>
        All = 2
    End Enum

    ''' <summary>
    ''' The outcome of Save (and of an undo). The parts name success three ways, so Ok, Success
    ''' and Successful are one value.
    ''' </summary>
    Public Enum SaveUndoResult As Integer
        Success = 0
        Ok = 0
        Successful = 0
        ''' <summary>A required field was empty or a business rule was broken; nothing was saved.</summary>
        FailedBrokenRules = 1
        ''' <summary>A form's save was cancelled (BeforeSave) or failed with an error (ErrorSaving).</summary>
        Failed = 2
    End Enum

End Namespace

Namespace Business

    ''' <summary>
    ''' Which rows Undo takes back to how they were last filled or saved. The parts name the
    ''' current row two ways, so Current and CurrentRowOnly are one value.
    ''' </summary>
    Public Enum BusinessUndoType As Integer
        ''' <summary>The current row only; a row not yet saved is dropped.</summary>
        CurrentRowOnly = 0
        Current = 0
        ''' <summary>Every row.</summary>
        AllRows = 1
    End Enum

    ''' <summary>
    ''' What a form does when it closes with unsaved changes (UnsavedChangesExistEventArgs). The
    ''' parts name cancelling two ways, so Cancel and CancelSelected are one value.
    ''' </summary>
    Public Enum ExitStatus As Integer
        ''' <summary>Save the changes, then close.</summary>
        SaveChanges = 0
        ''' <summary>Close and leave the changes unsaved.</summary>
        IgnoreChanges = 1
        ''' <summary>Stay open.</summary>
        Cancel = 2
        CancelSelected = 2
    End Enum

End Namespace
