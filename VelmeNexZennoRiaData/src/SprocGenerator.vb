Imports VelmeNex.ZennoRia.Business
Imports System.Text

''' -----------------------------------------------------------------------------
''' <summary>
''' The Sproc Generator class will generate insert, update or delete SPROCs.  It will
''' follow a naming convention of {tablename}_{operation}
''' </summary>
''' -----------------------------------------------------------------------------
Public Class SprocGenerator

#Region "Private Methods"

	''' <summary>
	''' Only shared members are exposed, so the private constructor keeps the class from being
	''' instantiated.
	''' </summary>
	Private Sub New()
	End Sub


	Private Shared Function CreateParameterDeclaration(ByVal Fields As DBEFieldsBO, ByVal ParamName As String) As String

		Dim sb As New StringBuilder(256)
		sb.Append(ParamName)
		sb.Append(" ")

		' The enum name of Variant is not the T-SQL type name, so the name is written out by
		' hand.
		If Fields.fld_type = SqlDbType.Variant Then
			sb.Append("Sql_Variant")
		Else
			sb.Append(CType(Fields.fld_type, SqlDbType).ToString)
		End If

		Select Case CType(Fields.fld_type, SqlDbType)
			Case SqlDbType.Binary, SqlDbType.Char, SqlDbType.NChar, SqlDbType.NVarChar, SqlDbType.VarBinary, SqlDbType.VarChar
				' Add the prescision of the fields
				sb.Append("(")
				' A size of -1 stands for a MAX column, e.g. "NVarChar(MAX)".
				If Fields.fld_size = -1 Then
					sb.Append("MAX")
				Else
					sb.Append(Fields.fld_size.ToString)
				End If

				sb.Append(")")
			Case SqlDbType.Decimal
				' Add the prescision of the fields
				sb.Append("(")
				sb.Append(Fields.fld_precision.ToString)
				sb.Append(", ")
				sb.Append(Fields.fld_scale.ToString)
				sb.Append(")")
		End Select

		Return sb.ToString

	End Function

#End Region

