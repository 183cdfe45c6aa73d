Namespace Xml

    ''' <summary>
    ''' Keeps a one-table DataSet of a given shape in an XML file.
    ''' </summary>
    Public NotInheritable Class XmlBasics

        Private Sub New()
        End Sub

        ''' <summary>
        ''' A column of the given name and type whose new rows take DefaultValue.
        ''' </summary>
        Public Shared Function CreateXmlDataColumn(ByVal ColumnName As String, ByVal DataType As Type, ByVal DefaultValue As Object) As DataColumn
            Dim column As New DataColumn(ColumnName, DataType)
            column.DefaultValue = DefaultValue
            Return column
        End Function

        ''' <summary>
        ''' A DataSet holding one table of the given name and columns, with the rows of the file.
        ''' When the file does not exist the table is empty, and CreateIfMissing writes it.
        ''' </summary>
        Public Shared Function OpenXmlFile(ByVal TableName As String, ByVal FilePath As String, ByVal Columns As List(Of DataColumn), ByVal CreateIfMissing As Boolean) As DataSet
            Dim data As New DataSet()
            data.Tables.Add(TableName).Columns.AddRange(Columns.ToArray())

            If System.IO.File.Exists(FilePath) Then
                data.ReadXml(FilePath, XmlReadMode.IgnoreSchema)
                data.AcceptChanges()
            ElseIf CreateIfMissing Then
                WriteXmlFile(data, FilePath, True)
            End If
            Return data
        End Function

        ''' <summary>
        ''' Writes the DataSet's rows to the file, with their schema when IncludeSchema is True.
        ''' </summary>
        Public Shared Sub WriteXmlFile(ByVal Data As DataSet, ByVal FilePath As String, ByVal IncludeSchema As Boolean)
            Data.WriteXml(FilePath, If(IncludeSchema, XmlWriteMode.WriteSchema, XmlWriteMode.IgnoreSchema))
        End Sub

    End Class

End Namespace
