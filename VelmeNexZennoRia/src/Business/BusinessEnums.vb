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
    End Enum

End Namespace
