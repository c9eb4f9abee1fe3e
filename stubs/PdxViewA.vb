' Stand-in for the Paradox reader component (PdxViewA), which can't be had here: only the members
' that frmMain calls. It reads the Paradox table at FileName through pxlib (libpx.so.0), writes it
' out as CSV or as an SQL script, and imports it through System.Data.OleDb.

Namespace Global.PdxViewA

    Public Enum ImportModes
        im_Append
        im_Update
        im_AppendUpdate
        im_DeleteFromSQL
        im_CopySQL
        im_AddNewOnly
    End Enum

    Public Class TScalabiumParadoxReader
        Public Mode As ImportModes
        Public FileName As String
        Public UniqueFields As String
        Public ConnectionString As String
        Public TargetSQL As String
        Public LastErrorMessage As String = ""

        Private Declare Function PX_new Lib "libpx.so.0" () As IntPtr
        Private Declare Ansi Function PX_open_file Lib "libpx.so.0" (doc As IntPtr, fileName As String) As Integer
        Private Declare Function PX_get_num_fields Lib "libpx.so.0" (doc As IntPtr) As Integer
        Private Declare Function PX_get_num_records Lib "libpx.so.0" (doc As IntPtr) As Integer
        Private Declare Function PX_get_field Lib "libpx.so.0" (doc As IntPtr, i As Integer) As IntPtr
        Private Declare Function PX_retrieve_record Lib "libpx.so.0" (doc As IntPtr, recno As Integer) As IntPtr
        Private Declare Sub PX_delete Lib "libpx.so.0" (doc As IntPtr)

        ' pxlib's field types (paradox.h) and the column types that hold them.
        Private Shared ReadOnly FieldTypes As New Dictionary(Of Byte, Type) From {
            {&H1, GetType(String)}, {&H2, GetType(Date)}, {&H3, GetType(Short)}, {&H4, GetType(Integer)},
            {&H5, GetType(Decimal)}, {&H6, GetType(Double)}, {&H9, GetType(Boolean)}, {&H16, GetType(Integer)}}

        Private Shared ReadOnly SqlTypes As New Dictionary(Of Type, String) From {
            {GetType(Date), "DATE"}, {GetType(Short), "SMALLINT"}, {GetType(Integer), "INTEGER"},
            {GetType(Decimal), "MONEY"}, {GetType(Double), "FLOAT"}, {GetType(Boolean), "BOOLEAN"}}

        Private Function Read() As DataTable
            Dim doc = PX_new()
            Try
                If PX_open_file(doc, Path.GetFullPath(FileName)) < 0 Then
                    Throw New FileNotFoundException("Cannot open the Paradox table " & FileName)
                End If
                Dim table As New DataTable
                For i = 0 To PX_get_num_fields(doc) - 1
                    Dim field = PX_get_field(doc, i)
                    Dim fieldType = Marshal.ReadByte(field, 8)
                    If Not FieldTypes.ContainsKey(fieldType) Then
                        Throw New NotSupportedException("Paradox field type " & fieldType & " is not supported")
                    End If
                    Dim column = table.Columns.Add(Marshal.PtrToStringAnsi(Marshal.ReadIntPtr(field)), FieldTypes(fieldType))
                    If column.DataType Is GetType(String) Then column.MaxLength = Marshal.ReadInt32(field, 12)
                Next
                For r = 0 To PX_get_num_records(doc) - 1
                    ' An array of pxval_t: isnull at 0, then a long, a double or a string and its length at 8.
                    Dim values = PX_retrieve_record(doc, r)
                    Dim row = table.NewRow()
                    For Each column As DataColumn In table.Columns
                        Dim value = Marshal.ReadIntPtr(values, column.Ordinal * IntPtr.Size)
                        Dim number = Marshal.ReadInt64(value, 8)
                        If Marshal.ReadByte(value) <> 0 Then
                            row(column) = DBNull.Value
                        ElseIf column.DataType Is GetType(String) Then
                            row(column) = Marshal.PtrToStringAnsi(Marshal.ReadIntPtr(value, 8), Marshal.ReadInt32(value, 16))
                        ElseIf column.DataType Is GetType(Double) OrElse column.DataType Is GetType(Decimal) Then
                            row(column) = BitConverter.Int64BitsToDouble(number)
                        ElseIf column.DataType Is GetType(Date) Then
                            ' Days from 1 January of the year 1, which is day 1.
                            row(column) = New Date(1, 1, 1).AddDays(number - 1)
                        Else
                            row(column) = number
                        End If
                    Next
                    table.Rows.Add(row)
                Next
                Return table
            Finally
                PX_delete(doc)
            End Try
        End Function

        ' A value as it stands in a CSV line or an SQL script: text in quotes, the quotes in it doubled.
        Private Shared Function Literal(value As Object, quote As String, nullText As String) As String
            If IsDBNull(value) Then Return nullText
            If TypeOf value Is Date Then value = CDate(value).ToString("yyyy-MM-dd")
            If TypeOf value Is Boolean Then value = If(CBool(value), 1, 0)
            If TypeOf value Is String Then Return quote & value.Replace(quote, quote & quote) & quote
            Return Convert.ToString(value, Globalization.CultureInfo.InvariantCulture)
        End Function

        Private Shared Function Names(table As DataTable, delimiter As String) As String
            Return String.Join(delimiter, From column As DataColumn In table.Columns Select column.ColumnName)
        End Function

        ' Writes the lines made from the table to fileName; a failure is reported in LastErrorMessage, as
        ' Execute does.
        Private Sub Save(fileName As String, toLines As Func(Of DataTable, IEnumerable(Of String)))
            LastErrorMessage = ""
            Try
                File.WriteAllLines(fileName, toLines(Read()))
            Catch ex As Exception
                LastErrorMessage = ex.Message
            End Try
        End Sub

        Public Sub SaveToCSV(fileName As String, delimiter As String, quote As String, header As Integer)
            Save(fileName, Function(table)
                               Dim lines As New List(Of String)
                               If header = 1 Then lines.Add(Names(table, delimiter))
                               For Each row As DataRow In table.Rows
                                   lines.Add(String.Join(delimiter, From value In row.ItemArray Select Literal(value, quote, "")))
                               Next
                               Return lines
                           End Function)
        End Sub

        Public Sub SaveToSQL(fileName As String, tableName As String)
            Save(fileName, Function(table)
                               Dim lines As New List(Of String) From {"CREATE TABLE " & tableName & " (" & String.Join(", ",
                                   From column As DataColumn In table.Columns
                                   Select column.ColumnName & " " & If(column.DataType Is GetType(String),
                                       "VARCHAR(" & column.MaxLength & ")", SqlTypes(column.DataType))) & ");"}
                               For Each row As DataRow In table.Rows
                                   lines.Add("INSERT INTO " & tableName & " (" & Names(table, ", ") & ") VALUES (" &
                                       String.Join(", ", From value In row.ItemArray Select Literal(value, "'", "NULL")) & ");")
                               Next
                               Return lines
                           End Function)
        End Sub

        Private Function Command(connection As OleDbConnection, sql As String, values As IEnumerable(Of Object)) As OleDbCommand
            Dim result As New OleDbCommand(sql, connection)
            For Each value In values
                result.Parameters.Add(New OleDbParameter("?", value))
            Next
            Return result
        End Function

        ' Imports the records into TargetSQL, matched on UniqueFields, as Mode says.
        Public Sub Execute()
            LastErrorMessage = ""
            Dim connection As New OleDbConnection(ConnectionString)
            Try
                Dim table = Read()
                Dim keys = UniqueFields.Split(","c, ";"c).Select(Function(key) key.Trim()).ToArray()
                Dim where = " WHERE " & String.Join(" AND ", From key In keys Select key & " = ?")
                Dim insert = "INSERT INTO " & TargetSQL & " (" & Names(table, ", ") & ") VALUES (" &
                    String.Join(", ", From column As DataColumn In table.Columns Select "?") & ")"
                Dim update = "UPDATE " & TargetSQL & " SET " &
                    String.Join(", ", From column As DataColumn In table.Columns Select column.ColumnName & " = ?") & where
                connection.Open()
                If Mode = ImportModes.im_CopySQL Then Command(connection, "DELETE FROM " & TargetSQL, {}).ExecuteNonQuery()
                For Each row As DataRow In table.Rows
                    Dim keyValues = (From key In keys Select row(key)).ToArray()
                    Select Case Mode
                        Case ImportModes.im_Append, ImportModes.im_CopySQL
                            Command(connection, insert, row.ItemArray).ExecuteNonQuery()
                        Case ImportModes.im_DeleteFromSQL
                            Command(connection, "DELETE FROM " & TargetSQL & where, keyValues).ExecuteNonQuery()
                        Case Else
                            Dim found = CLng(Command(connection, "SELECT COUNT(*) FROM " & TargetSQL & where, keyValues).ExecuteScalar()) > 0
                            If found AndAlso Mode <> ImportModes.im_AddNewOnly Then
                                Command(connection, update, row.ItemArray.Concat(keyValues)).ExecuteNonQuery()
                            ElseIf Not found AndAlso Mode <> ImportModes.im_Update Then
                                Command(connection, insert, row.ItemArray).ExecuteNonQuery()
                            End If
                    End Select
                Next
            Catch ex As Exception
                LastErrorMessage = ex.Message
            Finally
                connection.Close()
            End Try
        End Sub
    End Class
End Namespace
