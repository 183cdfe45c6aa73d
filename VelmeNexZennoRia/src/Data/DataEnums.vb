Namespace Data

    ''' <summary>
    ''' How an update guards against changes others saved since the row was read. With None the
    ''' row is found by its primary key alone and the last save wins; the others also compare the
    ''' changed fields, all fields, or the version column (a number the save increments, or a row
    ''' version the database keeps) with the values read. The parts name each way several ways,
    ''' so those names are aliases of one value.
    ''' </summary>
    Public Enum ConcurrencyTypeOptions As Integer
        None = 0
        CallerWins = 0
        LastCommittedWins = 0
        DirtyOnlyConcurrency = 1
        ChangedFields = 1
        Optimistic = 1
        UseVersionNumberColumns = 2
        ConcurrentWhereAllColumns = 3
        AllColumns = 3
        OptimisticAllFields = 3
        UseVersionColumns = 4
        OptimisticRowVersion = 4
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
