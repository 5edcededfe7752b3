''' <summary>
''' Reads database metadata through ADO schema recordsets and hands it back as arrays plus an item
''' count, with a Boolean for success. Each routine opens its own connection from the connection
''' string, reads one schema rowset row by row, then closes the recordset and the connection.
''' getTableColumns ties the pieces together. It first loads the provider's type names and the
''' table's primary key column names, then walks the column schema, turning each numeric type code
''' into a name and flagging key columns. When rows exist, the returned arrays hold one slot more
''' than the count, so callers must iterate by the returned num.
''' </summary>
Public Class PD_ADODB

    ' #############################################################################################################
    ' "PUBLIC CONSTANTS" FOR VARIOUS LISTS
    ' #############################################################################################################
    Public Enum TableTypes
        ''' <summary>
        ''' All leaves the table-type restriction empty, so getTables applies no type filter.
        ''' </summary>
        All = 0
        ''' <summary>
        ''' User maps to the TABLE_TYPE restriction value "TABLE"; System and Views map to "SYSTEM
        ''' TABLE" and "VIEW".
        ''' </summary>
        User = 1
        System = 2
        Views = 3
    End Enum
    ''' <summary>
    ''' One column's details as filled by getTableColumns, one element per row of the columns
    ''' schema.
    ''' </summary>
    Public Structure COLUMN
        Public columnName As String
        ''' <summary>
        ''' Type name resolved through getDataTypeName; Nothing when the code matches neither the
        ''' provider list nor the fallback codes.
        ''' </summary>
        Public dataTypeName As String
        Public isNullable As Boolean
        ''' <summary>
        ''' Zero when the schema holds no character length, since the empty text of a null value
        ''' yields 0 through Val.
        ''' </summary>
        Public maxLength As Integer
        ''' <summary>
        ''' True only if the column name equals an entry fetched by getPrimaryKeys for the same
        ''' table.
        ''' </summary>
        Public primaryKey As Boolean
    End Structure

    ' #############################################################################################################
    ' STATIC TYPES DEFINED FOR INTERNAL HELPER FUNCTIONS
    ' #############################################################################################################
    Public Structure DATA_TYPE
        Public typeName As String
        ''' <summary>
        ''' The provider's numeric type code is kept as text, so lookups compare strings such as "3"
        ''' rather than numbers.
        ''' </summary>
        Public dataType As String
    End Structure

    ' #############################################################################################################
    ' STATIC INTERNAL HELPER FUNCTIONS 
    ' NOTE:  Don't include these as part of a COM object
    ' #############################################################################################################

    Private Shared Function getDataTypes(ByVal cnxStr As String, _
                                         ByRef dataTypeList As DATA_TYPE(), _
                                         ByRef num As Integer) As Boolean

        ' Outputs are reset first, so every False return leaves an empty list with a count of
        ' zero.
        num = 0
        dataTypeList = Nothing

        If IsNothing(cnxStr) Then Return False

        Dim Cnx As New ADODB.Connection
        Cnx.ConnectionString = cnxStr

        Try
            ' A connection failure is reported only through the False result; the exception is
            ' discarded.
            Cnx.Open()
        Catch ex As Exception
            Return False
        End Try

        Dim MySchema As ADODB.Recordset
        Try
            MySchema = Cnx.OpenSchema(ADODB.SchemaEnum.adSchemaProviderTypes)
        Catch ex As Exception
            Cnx.Close()
            Return False
        End Try

        Do While Not (MySchema.EOF Or MySchema.BOF)
            ' Each row sets the upper bound to num + 1, which leaves one unfilled slot at the end.
            ' For example, three rows give a four-element array with num 3, so num, not the array
            ' length, is the real count.
            ReDim Preserve dataTypeList(num + 1)
            dataTypeList(num).typeName = MySchema.Fields("TYPE_NAME").Value.ToString
            dataTypeList(num).dataType = MySchema.Fields("DATA_TYPE").Value.ToString
            num += 1
            MySchema.MoveNext()
        Loop
        MySchema.Close()
        Cnx.Close()

        ' True also when the provider returns no rows; dataTypeList then stays Nothing and num is
        ' 0.
        Return True

    End Function
    Private Shared Function getDataTypeName(ByVal dataType As String, _
                                            ByVal dataTypeList As DATA_TYPE(), _
                                            ByVal num As Integer) As String

        If IsNothing(dataType) Then Return Nothing
        If IsNothing(dataTypeList) Then Return Nothing

        Dim i As Integer
        ' Only the first num entries are searched, which skips the spare slot left by
        ' getDataTypes. If a code repeats, the first match wins.
        For i = 0 To num - 1
            If dataType = dataTypeList(i).dataType Then
                Return dataTypeList(i).typeName
            End If
        Next

        ' the following is necessary to deal with where GetProviderTypes fails
        ' to identify the ADO data types properly
        If dataType = "2" Then
            ' Reached only when the provider list had no match; for example, code "3" absent from
            ' the list returns "Long".
            Return "Short"
        ElseIf dataType = "3" Then
            Return "Long"
        ElseIf dataType = "4" Then
            Return "Single"
        ElseIf dataType = "5" Then
            Return "Double"
        ElseIf dataType = "6" Then
            Return "Currency"
        ElseIf dataType = "7" Then
            Return "DateTime"
        ElseIf dataType = "11" Then
            Return "Bit"
        ElseIf dataType = "17" Then
            Return "Byte"
        ElseIf dataType = "72" Then
            Return "GUID"
        ElseIf dataType = "128" Then
            Return "VarBinary"
        ElseIf dataType = "130" Then
            Return "VarChar"
        ElseIf dataType = "131" Then
            Return "Decimal"
        Else
            ' Unknown codes give Nothing, which getTableColumns stores as the column's type name.
            Return Nothing
        End If

    End Function

    Private Shared Function getPrimaryKeys(ByVal cnxStr As String, _
                                           ByVal tableName As String, _
                                           ByRef primaryKeyList As String(), _
                                           ByRef num As Integer) As Boolean


        num = 0
        primaryKeyList = Nothing

        If IsNothing(cnxStr) Then Return False
        If IsNothing(tableName) Then Return False

        ' The primary keys schema has three restrictions: catalog, schema and table.
        Dim Restrictions(2) As [Object]
        Restrictions(0) = Nothing
        Restrictions(1) = Nothing
        ' Only the table is restricted, so catalog and schema are left open.
        Restrictions(2) = tableName

        Dim Cnx As New ADODB.Connection
        Cnx.ConnectionString = cnxStr
        Try
            Cnx.Open()
        Catch ex As Exception
            Return False
        End Try

        Dim MySchema As ADODB.Recordset
        Try
            MySchema = Cnx.OpenSchema(ADODB.SchemaEnum.adSchemaPrimaryKeys, Restrictions)
        Catch ex As Exception
            Cnx.Close()
            Return True     ' this permits the next function to check for no primary keys
        End Try

        Do While Not (MySchema.EOF Or MySchema.BOF)
            ' Same growth pattern as getDataTypes: one spare slot at the end, with num holding the
            ' real count.
            ReDim Preserve primaryKeyList(num + 1)
            primaryKeyList(num) = MySchema.Fields("COLUMN_NAME").Value.ToString
            num += 1
            MySchema.MoveNext()
        Loop
        MySchema.Close()
        Cnx.Close()

        Return True

    End Function
    Private Shared Function isPrimaryKeyName(ByVal columnName As String, _
                                             ByVal primaryKeyList As String(), _
                                             ByVal num As Integer) As Boolean

        If IsNothing(columnName) Then Return False
        ' An empty key list marks no column as a key. This includes the case where getPrimaryKeys
        ' could not open the key schema.
        If IsNothing(primaryKeyList) Then Return False

        Dim i As Integer
        For i = 0 To num - 1
            If columnName = primaryKeyList(i) Then
                Return True
            End If
        Next

        Return False

    End Function


    ' #############################################################################################################
    ' PUBLIC MEMBER FUNCTIONS
    ' #############################################################################################################

    Public Shared Function getTables(ByVal cnxStr As String, _
                                     ByVal Types As PD_ADODB.TableTypes, _
                                     ByRef tableList As String(), _
                                     ByRef num As Integer) As Boolean

        ' #########################################################################################################
        ' Returns a list of tables in a database
        ' #########################################################################################################

        num = 0
        tableList = Nothing

        If IsNothing(cnxStr) Then Return False

        Dim Restrictions As [Object]
        ' The fourth restriction filters by table type. The first three, catalog, schema and table
        ' name, stay empty so tables of every name are listed.
        Select Case Types
            Case PD_ADODB.TableTypes.All
                Dim Restrictions0(3) As [Object]
                Restrictions0(0) = Nothing
                Restrictions0(1) = Nothing
                Restrictions0(2) = Nothing
                Restrictions0(3) = Nothing
                Restrictions = Restrictions0
            Case PD_ADODB.TableTypes.System
                Dim Restrictions0(3) As [Object]
                Restrictions0(0) = Nothing
                Restrictions0(1) = Nothing
                Restrictions0(2) = Nothing
                Restrictions0(3) = "SYSTEM TABLE"
                Restrictions = Restrictions0
            Case PD_ADODB.TableTypes.User
                Dim Restrictions0(3) As [Object]
                Restrictions0(0) = Nothing
                Restrictions0(1) = Nothing
                Restrictions0(2) = Nothing
                Restrictions0(3) = "TABLE"
                Restrictions = Restrictions0
            Case PD_ADODB.TableTypes.Views
                Dim Restrictions0(3) As [Object]
                Restrictions0(0) = Nothing
                Restrictions0(1) = Nothing
                Restrictions0(2) = Nothing
                Restrictions0(3) = "VIEW"
                Restrictions = Restrictions0
        End Select

        Dim Cnx As New ADODB.Connection
        Cnx.ConnectionString = cnxStr

        Try
            Cnx.Open()
        Catch ex As Exception
            Return False
        End Try

        Dim MySchema As ADODB.Recordset
        Try
            MySchema = Cnx.OpenSchema(ADODB.SchemaEnum.adSchemaTables, Restrictions)
        Catch ex As Exception
            Cnx.Close()
            Return False
        End Try

        Do While Not (MySchema.EOF Or MySchema.BOF)
            ReDim Preserve tableList(num + 1)
            ' Only the name is kept; each row's catalog, schema and type are dropped.
            tableList(num) = MySchema.Fields("TABLE_NAME").Value.ToString
            num += 1
            MySchema.MoveNext()
        Loop
        MySchema.Close()
        Cnx.Close()

        Return True

    End Function
    Public Shared Function getTableColumns(ByVal cnxStr As String, _
                                           ByVal tableName As String, _
                                           ByRef columnList As COLUMN(), _
                                           ByRef num As Integer) As Boolean

        ' Returns the table column details

        num = 0
        columnList = Nothing

        If IsNothing(cnxStr) Then Return False

        ' Get the list of datatypes
        Dim dataTypeList As DATA_TYPE()
        Dim dataTypeListNum As Integer
        ' Type names and key names are gathered over separate connections before the column schema
        ' is opened, so one call opens the database three times.
        If Not getDataTypes(cnxStr, dataTypeList, dataTypeListNum) Then Return False

        ' Get the list of primary keys (in any)
        Dim primaryKeyList As String()
        Dim primaryKeyNum As Integer
        ' A null tableName makes getPrimaryKeys return False, which ends this function with False
        ' before any column is read.
        If Not getPrimaryKeys(cnxStr, tableName, primaryKeyList, primaryKeyNum) Then Return False

        Dim Restrictions(3) As [Object]
        Restrictions(0) = Nothing
        Restrictions(1) = Nothing
        ' Only the table-name restriction is set; catalog, schema and column name stay open.
        Restrictions(2) = tableName
        Restrictions(3) = Nothing

        Dim Cnx As New ADODB.Connection
        Cnx.ConnectionString = cnxStr
        Try
            Cnx.Open()
        Catch ex As Exception
            Return False
        End Try

        Dim MySchema As ADODB.Recordset
        Try
            MySchema = Cnx.OpenSchema(ADODB.SchemaEnum.adSchemaColumns, Restrictions)
        Catch ex As Exception
            Cnx.Close()
            Return False
        End Try

        Dim st As String
        Do While Not (MySchema.EOF Or MySchema.BOF)
            ReDim Preserve columnList(num + 1)
            columnList(num).columnName = MySchema.Fields("COLUMN_NAME").Value.ToString
            columnList(num).dataTypeName = getDataTypeName(MySchema.Fields("DATA_TYPE").Value.ToString, dataTypeList, dataTypeListNum)
            ' A Boolean value turns into "True" or "False". Anything else, including the empty
            ' text of a null, counts as not nullable.
            If MySchema.Fields("IS_NULLABLE").Value.ToString = "True" Then
                columnList(num).isNullable = True
            Else
                columnList(num).isNullable = False
            End If
            st = MySchema.Fields("CHARACTER_MAXIMUM_LENGTH").Value.ToString
            If IsNothing(st) Then
                columnList(num).maxLength = 0
            Else
                ' Val reads the leading number and the result is converted to Integer. For
                ' example, "255" gives 255 and an empty string gives 0.
                columnList(num).maxLength = Val(st)
            End If
            ' The key flag comes from a name match against the list fetched earlier, so each
            ' column of a multi-column key is marked.
            If isPrimaryKeyName(columnList(num).columnName.ToString, primaryKeyList, primaryKeyNum) Then
                columnList(num).primaryKey = True
            Else
                columnList(num).primaryKey = False
            End If

            num += 1
            MySchema.MoveNext()
        Loop

        MySchema.Close()
        Cnx.Close()

        Return True

    End Function

End Class
