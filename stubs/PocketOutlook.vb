' Stand-in for Microsoft.WindowsMobile.PocketOutlook (the device's contact store): contacts are
' kept in a file in the program's folder.
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports System.Text
Imports System.Text.RegularExpressions

Namespace Microsoft.WindowsMobile.PocketOutlook

    ''' <summary>The way into the contact store.</summary>
    Public Class OutlookSession
        Implements IDisposable

        Private Shared _storePath As String

        ''' <summary>The store file: contacts.txt in the program's folder unless set.</summary>
        Public Shared Property StorePath() As String
            Get
                If String.IsNullOrEmpty(_storePath) Then
                    Dim entry As Assembly = Assembly.GetEntryAssembly()
                    Dim folder As String = If(entry Is Nothing, AppDomain.CurrentDomain.BaseDirectory, Path.GetDirectoryName(entry.Location))
                    Return Path.Combine(folder, "contacts.txt")
                End If
                Return _storePath
            End Get
            Set(ByVal value As String)
                _storePath = value
            End Set
        End Property

        Public ReadOnly Property Contacts() As New ContactFolder()

        ''' <summary>The store file is open only while it is read or written, so nothing is held.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>The contacts folder; each read of Items loads the store afresh.</summary>
    Public Class ContactFolder
        Public ReadOnly Property Items() As ContactCollection
            Get
                Return New ContactCollection(ContactStore.Load())
            End Get
        End Property
    End Class

    ''' <summary>Contacts ordered by FileAs; Add saves to the store.</summary>
    Public Class ContactCollection
        Inherits Collection(Of Contact)

        Friend Sub New(ByVal list As IEnumerable(Of Contact))
            MyBase.New(list.OrderBy(Function(c) If(c.FileAs, ""), StringComparer.OrdinalIgnoreCase).ToList())
        End Sub

        ''' <summary>The contacts matching a query such as ([FirstName] &gt;= "ann" AND [FirstName] &lt; "ano") OR (...).</summary>
        Public Function Restrict(ByVal query As String) As ContactCollection
            Dim test As Func(Of Contact, Boolean) = New RestrictionParser(query).Parse()
            Return New ContactCollection(Me.Where(test))
        End Function

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Contact)
            If item Is Nothing Then Throw New ArgumentNullException("item")
            ContactStore.Save(item)
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    ''' <summary>One contact.</summary>
    Public Class Contact
        ''' <summary>
        ''' Only name and telephone fields exist here, all plain strings that start empty. The
        ''' Pocket Outlook Contact also carries other fields, such as e-mail addresses, and has
        ''' methods such as Update and Delete that write changes back to the device's contact store.
        ''' </summary>
        Public Property FileAs() As String = ""
        Public Property FirstName() As String = ""
        Public Property LastName() As String = ""
        Public Property MobileTelephoneNumber() As String = ""
        Public Property BusinessTelephoneNumber() As String = ""
        Public Property HomeTelephoneNumber() As String = ""
        Public Property Business2TelephoneNumber() As String = ""
        Public Property Home2TelephoneNumber() As String = ""
        Public Property CompanyTelephoneNumber() As String = ""
        Public Property PagerNumber() As String = ""
        Public Property CarTelephoneNumber() As String = ""
        Public Property AssistantTelephoneNumber() As String = ""
        Public Property RadioTelephoneNumber() As String = ""

        Public Overrides Function ToString() As String
            Return FileAs
        End Function
    End Class

    ''' <summary>Reads and writes the store file: one contact a line, fields tab-separated.</summary>
    Friend NotInheritable Class ContactStore
        Private Shared ReadOnly Fields() As String = {"FileAs", "FirstName", "LastName", "MobileTelephoneNumber",
            "BusinessTelephoneNumber", "HomeTelephoneNumber", "Business2TelephoneNumber", "Home2TelephoneNumber",
            "CompanyTelephoneNumber", "PagerNumber", "CarTelephoneNumber", "AssistantTelephoneNumber", "RadioTelephoneNumber"}
        Private Shared ReadOnly Utf8 As New UTF8Encoding(False)

        Private Shared Function ReadLines() As List(Of String)
            If Not File.Exists(OutlookSession.StorePath) Then Return New List(Of String)
            Return File.ReadAllLines(OutlookSession.StorePath, Utf8).ToList()
        End Function

        Friend Shared Function Load() As List(Of Contact)
            Dim result As New List(Of Contact)
            Dim lines As List(Of String) = ReadLines()
            For n As Integer = 0 To lines.Count - 1
                If lines(n).Trim() = "" Then Continue For
                Dim values() As String = lines(n).Split(ControlChars.Tab)
                Dim c As New Contact
                For f As Integer = 0 To Math.Min(values.Length, Fields.Length) - 1
                    GetType(Contact).GetProperty(Fields(f)).SetValue(c, values(f), Nothing)
                Next
                result.Add(c)
            Next
            Return result
        End Function

        Friend Shared Sub Save(ByVal c As Contact)
            If String.IsNullOrEmpty(c.FileAs) Then c.FileAs = ((c.FirstName & "") & " " & (c.LastName & "")).Trim()
            Dim values As New List(Of String)
            For Each f As String In Fields
                Dim value As String = CStr(GetType(Contact).GetProperty(f).GetValue(c, Nothing)) & ""
                values.Add(value.Replace(vbCrLf, " ").Replace(vbCr, " ").Replace(vbLf, " ").Replace(vbTab, " "))
            Next
            File.AppendAllText(OutlookSession.StorePath, String.Join(vbTab, values) & vbLf, Utf8)
        End Sub
    End Class

    ''' <summary>
    ''' Turns a restriction such as ([FirstName] &gt;= "ann" AND [FirstName] &lt; "ano") OR (...) into a test.
    ''' Clauses are [Property] op "value"; AND binds tighter than OR; strings compare ordinal, ignoring case.
    ''' </summary>
    Friend Class RestrictionParser
        Private Shared ReadOnly TokenPattern As New Regex("\G\s*(\(|\)|\[[^\]]+\]|""(?:[^""]|"""")*""|>=|<=|<>|=|<|>|AND\b|OR\b)", RegexOptions.IgnoreCase)
        Private ReadOnly _tokens As New List(Of String)
        Private _pos As Integer

        Public Sub New(ByVal query As String)
            If query Is Nothing Then Throw New ArgumentException("The restriction is empty.")
            Dim at As Integer = 0
            Do
                Dim m As Match = TokenPattern.Match(query, at)
                If Not m.Success Then Exit Do
                _tokens.Add(m.Groups(1).Value)
                at += m.Length
            Loop
            If query.Substring(at).Trim() <> "" Then Throw New ArgumentException("Cannot parse the restriction at: " & query.Substring(at))
        End Sub

        Public Function Parse() As Func(Of Contact, Boolean)
            Dim result As Func(Of Contact, Boolean) = ParseOr()
            If _pos < _tokens.Count Then Throw New ArgumentException("Unexpected '" & _tokens(_pos) & "' in the restriction.")
            Return result
        End Function

        Private Function Peek() As String
            Return If(_pos < _tokens.Count, _tokens(_pos), "")
        End Function

        Private Function NextToken() As String
            If _pos >= _tokens.Count Then Throw New ArgumentException("The restriction ends too soon.")
            _pos += 1
            Return _tokens(_pos - 1)
        End Function

        Private Function ParseOr() As Func(Of Contact, Boolean)
            Dim left As Func(Of Contact, Boolean) = ParseAnd()
            While Peek().ToUpperInvariant() = "OR"
                _pos += 1
                Dim a As Func(Of Contact, Boolean) = left, b As Func(Of Contact, Boolean) = ParseAnd()
                left = Function(c) a(c) OrElse b(c)
            End While
            Return left
        End Function

        Private Function ParseAnd() As Func(Of Contact, Boolean)
            Dim left As Func(Of Contact, Boolean) = ParseClause()
            While Peek().ToUpperInvariant() = "AND"
                _pos += 1
                Dim a As Func(Of Contact, Boolean) = left, b As Func(Of Contact, Boolean) = ParseClause()
                left = Function(c) a(c) AndAlso b(c)
            End While
            Return left
        End Function

        Private Function ParseClause() As Func(Of Contact, Boolean)
            Dim token As String = NextToken()
            If token = "(" Then
                Dim inner As Func(Of Contact, Boolean) = ParseOr()
                If NextToken() <> ")" Then Throw New ArgumentException("Missing ')' in the restriction.")
                Return inner
            End If
            If Not token.StartsWith("[") Then Throw New ArgumentException("Expected [Property] in the restriction, found '" & token & "'.")
            Dim prop As PropertyInfo = GetType(Contact).GetProperty(token.Substring(1, token.Length - 2).Trim(),
                BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
            If prop Is Nothing Then Throw New ArgumentException("Unknown property " & token & " in the restriction.")
            Dim op As String = NextToken()
            If Array.IndexOf(New String() {"=", "<>", "<", "<=", ">", ">="}, op) < 0 Then Throw New ArgumentException("Expected a comparison after " & token & ".")
            Dim literal As String = NextToken()
            If Not literal.StartsWith("""") Then Throw New ArgumentException("Expected a quoted value after " & token & " " & op & ".")
            Dim value As String = literal.Substring(1, literal.Length - 2).Replace("""""", """")
            Return Function(c)
                       Dim n As Integer = String.Compare(CStr(prop.GetValue(c, Nothing)) & "", value, StringComparison.OrdinalIgnoreCase)
                       Select Case op
                           Case "=" : Return n = 0
                           Case "<>" : Return n <> 0
                           Case "<" : Return n < 0
                           Case "<=" : Return n <= 0
                           Case ">" : Return n > 0
                           Case Else : Return n >= 0
                       End Select
                   End Function
        End Function
    End Class

End Namespace
