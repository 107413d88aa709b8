' Stand-in for System.Data.OleDb, the Access (Jet/ACE OLE DB) data provider. Access cannot be had on
' this machine and Mono's OleDb throws "not implemented", so these classes keep the OleDb names and
' hand the work to SQLite through Mono.Data.Sqlite. Only the members that the program uses are here.
' - "Data Source=FILE" in the connection string names the SQLite file; other keys are ignored.
' - ? markers bind by position to the parameters in order; names are ignored, surplus ones too.
' - Access dialect: #date# literals become quoted text and "DELETE * FROM" becomes "DELETE FROM".
' - Every date reaches SQLite as the text yyyy-MM-dd HH:mm:ss: DateTime values, #date# literals,
'   and text values or quoted literals that read as a date in the current culture (or dd-MMM-yy).
' - Quoted literals that are grouped or decimal-comma numbers in the current culture become numbers.
Imports System.ComponentModel
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Enum OleDbType
        [Date] = 7
    End Enum

    Public Class OleDbParameter
        Public Property ParameterName As String
        ''' <summary>
        ''' The type stored here is never read when the SQLite command is built, and AddWithValue
        ''' leaves it at its default instead of inferring it from the value; in System.Data.OleDb
        ''' the OleDbType decides how the value is sent.
        ''' </summary>
        Public Property OleDbType As OleDbType
        Public Property Value As Object

        Public Sub New(name As String, value As Object)
            ParameterName = name
            Me.Value = value
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Private ReadOnly items As New List(Of OleDbParameter)

        Public Function Add(name As String, type As OleDbType) As OleDbParameter
            Dim p As New OleDbParameter(name, Nothing)
            p.OleDbType = type
            items.Add(p)
            Return p
        End Function

        Public Function AddWithValue(name As String, value As Object) As OleDbParameter
            Dim p As New OleDbParameter(name, value)
            items.Add(p)
            Return p
        End Function

        Public Sub Clear()
            items.Clear()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As OleDbParameter
            Get
                Return items(index)
            End Get
        End Property
    End Class

    Public Class OleDbConnection
        Inherits Component

        Private cs As String = ""
        Private db As SqliteConnection

        Public Property ConnectionString As String
            Get
                Return cs
            End Get
            Set(value As String)
                If db IsNot Nothing Then
                    Throw New InvalidOperationException("Not allowed to change the 'ConnectionString' property. The connection's current state is open.")
                End If
                cs = If(value, "")
            End Set
        End Property

        Public ReadOnly Property State As ConnectionState
            Get
                Return If(db Is Nothing, ConnectionState.Closed, ConnectionState.Open)
            End Get
        End Property

        Public Sub Open()
            If db IsNot Nothing Then
                Throw New InvalidOperationException("The connection was not closed. The connection's current state is open.")
            End If
            Dim file As String = Nothing
            For Each part As String In cs.Split(";"c)
                Dim eq As Integer = part.IndexOf("="c)
                If eq > 0 AndAlso String.Equals(part.Substring(0, eq).Trim(), "Data Source", StringComparison.OrdinalIgnoreCase) Then
                    file = part.Substring(eq + 1).Trim().Trim(""""c, "'"c)
                End If
            Next
            If String.IsNullOrEmpty(file) Then
                Throw New InvalidOperationException("The connection string has no Data Source.")
            End If
            If IO.Path.DirectorySeparatorChar = "/"c Then file = file.Replace("\"c, "/"c)
            Dim c As New SqliteConnection("Data Source=" & file & ";Version=3")
            c.Open()
            db = c
        End Sub

        Public Sub Close()
            If db IsNot Nothing Then
                db.Close()
                db.Dispose()
                db = Nothing
            End If
        End Sub

        Friend ReadOnly Property Sqlite As SqliteConnection
            Get
                Return db
            End Get
        End Property

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public Class OleDbCommand
        Inherits Component

        Private ReadOnly params As New OleDbParameterCollection
        Public Property CommandText As String = ""
        Public Property Connection As OleDbConnection

        Public Sub New()
        End Sub

        Public Sub New(cmdText As String, connection As OleDbConnection)
            CommandText = cmdText
            Me.Connection = connection
        End Sub

        Public ReadOnly Property Parameters As OleDbParameterCollection
            Get
                Return params
            End Get
        End Property

        Public Function ExecuteNonQuery() As Integer
            Using c As SqliteCommand = ToSqlite("ExecuteNonQuery")
                Return c.ExecuteNonQuery()
            End Using
        End Function

        ' Builds the SQLite command: the Access dialect rewritten, ? markers named @p0, @p1, ...
        Friend Function ToSqlite(caller As String) As SqliteCommand
            ' A command with no Connection gets the closed-connection message here, whereas the
            ' real OleDbCommand says that the Connection property has not been initialized.
            If Connection Is Nothing OrElse Connection.State <> ConnectionState.Open Then
                Throw New InvalidOperationException(caller & " requires an open and available Connection. The connection's current state is closed.")
            End If
            Dim sql As String = Regex.Replace(If(CommandText, ""), "\bDELETE\s+\*\s*FROM\b", "DELETE FROM", RegexOptions.IgnoreCase)
            Dim sb As New StringBuilder()
            Dim marks As Integer = 0
            Dim i As Integer = 0
            While i < sql.Length
                Dim ch As Char = sql(i)
                If ch = "'"c OrElse ch = """"c OrElse ch = "["c OrElse ch = "#"c Then
                    Dim close As Char = If(ch = "["c, "]"c, ch)
                    Dim j As Integer = i + 1
                    While j < sql.Length
                        If sql(j) = close Then
                            If (ch = "'"c OrElse ch = """"c) AndAlso j + 1 < sql.Length AndAlso sql(j + 1) = close Then
                                j += 2
                                Continue While
                            End If
                            Exit While
                        End If
                        j += 1
                    End While
                    If j >= sql.Length Then j = sql.Length - 1
                    Dim whole As String = sql.Substring(i, j - i + 1)
                    Dim d As DateTime
                    Dim n As Double
                    If (ch = "'"c OrElse ch = "#"c) AndAlso whole.Length >= 2 AndAlso whole(whole.Length - 1) = close _
                        AndAlso ReadDate(whole.Substring(1, whole.Length - 2).Replace("''", "'"), d, ch = "#"c) Then
                        sb.Append("'").Append(d.ToString(SortableDate, CultureInfo.InvariantCulture)).Append("'")
                    ElseIf ch = "'"c AndAlso whole.Length >= 2 AndAlso ReadNumber(whole.Substring(1, whole.Length - 2), n) Then
                        sb.Append(n.ToString("R", CultureInfo.InvariantCulture))
                    ElseIf ch = "#"c Then
                        sb.Append(ch)
                        j = i
                    Else
                        sb.Append(whole)
                    End If
                    i = j + 1
                ElseIf (ch = "-"c OrElse ch = "/"c) AndAlso i + 1 < sql.Length AndAlso sql(i + 1) = If(ch = "-"c, "-"c, "*"c) Then
                    ' A comment (as in the schema file) is copied through untouched.
                    Dim j As Integer = If(ch = "-"c, sql.IndexOf(vbLf, i), sql.IndexOf("*/", i + 2))
                    j = If(j < 0, sql.Length, If(ch = "-"c, j, j + 2))
                    sb.Append(sql, i, j - i)
                    i = j
                ElseIf ch = "?"c Then
                    sb.Append("@p").Append(marks)
                    marks += 1
                    i += 1
                Else
                    sb.Append(ch)
                    i += 1
                End If
            End While
            ' Too few values raise InvalidOperationException here; against an Access file the real
            ' provider reports this same message as an OleDbException.
            If marks > params.Count Then
                Throw New InvalidOperationException("No value given for one or more required parameters.")
            End If
            Dim c As New SqliteCommand(sb.ToString(), Connection.Sqlite)
            For k As Integer = 0 To marks - 1
                c.Parameters.Add(New SqliteParameter("@p" & k, ToSqliteValue(params(k).Value)))
            Next
            Return c
        End Function

        Private Const SortableDate As String = "yyyy-MM-dd HH:mm:ss"

        Private Shared Function ToSqliteValue(v As Object) As Object
            Dim d As DateTime
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return DBNull.Value
            If TypeOf v Is DateTime Then Return CType(v, DateTime).ToString(SortableDate, CultureInfo.InvariantCulture)
            ' True reaches SQLite as 1, whereas an Access Yes/No field written through the real
            ' provider holds -1 for True.
            If TypeOf v Is Boolean Then Return If(CBool(v), 1, 0)
            If TypeOf v Is Decimal Then Return Convert.ToDouble(v)
            If TypeOf v Is String AndAlso ReadDate(CStr(v), d) Then Return d.ToString(SortableDate, CultureInfo.InvariantCulture)
            Return v
        End Function

        ' True when text is a date or date-time in the current culture's forms, in "dd-MMM-yy"
        ' or "dd-MMM-yyyy", or already in the sortable form; a #literal# may also be in Access's own
        ' US form (M/d/yyyy). Text without a date separator or a month name (numbers like "12" or
        ' "1.5", times, words) is never a date.
        Friend Shared Function ReadDate(text As String, ByRef d As DateTime, Optional accessLiteral As Boolean = False) As Boolean
            Dim s As String = If(text, "").Trim()
            If s.Length < 6 OrElse s.Length > 40 OrElse Not Regex.IsMatch(s, "\d") Then Return False
            Dim ci As CultureInfo = CultureInfo.CurrentCulture
            Dim dtf As DateTimeFormatInfo = ci.DateTimeFormat
            Dim marked As Boolean = s.Contains(dtf.DateSeparator) OrElse s.Contains("/") OrElse s.Contains("-")
            If Not marked Then
                For Each m As String In dtf.AbbreviatedMonthNames
                    If m <> "" AndAlso s.IndexOf(m, StringComparison.OrdinalIgnoreCase) >= 0 Then marked = True : Exit For
                Next
            End If
            If Not marked Then Return False
            Dim styles As DateTimeStyles = DateTimeStyles.AllowWhiteSpaces
            If DateTime.TryParseExact(s, DatePatterns(ci), ci, styles, d) Then Return True
            If DateTime.TryParseExact(s, FixedPatterns, CultureInfo.InvariantCulture, styles, d) Then Return True
            Return accessLiteral AndAlso DateTime.TryParseExact(s, AccessPatterns, CultureInfo.InvariantCulture, styles, d)
        End Function

        ' True when a quoted literal is a number in the current culture's grouped or decimal-comma form
        ' ("1,300.00" from FormatNumber), which Access reads as a number and SQLite would not.
        Private Shared Function ReadNumber(text As String, ByRef n As Double) As Boolean
            Dim nf As NumberFormatInfo = CultureInfo.CurrentCulture.NumberFormat
            Dim g As String = Regex.Escape(nf.NumberGroupSeparator), dp As String = Regex.Escape(nf.NumberDecimalSeparator)
            Dim form As String = "^-?\d{1,3}(" & g & "\d{3})+(" & dp & "\d+)?$"
            If nf.NumberDecimalSeparator <> "." Then form = form & "|^-?\d+" & dp & "\d+$"
            Return Regex.IsMatch(text, form) AndAlso Double.TryParse(text, NumberStyles.Number, CultureInfo.CurrentCulture, n)
        End Function

        Private Shared ReadOnly FixedPatterns As String() = {"dd-MMM-yy", "dd-MMM-yyyy", "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd"}
        Private Shared ReadOnly AccessPatterns As String() = {"M/d/yyyy", "M/d/yyyy H:mm:ss", "M/d/yyyy h:mm:ss tt", "M/d/yyyy H:mm", "M/d/yyyy h:mm tt"}
        Private Shared patternCulture As CultureInfo
        Private Shared patterns As String()

        Private Shared Function DatePatterns(ci As CultureInfo) As String()
            If patterns Is Nothing OrElse Not ci.Equals(patternCulture) Then
                Dim list As New List(Of String)
                For Each f As Char In "dDfFgGsu"
                    list.AddRange(ci.DateTimeFormat.GetAllDateTimePatterns(f))
                Next
                list.Add("dd-MMM-yy")
                list.Add("dd-MMM-yyyy")
                patterns = list.ToArray()
                patternCulture = ci
            End If
            Return patterns
        End Function
    End Class

    Public Class OleDbDataAdapter
        Inherits Component

        Public Property SelectCommand As OleDbCommand
        ''' <summary>
        ''' The insert, update and delete commands are only held: this adapter has no Update method
        ''' to run them, unlike OleDbDataAdapter.
        ''' </summary>
        Public Property InsertCommand As OleDbCommand
        Public Property UpdateCommand As OleDbCommand
        Public Property DeleteCommand As OleDbCommand

        Public Function Fill(dataSet As DataSet) As Integer
            Return Fill(dataSet, "Table")
        End Function

        ' Opens a closed connection for the fill and closes it again; an open one stays open.
        Public Function Fill(dataSet As DataSet, srcTable As String) As Integer
            ' With no SelectCommand this line throws NullReferenceException, where the real
            ' adapter's Fill throws InvalidOperationException.
            Dim conn As OleDbConnection = SelectCommand.Connection
            Dim wasClosed As Boolean = conn.State <> ConnectionState.Open
            If wasClosed Then conn.Open()
            Try
                Using c As SqliteCommand = SelectCommand.ToSqlite("Fill"), da As New SqliteDataAdapter(c)
                    Return da.Fill(dataSet, srcTable)
                End Using
            Finally
                If wasClosed Then conn.Close()
            End Try
        End Function
    End Class

End Namespace
