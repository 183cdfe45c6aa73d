Namespace Data

    ''' <summary>
    ''' How an update guards against changes others saved since the row was read. With None the
    ''' row is found by its primary key alone.
    ''' </summary>
    Public Enum ConcurrencyTypeOptions As Integer
        None = 0
    End Enum

    ''' <summary>
    ''' The kinds of data source a connection can be made to.
    ''' </summary>
    Public Enum DataSourceTypeOptions As Integer
        SQLServer = 0
    End Enum

    ''' <summary>
    ''' Passed to BeforeSave, raised before a business object checks its rules and saves.
    ''' </summary>
    Public Class BeforeSaveUndoEventArgs
        Inherits EventArgs
    End Class

End Namespace
