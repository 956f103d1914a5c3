' Stand-in for Jet's Excel 8.0 driver (an OleDbConnection whose Extended Properties say
' "Excel 8.0"): CREATE TABLE <Book> writes an Excel 97-2003 workbook with a sheet <Book> and its
' header row, and each INSERT INTO <Book> appends a row. The workbook is written with NPOI.
Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel

Namespace JetStandIn

    Friend Module ExcelBook

        Private Const DateFmt As String = "yyyy/mm/dd"
        Private Const DateTimeFmt As String = "yyyy/mm/dd hh:mm:ss"

        Private ReadOnly CreateRx As New Regex("^\s*CREATE\s+TABLE\s+(\[[^\]]+\]|[^\s(]+)\s*\((.*)\)\s*;?\s*$",
                                               RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        Private ReadOnly InsertRx As New Regex("^\s*INSERT\s+INTO\s+(\[[^\]]+\]|[^\s(]+)\s*\((.*?)\)\s*VALUES\s*\((.*)\)\s*;?\s*$",
                                               RegexOptions.IgnoreCase Or RegexOptions.Singleline)

        Function Execute(dataSource As String, sql As String) As Integer
            Dim path = Jet.ResolvePath(dataSource)
            Dim lits As New List(Of String)
            Dim sk = Jet.Skeleton(sql, lits)
            Dim m = CreateRx.Match(sk)
            If m.Success Then
                CreateSheet(path, SheetName(m.Groups(1).Value), Jet.SplitList(m.Groups(2).Value))
                Return 0
            End If
            m = InsertRx.Match(sk)
            If m.Success Then
                AppendRow(path, SheetName(m.Groups(1).Value), Jet.SplitList(m.Groups(2).Value), Jet.SplitList(m.Groups(3).Value), lits)
                Return 1
            End If
            ' Any other statement throws here, while Jet's Excel driver also runs SELECT and
            ' UPDATE against a sheet.
            Throw New NotSupportedException("The Excel stand-in runs only CREATE TABLE and INSERT INTO: " & sql)
        End Function

        Private Function SheetName(s As String) As String
            Return s.Trim("["c, "]"c, " "c).TrimEnd("$"c)
        End Function

        Private Function Load(path As String) As HSSFWorkbook
            If Not File.Exists(path) Then Return New HSSFWorkbook()
            Using fs As New FileStream(path, FileMode.Open, FileAccess.Read)
                Return New HSSFWorkbook(fs)
            End Using
        End Function

        Private Sub Save(wb As HSSFWorkbook, path As String)
            Using fs As New FileStream(path, FileMode.Create, FileAccess.Write)
                wb.Write(fs)
            End Using
        End Sub

        ' The workbook's style with this number format, made once.
        Private Function StyleFor(wb As HSSFWorkbook, fmt As String) As ICellStyle
            For i As Short = 0 To CShort(wb.NumCellStyles - 1)
                Dim st = wb.GetCellStyleAt(i)
                If st.GetDataFormatString() = fmt Then Return st
            Next
            Dim ns = wb.CreateCellStyle()
            ns.DataFormat = wb.CreateDataFormat().GetFormat(fmt)
            Return ns
        End Function

        Private Sub CreateSheet(path As String, name As String, defs As List(Of String))
            Dim wb = Load(path)
            If wb.GetSheet(name) IsNot Nothing Then Throw New Exception("Table '" & name & "' already exists.")
            Dim sh = wb.CreateSheet(name)
            Dim hdr = sh.CreateRow(0)
            For k = 0 To defs.Count - 1
                Dim parts = defs(k).Trim().Split({" "c, ChrW(9)}, 2, StringSplitOptions.RemoveEmptyEntries)
                hdr.CreateCell(k).SetCellValue(parts(0).Trim("["c, "]"c))
                ' DateTime columns keep a date style on the column, so later INSERTs know them.
                If parts.Length > 1 AndAlso parts(1).Trim().StartsWith("date", StringComparison.OrdinalIgnoreCase) Then
                    sh.SetDefaultColumnStyle(k, StyleFor(wb, DateTimeFmt))
                End If
            Next
            Save(wb, path)
        End Sub

        Private Sub AppendRow(path As String, name As String, cols As List(Of String), vals As List(Of String), lits As List(Of String))
            If Not File.Exists(path) Then Throw New Exception("入力テーブルまたはクエリ '" & name & "' が見つかりません。")
            Dim wb = Load(path)
            Dim sh = wb.GetSheet(name)
            If sh Is Nothing Then Throw New Exception("入力テーブルまたはクエリ '" & name & "' が見つかりません。")
            Dim hdr = sh.GetRow(0)
            Dim row = sh.CreateRow(sh.LastRowNum + 1)
            For k = 0 To Math.Min(cols.Count, vals.Count) - 1
                Dim col = -1
                Dim cname = Jet.BareName(cols(k))
                For c = 0 To hdr.LastCellNum - 1
                    If hdr.GetCell(c) IsNot Nothing AndAlso String.Equals(hdr.GetCell(c).StringCellValue, cname, StringComparison.OrdinalIgnoreCase) Then col = c
                Next
                If col < 0 Then Throw New Exception("Unknown column '" & cname & "' in sheet '" & name & "'.")
                Dim colStyle = sh.GetColumnStyle(col)
                Dim isDateCol = colStyle IsNot Nothing AndAlso colStyle.GetDataFormatString() = DateTimeFmt
                Dim v = vals(k).Trim()
                Dim d As DateTime
                Dim lm = Regex.Match(v, "^" & ChrW(1) & "(\d+)" & ChrW(2) & "$")
                If v.Equals("null", StringComparison.OrdinalIgnoreCase) Then
                    Continue For
                ElseIf lm.Success Then
                    Dim s = lits(CInt(lm.Groups(1).Value))
                    If isDateCol AndAlso Jet.ParseDate(s, d) Then
                        PutDate(wb, row.CreateCell(col), d)
                    Else
                        row.CreateCell(col).SetCellValue(s)
                    End If
                ElseIf v.StartsWith("#") AndAlso v.EndsWith("#") AndAlso v.Length > 1 Then
                    If Not Jet.ParseDate(v.Trim("#"c), d) Then Throw New Exception(Jet.Mismatch)
                    PutDate(wb, row.CreateCell(col), d)
                Else
                    Dim num As Double
                    If Double.TryParse(v, NumberStyles.Float, CultureInfo.InvariantCulture, num) Then
                        row.CreateCell(col).SetCellValue(num)
                    Else
                        ' A value that is not null, a quoted string, a #date# or a plain number
                        ' throws here, for example True or 1+2. Jet evaluates such expressions
                        ' instead.
                        Throw New Exception("Syntax error in INSERT INTO statement: " & v)
                    End If
                End If
            Next
            Save(wb, path)
        End Sub

        Private Sub PutDate(wb As HSSFWorkbook, cell As ICell, d As DateTime)
            cell.SetCellValue(d)
            cell.CellStyle = StyleFor(wb, If(d.TimeOfDay = TimeSpan.Zero, DateFmt, DateTimeFmt))
        End Sub

    End Module

End Namespace
