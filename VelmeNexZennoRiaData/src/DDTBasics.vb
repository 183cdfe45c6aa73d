' Rebuilds a table's primary-key index from its primary-key field metadata. Any existing primary
' index is deleted, a new unique primary index is saved, and then one ascending index-field row is
' added for each key field.
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.Business.StrataEnumerators
Public NotInheritable Class DDTBasics
#Region "Sub - RecreatePrimaryKeyIndex"   
    Public Shared Sub RecreatePrimaryKeyIndex(ByVal tablePk As Integer)
        Dim boThisTable As New DBETablesBO
        Dim boThisIndex As New DBEIndexesBO
        Dim boIdxFields As New DBEIndexFieldsBO
        Dim dtPrimaryKeyFields As DataTable = (New DBEFieldsBO).GetPrimaryKeyFields(tablePk)
        boThisTable.FillByPrimaryKey(tablePk)
        ' The delete runs before the field count is checked, so a table with no primary-key fields
        ' ends up with no primary index.
        boThisIndex.DeletePrimaryKeyIndex(tablePk)
        If dtPrimaryKeyFields.Rows.Count <> 0 Then
            Dim drPrimaryKeyField As DataRow
            drPrimaryKeyField = dtPrimaryKeyFields.Rows(0)
            boThisIndex.NewRow()
            With boThisIndex
                .idx_tbl_pk = tablePk
                ' A table named "Orders " gives the index name "PK_Orders".
                .idx_name = "PK_" + boThisTable.tbl_name.Trim
                .idx_desc = "Primary Key - Automatically Generated"
                .idx_type = enumIndexType.enumIndexType_PrimaryIndex
                .idx_unique = True
                .idx_uniquetype = enumIndexUnique.enumIndexUnique_Unique
                ' The index is clustered only when GetClusteredCount returns zero for this table.
                If boThisIndex.GetClusteredCount(.idx_pk, tablePk) = 0 Then
                    .idx_clustered = True
                Else
                    .idx_clustered = False
                End If
                .idx_ignoreduplicatekey = False
                ' The index is saved before the loop, which reads idx_pk to link each field row to
                ' this index.
                boThisIndex.Save()
            End With
            With boIdxFields
                For Each drPrimaryKeyField In dtPrimaryKeyFields.Rows
                    boIdxFields.NewRow()
                    .idf_idx_pk = boThisIndex.idx_pk
                    .idf_fieldpk = CInt(drPrimaryKeyField("fld_pk"))
                    .idf_direction = enumIndexFieldDirection.enumIndexFieldDirection_Ascending
                Next
                ' One Save writes every field row the loop added.
                boIdxFields.Save()
            End With
            dtPrimaryKeyFields.Dispose()
        End If
    End Sub
#End Region
End Class