#Region "Public Methods"

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Creates the delete sproc
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Shared Function CreateDeleteSproc(ByVal Table As DBETablesBO, ByVal Fields As DBEFieldsBO) As String

		' Parameters are declared for every key, for every column under
		' ConcurrentWhereAllColumns, and for the version column under either version mode.
		Dim sb As New StringBuilder(2048)

		Dim TruncationCount As Integer

		'get the parameter declaration list
		If Fields.MoveFirst Then
			Do
				If Fields.fld_primarykey OrElse _
				  (Table.tbl_deleteconcurrency = ConcurrencyTypeOptions.ConcurrentWhereAllColumns) OrElse _
				  ((Table.tbl_deleteconcurrency = ConcurrencyTypeOptions.UseVersionNumberColumns OrElse _
				    Table.tbl_deleteconcurrency = ConcurrencyTypeOptions.UseVersionColumns) AndAlso _
					   Table.tbl_versioncolumn.Equals(Fields.fld_name, StringComparison.OrdinalIgnoreCase)) Then
					Dim ParamName As String

					' Under ConcurrentWhereAllColumns, non-key parameters get the "_ORG"
					' suffix so the concurrency checks below can refer to them by that name.
					If Fields.fld_primarykey = False AndAlso _
					  Table.tbl_deleteconcurrency = ConcurrencyTypeOptions.ConcurrentWhereAllColumns Then
						ParamName = String.Concat("@", Fields.fld_name, "_ORG")
					Else
						ParamName = String.Concat("@", Fields.fld_name)
					End If

					sb.Append(CreateParameterDeclaration(Fields, ParamName))

					' The length is recorded before the separator so the last ", " can be cut
					' off after the loop. If no field qualifies, it stays 0 and the buffer is
					' emptied.
					TruncationCount = sb.Length

					sb.AppendLine(", ")
				End If
			Loop While Fields.MoveNext
		End If

		'remove the trailing , 
		sb.Length = TruncationCount

		sb.AppendLine()

		sb.AppendLine("AS BEGIN")
		'create the actual delete statement   
		sb.Append("DELETE FROM [")
		sb.Append(Table.tbl_schema)
		sb.Append("].[")
		sb.Append(Table.tbl_name)
		sb.Append("] WHERE ")

		'get the primary keys for the table
		If Fields.MoveFirst Then
			Do
				If Fields.fld_primarykey Then
					sb.Append("[")
					sb.Append(Fields.fld_name)
					sb.Append("] = @")
					sb.Append(Fields.fld_name)

					' Cutting back to this length drops the trailing " AND " after the last
					' key.
					TruncationCount = sb.Length
					sb.AppendLine(" AND ")
				End If
			Loop While Fields.MoveNext
		End If

		'remove the trailing AND
		sb.Length = TruncationCount

		' A NULL version parameter passes the check, so the caller can delete without
		' supplying a version.
		If Table.tbl_deleteconcurrency = ConcurrencyTypeOptions.UseVersionNumberColumns OrElse _
		   Table.tbl_deleteconcurrency = ConcurrencyTypeOptions.UseVersionColumns Then
			sb.AppendLine(" AND")
			sb.Append("((")
			sb.Append("[")
			sb.Append(Table.tbl_versioncolumn)
			sb.Append("] = @")
			sb.Append(Table.tbl_versioncolumn)
			sb.Append(") OR (@")
			sb.Append(Table.tbl_versioncolumn)
			sb.Append(" IS NULL))")
		ElseIf Table.tbl_deleteconcurrency = ConcurrencyTypeOptions.ConcurrentWhereAllColumns Then
			If Fields.MoveFirst Then
				Do
					If Fields.fld_primarykey = False Then
						sb.AppendLine(" AND")
						sb.Append("((")
						sb.Append("[")
						sb.Append(Fields.fld_name)

						' Text and NText columns cannot be compared with "=" in SQL Server, so
						' LIKE is used for them.
						If Fields.fld_type = SqlDbType.Text OrElse _
			 					Fields.fld_type = SqlDbType.NText Then
							sb.Append("] LIKE @")
						Else
							sb.Append("] = @")
						End If

						sb.Append(Fields.fld_name)
						sb.Append("_ORG")
						' A NULL original value matches only when the column is also NULL.
						sb.Append(") OR ((@")
						sb.Append(Fields.fld_name)
						sb.Append("_ORG IS NULL) AND ([")
						sb.Append(Fields.fld_name)

						' Set truncation count to record stop point after the last paren.
						' This keeps the paren balance working.
						TruncationCount = sb.Length + 12

						' This piece is 12 characters long, which is what the "+ 12" above
						' keeps.
						sb.Append("] IS NULL)))")
					End If
				Loop While Fields.MoveNext
				' Cut back to the stop point recorded after the paren pair of
				' the null check.
				sb.Length = TruncationCount
			End If
		End If

		sb.AppendLine(";")
		sb.AppendLine("END")

		Return sb.ToString

	End Function

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Creates the Insert Sproc which will insert the new record and
	''' return the primary key that is created
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Shared Function CreateInsertSproc(ByVal Table As DBETablesBO, ByVal Fields As DBEFieldsBO) As String
		Dim sb As New StringBuilder(2048)
		Dim TruncationCount As Integer
		Dim IsIdentity As Boolean = False

		'get the parameter declaration list
		If (Fields.MoveFirst) Then
			Do
				' Every column becomes a parameter, including the identity key and the version
				' column, which are then marked OUTPUT.
				sb.Append(CreateParameterDeclaration(Fields, String.Concat("@", Fields.fld_name)))

				' Find all fields that are auto-populating. Include the key field if it is identity
				' as well as the version field if versioning is in place.
				If Fields.fld_primarykey AndAlso Fields.fld_identity Then
					sb.Append(" OUTPUT")
				Else
					If (Table.tbl_updateconcurrency = ConcurrencyTypeOptions.UseVersionNumberColumns OrElse _
					   Table.tbl_updateconcurrency = ConcurrencyTypeOptions.UseVersionColumns) AndAlso _
					   Table.tbl_versioncolumn.Equals(Fields.fld_name, StringComparison.OrdinalIgnoreCase) Then
						sb.Append(" OUTPUT")
					End If
				End If

				TruncationCount = sb.Length
				sb.AppendLine(", ")
			Loop While (Fields.MoveNext)
		End If

		'remove the trailing comma
		sb.Length = TruncationCount
		sb.AppendLine()

		sb.AppendLine("AS BEGIN")

		sb.Append("INSERT INTO [")
		sb.Append(Table.tbl_schema)
		sb.Append("].[")
		sb.Append(Table.tbl_name)
		sb.AppendLine("] (")

		'create the list of all the columns in the table
		If (Fields.MoveFirst) Then
			Do
				' The identity key is left out of the column list and read back with
				' SCOPE_IDENTITY() after the insert.
				If Fields.fld_primarykey AndAlso Fields.fld_identity Then
					' Don't add the key to the field list if this is an identity field. 
					' We are going to get it's value from the sprocs SELECT statement last run.
					IsIdentity = True
				Else
					' Under UseVersionColumns, the version column is not inserted, so its
					' value comes from the table.
					If Table.tbl_updateconcurrency = ConcurrencyTypeOptions.UseVersionColumns AndAlso _
					   Table.tbl_versioncolumn.Equals(Fields.fld_name, StringComparison.OrdinalIgnoreCase) Then

					Else
						sb.Append("[")
						sb.Append(Fields.fld_name)
						' The "+ 1" keeps the closing "]" when the trailing ", " is cut off.
						TruncationCount = sb.Length + 1 'add one because of the opening brace
						sb.AppendLine("], ")
					End If
				End If
			Loop While Fields.MoveNext

			sb.Length = TruncationCount
		End If

		sb.AppendLine(")")

		sb.AppendLine(" SELECT ")

		' Create the list of parameters for this sproc
		If Fields.MoveFirst Then
			Do
				If Fields.fld_primarykey AndAlso Fields.fld_identity Then
					' Do nothing for identity fields
				Else
					If Table.tbl_updateconcurrency = ConcurrencyTypeOptions.UseVersionColumns AndAlso _
					    Table.tbl_versioncolumn.Equals(Fields.fld_name, StringComparison.OrdinalIgnoreCase) Then

					ElseIf Table.tbl_updateconcurrency = ConcurrencyTypeOptions.UseVersionNumberColumns AndAlso _
					   Table.tbl_versioncolumn.Equals(Fields.fld_name, StringComparison.OrdinalIgnoreCase) Then
						' Under UseVersionNumberColumns, a new row always starts at version 1.
						sb.Append("1")

						TruncationCount = sb.Length
						sb.AppendLine(", ")
					Else
						sb.Append("@")
						sb.Append(Fields.fld_name)

						TruncationCount = sb.Length
						sb.AppendLine(", ")
					End If
				End If
			Loop While (Fields.MoveNext)

			'remove the trailing comma
			sb.Length = TruncationCount
		End If

		sb.AppendLine(";")

		' Reads back the generated identity and version values into the OUTPUT parameters.
		If IsIdentity OrElse _
		   Table.tbl_updateconcurrency = ConcurrencyTypeOptions.UseVersionNumberColumns OrElse _
		   Table.tbl_updateconcurrency = ConcurrencyTypeOptions.UseVersionColumns Then

			' If we are using an identity column, we need a way to populate the parameters in the 
			' update sproc now that we inserted them. Works for all DBMS, but we are only using it for 
			' SQL2K/2005

			sb.Append("SELECT ")

			If Fields.MoveFirst Then
				Do
					If Fields.fld_primarykey AndAlso Fields.fld_identity Then
						sb.Append("@")
						sb.Append(Fields.fld_name)
						sb.Append(" = [")
						sb.Append(Fields.fld_name)
						sb.Append("], ")
					ElseIf Table.tbl_versioncolumn.Equals(Fields.fld_name, StringComparison.OrdinalIgnoreCase) Then
						sb.Append("@")
						sb.Append(Fields.fld_name)
						sb.Append(" = [")
						sb.Append(Fields.fld_name)
						sb.Append("], ")
					End If
				Loop While (Fields.MoveNext)

				' There may not be a version column or identity column. Need to leave the loop now and 
				' make sure the  last ", " is removed before attempting to remove the last comma and whitespace 
				' from the end of the string
				If sb.ToString.Trim.EndsWith(",") Then
					' Two characters are removed, the trailing ", ".
					sb.Length -= 2
				End If
			End If

			sb.Append(" FROM [")
			sb.Append(Table.tbl_schema)
			sb.Append("].[")
			sb.Append(Table.tbl_name)
			sb.Append("] WHERE ")

			If Fields.MoveFirst Then
				Do
					' The identity key is matched by SCOPE_IDENTITY(), other keys by their
					' parameters. Each condition is followed by " AND ".
					If Fields.fld_primarykey AndAlso Fields.fld_identity Then
						sb.Append("[")
						sb.Append(Fields.fld_name)
						sb.Append("] = SCOPE_IDENTITY()")
						TruncationCount = sb.Length
						sb.Append(" AND ")
					ElseIf Fields.fld_primarykey Then
						sb.Append("[")
						sb.Append(Fields.fld_name)
						sb.Append("] = @")
						sb.Append(Fields.fld_name)
						TruncationCount = sb.Length
						sb.Append(" AND ")
					End If
				Loop While (Fields.MoveNext)
			End If

			' Drops the trailing " AND " after the last key.
			sb.Length = TruncationCount
			sb.AppendLine(";")
		End If


		sb.AppendLine("END")

		Return sb.ToString

	End Function

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Creates the update sproc
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Shared Function CreateUpdateSproc(ByVal Table As DBETablesBO, ByVal Fields As DBEFieldsBO) As String

		Dim sb As New StringBuilder(2048)
		Dim TruncationCount As Integer

		'get the parameter declaration list
		If (Fields.MoveFirst) Then
			Do
				' Updatable non-identity keys also get an "_ORGPK" parameter.
				If Fields.fld_primarykey AndAlso Fields.fld_identity = False AndAlso Fields.fld_PrimaryKeyUpdatable Then
					' Once key fields with identity become supported, they will matter here, but until then
					' the where clause should work fine for them.
					sb.Append(CreateParameterDeclaration(Fields, String.Concat("@", Fields.fld_name, "_ORGPK")))
					sb.AppendLine(", ")
				End If

				sb.Append(CreateParameterDeclaration(Fields, String.Concat("@", Fields.fld_name)))

				' The version column is OUTPUT so the caller receives the value re-read at the
				' end.
				If Table.tbl_versioncolumn.Equals(Fields.fld_name, StringComparison.OrdinalIgnoreCase) Then
					sb.Append(" OUTPUT")
				End If

				TruncationCount = sb.Length
				sb.AppendLine(", ")
			Loop While (Fields.MoveNext)
		End If

		' Under ConcurrentWhereAllColumns, each non-key column also gets an "_ORG" parameter
		' that holds the value originally read.
		If (Table.tbl_updateconcurrency = ConcurrencyTypeOptions.ConcurrentWhereAllColumns) Then
			If Fields.MoveFirst Then
				Do
					If Fields.fld_primarykey = False Then
						sb.Append(CreateParameterDeclaration(Fields, String.Concat("@", Fields.fld_name, "_ORG")))

						TruncationCount = sb.Length
						sb.AppendLine(", ")
					End If
				Loop While (Fields.MoveNext)
			End If
		End If

		'remove the trailing comma
		sb.Length = TruncationCount

		sb.AppendLine()

		sb.AppendLine("AS BEGIN")

		sb.Append("UPDATE [")
		sb.Append(Table.tbl_schema)
		sb.Append("].[")
		sb.Append(Table.tbl_name)
		sb.AppendLine("] SET ")

		'create update statement
		If (Fields.MoveFirst) Then
			Do

				'make sure we only update a key column when it is updatable
				If Fields.fld_primarykey = False OrElse (Fields.fld_identity = False AndAlso Fields.fld_PrimaryKeyUpdatable) Then
					'make sure we don't try and update the version column
					If Table.tbl_updateconcurrency = ConcurrencyTypeOptions.UseVersionColumns AndAlso _
					   Table.tbl_versioncolumn.Equals(Fields.fld_name, StringComparison.OrdinalIgnoreCase) Then

					ElseIf Table.tbl_updateconcurrency = ConcurrencyTypeOptions.UseVersionNumberColumns AndAlso _
					   Table.tbl_versioncolumn.Equals(Fields.fld_name, StringComparison.OrdinalIgnoreCase) Then

						' Under UseVersionNumberColumns, the version is incremented on the
						' server, e.g. 4 becomes 5, and not taken from the parameter.
						sb.Append("[")
						sb.Append(Fields.fld_name)
						sb.Append("] = (")
						sb.Append(Fields.fld_name)
						sb.Append(" + 1)")
						TruncationCount = sb.Length
						sb.AppendLine(", ")
					Else
						sb.Append("[")
						sb.Append(Fields.fld_name)
						sb.Append("] = @")
						sb.Append(Fields.fld_name)

						TruncationCount = sb.Length
						sb.AppendLine(", ")
					End If
				End If
			Loop While (Fields.MoveNext)
		End If

		'remove the trailing comma
		sb.Length = TruncationCount

		sb.AppendLine()

		'create where statement
		sb.AppendLine(" WHERE ")

		' Every key line ends in " AND " so the concurrency conditions can follow. The
		' recorded length lets the truncation drop that AND when no condition follows.
		If Fields.MoveFirst Then
			Do
				'only add the where condition if the field is a primary key
				If Fields.fld_primarykey Then
					sb.Append("[")
					sb.Append(Fields.fld_name)
					sb.Append("] = @")
					sb.Append(Fields.fld_name)
					If Fields.fld_identity = False AndAlso Fields.fld_PrimaryKeyUpdatable Then
						sb.Append("_ORGPK")
					End If

					TruncationCount = sb.Length
					sb.AppendLine(" AND ")
				End If
			Loop While (Fields.MoveNext)
		End If

		Select Case Table.tbl_updateconcurrency

			Case ConcurrencyTypeOptions.ConcurrentWhereAllColumns

				If Fields.MoveFirst Then
					Do
						If Fields.fld_primarykey = False Then
							sb.Append("((")
							sb.Append("[")
							sb.Append(Fields.fld_name)

							' Text and NText columns cannot be compared with "=", so LIKE is
							' used for them.
							If Fields.fld_type = SqlDbType.Text OrElse _
				 				Fields.fld_type = SqlDbType.NText Then
								sb.Append("] LIKE @")
							Else
								sb.Append("] = @")
							End If

							sb.Append(Fields.fld_name)
							sb.Append("_ORG")
							sb.Append(") OR ((@")
							sb.Append(Fields.fld_name)
							sb.Append("_ORG IS NULL) AND ([")
							sb.Append(Fields.fld_name)

							' Record the stop point after the closing parens so that only
							' the trailing AND is removed.
							TruncationCount = sb.Length + 12

							sb.AppendLine("] IS NULL))) AND")
						End If
					Loop While Fields.MoveNext
				End If


			Case ConcurrencyTypeOptions.UseVersionColumns, ConcurrencyTypeOptions.UseVersionNumberColumns

				If Fields.MoveFirst Then
					Do
						If Table.tbl_versioncolumn.Equals(Fields.fld_name, StringComparison.OrdinalIgnoreCase) Then
							sb.Append("((")
							sb.Append("[")
							sb.Append(Fields.fld_name)
							sb.Append("] = @")
							sb.Append(Fields.fld_name)
							sb.Append(") OR (@")
							sb.Append(Fields.fld_name)

							' Record the stop point after the closing parens so that only
							' the trailing AND is removed.
							TruncationCount = sb.Length + 10

							sb.AppendLine(" IS NULL)) AND")
						End If
					Loop While Fields.MoveNext
				End If
		End Select

		'remove the trailing AND
		sb.Length = TruncationCount

		sb.AppendLine(";")

		' Re-reads the version after the update so the OUTPUT parameter returns the new value.
		If Table.tbl_updateconcurrency = ConcurrencyTypeOptions.UseVersionNumberColumns OrElse _
		   Table.tbl_updateconcurrency = ConcurrencyTypeOptions.UseVersionColumns Then


			' Select the new version column to pass back to the calling method
			' if we are using a specified version column.
			sb.Append("SELECT @")
			sb.Append(Table.tbl_versioncolumn)
			sb.Append(" = [")
			sb.Append(Table.tbl_versioncolumn)
			sb.Append("] FROM [")
			sb.Append(Table.tbl_schema)
			sb.Append("].[")
			sb.Append(Table.tbl_name)
			sb.Append("] WHERE ")

			If Fields.MoveFirst Then
				Do
					If Fields.fld_primarykey Then
						sb.Append("[")
						sb.Append(Fields.fld_name)
						sb.Append("] = @")
						sb.Append(Fields.fld_name)
						sb.Append(" AND ")
					End If
				Loop While (Fields.MoveNext)
			End If

			' Removes the 5-character " AND " after the last key.
			sb.Length -= 5
			sb.AppendLine(";")
		End If

		sb.AppendLine("END")


		Return sb.ToString

	End Function

#End Region

End Class
