Imports System.Globalization
Imports System.IO
Imports System.Text

Namespace eBook.DataLayer
    ''' <summary>
    ''' Reads dBASE tables (.dbf files: a 32-byte header, 32-byte field descriptors ended by 0x0D, then fixed-length
    ''' records whose first byte is "*" when deleted). Text is read as Windows-1252.
    ''' </summary>
    Public Class CLS_DBFQUERY

        ''' <summary>
        ''' The table's live records in a DataTable named as the table: C (and other) fields as String, N and F as
        ''' Decimal, D as DateTime, L as Boolean; blank values are DBNull. TableName may leave out the .dbf extension.
        ''' </summary>
        Public Shared Function QueryDBF(TableName As String, Path As String) As DataTable
            Dim fileName As String = {TableName, TableName & ".dbf", TableName & ".DBF"}.Select(Function(n) System.IO.Path.Combine(Path, n)).
                FirstOrDefault(Function(f) File.Exists(f))
            If fileName Is Nothing Then Throw New FileNotFoundException("No existe la tabla " & TableName, System.IO.Path.Combine(Path, TableName))
            Dim bytes As Byte() = File.ReadAllBytes(fileName)
            Dim recordCount As Integer = BitConverter.ToInt32(bytes, 4)
            Dim headerLength As Integer = BitConverter.ToUInt16(bytes, 8)
            Dim recordLength As Integer = BitConverter.ToUInt16(bytes, 10)
            Dim encoding As Encoding = Encoding.GetEncoding(1252)

            Dim table As New DataTable(System.IO.Path.GetFileNameWithoutExtension(fileName))
            Dim types As New List(Of Char)
            Dim lengths As New List(Of Integer)
            Dim position As Integer = 32
            While bytes(position) <> &HD
                types.Add(ChrW(bytes(position + 11)))
                lengths.Add(bytes(position + 16))
                Dim columnType As Type = GetType(String)
                Select Case types.Last
                    Case "N"c, "F"c : columnType = GetType(Decimal)
                    Case "D"c : columnType = GetType(DateTime)
                    Case "L"c : columnType = GetType(Boolean)
                End Select
                table.Columns.Add(encoding.GetString(bytes, position, 11).Split(ChrW(0))(0).Trim(), columnType)
                position += 32
            End While

            For record As Integer = 0 To recordCount - 1
                position = headerLength + record * recordLength
                If bytes(position) = AscW("*"c) Then Continue For
                position += 1
                Dim row As DataRow = table.NewRow()
                For i As Integer = 0 To types.Count - 1
                    Dim text As String = encoding.GetString(bytes, position, lengths(i)).TrimEnd(" "c, ChrW(0))
                    position += lengths(i)
                    If text = String.Empty Then Continue For
                    Select Case types(i)
                        Case "N"c, "F"c : row(i) = Decimal.Parse(text, NumberStyles.Float, CultureInfo.InvariantCulture)
                        Case "D"c : row(i) = DateTime.ParseExact(text, "yyyyMMdd", CultureInfo.InvariantCulture)
                        Case "L"c : If "TtYy".Contains(text) Then row(i) = True Else If "FfNn".Contains(text) Then row(i) = False
                        Case Else : row(i) = text
                    End Select
                Next
                table.Rows.Add(row)
            Next
            Return table
        End Function

    End Class
End Namespace
