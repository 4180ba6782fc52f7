' Stand-in for Outlook's Search and Results (Interop.Outlook): AdvancedSearch's DASL filter
' ("<schema url>" like '%v%' or ="v", joined by AND (binding tighter) and OR, parentheses grouping, '' inside values)
' evaluated over the scope folders on a worker thread.
Imports System.Text.RegularExpressions
Imports System.Threading

Namespace Interop.Outlook
    Public Class Search
        Private ReadOnly myFolders As New List(Of MAPIFolder)
        Private ReadOnly myTest As Func(Of OutlookItem, Boolean)
        Private ReadOnly mySubFolders As Boolean
        Private myStopped, myDone As Boolean

        Friend Sub New(ByVal scope As String, ByVal filter As String, ByVal subFolders As Boolean, ByVal tag As String)
            mySubFolders = subFolders
            Me.Tag = tag
            Results = New Results
            For Each m As Match In Regex.Matches(scope, "'((?:[^']|'')*)'|([^,']+)")
                Dim path As String = If(m.Groups(1).Success, m.Groups(1).Value.Replace("''", "'"), m.Groups(2).Value).Trim
                If path.Length > 0 Then myFolders.Add(FindPath(path))
            Next
            myTest = New FilterParser(filter).Parse()
        End Sub

        Public ReadOnly Property Tag() As String
        Public ReadOnly Property Results() As Results

        ''' <summary>Stops an unfinished search and raises AdvancedSearchStopped.</summary>
        Public Sub [Stop]()
            SyncLock Me
                If myDone Or myStopped Then Return
                myStopped = True
            End SyncLock
            _Application.RaiseSearchDone(Me, True)
        End Sub

        ' "\Store\Folder\Sub" from a store's root, or a folder path under the default store.
        Private Shared Function FindPath(ByVal path As String) As MAPIFolder
            Dim parts() As String = path.Trim("\"c).Split("\"c)
            Dim f As MAPIFolder = MailboxFile.Roots.Find(Function(r) String.Equals(r.Name, parts(0), StringComparison.OrdinalIgnoreCase))
            Dim start As Integer = 1
            If f Is Nothing Then f = MailboxFile.DefaultFolder(OlDefaultFolders.olFolderInbox).Root : start = 0
            For i As Integer = start To parts.Length - 1
                Dim name As String = parts(i)
                f = f.FolderList.Find(Function(x) String.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase))
                If f Is Nothing Then Throw New Runtime.InteropServices.COMException("The search scope folder " & path & " is not in the mailbox.")
            Next
            Return f
        End Function

        Friend Sub Start()
            Dim t As New Thread(AddressOf Run)
            t.IsBackground = True
            t.Start()
        End Sub

        Private Sub Run()
            Dim folders As New List(Of MAPIFolder)
            SyncLock MailboxFile.Lock
                For Each f As MAPIFolder In myFolders
                    If mySubFolders Then folders.AddRange(MailboxFile.AllFolders(f)) Else folders.Add(f)
                Next
            End SyncLock
            For Each f As MAPIFolder In folders.Distinct
                Dim items() As OutlookItem
                SyncLock MailboxFile.Lock
                    items = f.ItemList.ToArray
                End SyncLock
                For Each i As OutlookItem In items
                    If myStopped Then Return
                    If myTest(i) Then Results.Add(i)
                Next
            Next
            SyncLock Me
                If myStopped Then Return
                myDone = True
            End SyncLock
            _Application.RaiseSearchDone(Me, False)
        End Sub

        ''' <summary>The value of a DASL property name on an item (Nothing when it has none).</summary>
        Friend Shared Function ValueOf(ByVal item As OutlookItem, ByVal url As String) As Object
            Dim m As Match = Regex.Match(url, "^urn:schemas:httpmail:(\w+)$", RegexOptions.IgnoreCase)
            If m.Success Then
                Dim map() As String = {"sendername=SenderName", "fromname=SenderName", "senderemail=SenderEmailAddress", "fromemail=SenderEmailAddress", _
                    "displayto=To", "to=To", "displaycc=CC", "cc=CC", "displaybcc=BCC", "subject=Subject", "textdescription=Body", "datereceived=ReceivedTime", "date=SentOn"}
                Dim name As String = map.FirstOrDefault(Function(s) s.StartsWith(m.Groups(1).Value.ToLowerInvariant & "="))
                If name Is Nothing Then Return Nothing
                Dim pi As Reflection.PropertyInfo = item.GetType.GetProperty(name.Substring(name.IndexOf("="c) + 1))
                Return If(pi Is Nothing, Nothing, pi.GetValue(item, Nothing))
            End If
            m = Regex.Match(url, "^http://schemas\.microsoft\.com/mapi/proptag/0x([0-9a-f]{8})$", RegexOptions.IgnoreCase)
            If m.Success Then Return item.GetProperty(Integer.Parse(m.Groups(1).Value, Globalization.NumberStyles.HexNumber))
            m = Regex.Match(url, "^http://schemas\.microsoft\.com/mapi/id/[^/]+/([0-9a-f]{4,8})$", RegexOptions.IgnoreCase)
            If m.Success Then Return item.GetProperty(Integer.Parse(m.Groups(1).Value.PadRight(8, "0"c), Globalization.NumberStyles.HexNumber))
            m = Regex.Match(url, "^http://schemas\.microsoft\.com/mapi/string/([^/]+)/(.+)$", RegexOptions.IgnoreCase)
            If m.Success Then
                Dim u As UserProperty = item.UserProperties.Find(m.Groups(2).Value)
                If u IsNot Nothing Then Return u.Value
                Return item.GetProperty(MailboxFile.GetIDFromName(m.Groups(1).Value, m.Groups(2).Value))
            End If
            Throw New Runtime.InteropServices.COMException("The property " & url & " is unknown to the Outlook stand-in.")
        End Function

        ' A parser making a test per item: OR of ANDs of comparisons or parenthesized ORs.
        Private Class FilterParser
            Private ReadOnly myTokens As New List(Of String)
            Private myPos As Integer
            Public Sub New(ByVal filter As String)
                For Each m As Match In Regex.Matches(filter, """[^""]*""|'(?:[^']|'')*'|[=()]|[^\s=""'()]+")
                    myTokens.Add(m.Value)
                Next
            End Sub
            Public Function Parse() As Func(Of OutlookItem, Boolean)
                Dim f As Func(Of OutlookItem, Boolean) = ParseOr()
                If myPos < myTokens.Count Then Fail()
                Return f
            End Function
            Private Function Peek() As String
                Return If(myPos < myTokens.Count, myTokens(myPos), "")
            End Function
            Private Function [Next]() As String
                Dim t As String = Peek()
                If myPos >= myTokens.Count Then Fail()
                myPos += 1
                Return t
            End Function
            Private Sub Fail()
                Throw New Runtime.InteropServices.COMException("The filter is not valid at """ & Peek() & """.")
            End Sub
            Private Function ParseOr() As Func(Of OutlookItem, Boolean)
                Dim a As Func(Of OutlookItem, Boolean) = ParseAnd()
                While Peek().Equals("OR", StringComparison.OrdinalIgnoreCase)
                    myPos += 1
                    Dim l As Func(Of OutlookItem, Boolean) = a, r As Func(Of OutlookItem, Boolean) = ParseAnd()
                    a = Function(i) l(i) OrElse r(i)
                End While
                Return a
            End Function
            Private Function ParseAnd() As Func(Of OutlookItem, Boolean)
                Dim a As Func(Of OutlookItem, Boolean) = ParseComparison()
                While Peek().Equals("AND", StringComparison.OrdinalIgnoreCase)
                    myPos += 1
                    Dim l As Func(Of OutlookItem, Boolean) = a, r As Func(Of OutlookItem, Boolean) = ParseComparison()
                    a = Function(i) l(i) AndAlso r(i)
                End While
                Return a
            End Function
            Private Function ParseComparison() As Func(Of OutlookItem, Boolean)
                Dim t As String = [Next]()
                If t = "(" Then
                    Dim inner As Func(Of OutlookItem, Boolean) = ParseOr()
                    If Peek() <> ")" Then Fail()
                    myPos += 1
                    Return inner
                End If
                If Not t.StartsWith("""") Then Fail()
                Dim url As String = t.Trim(""""c)
                Dim op As String = [Next]().ToLowerInvariant
                Dim lit As String = [Next]()
                If Not lit.StartsWith("'") Then Fail()
                lit = lit.Substring(1, lit.Length - 2).Replace("''", "'")
                ' Only the like and = operators are understood here. Outlook's DASL also takes
                ' others, such as <>, <, > and NOT, and in this stub those end in Fail with a
                ' COMException.
                Select Case op
                    Case "like"
                        Dim rx As New Regex("^" & Regex.Escape(lit).Replace("%", ".*").Replace("_", ".") & "$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                        Return Function(i) rx.IsMatch(Text(ValueOf(i, url)))
                    Case "=" : Return Function(i) String.Equals(Text(ValueOf(i, url)), lit, StringComparison.OrdinalIgnoreCase)
                End Select
                Fail()
                Return Nothing
            End Function
            Private Shared Function Text(ByVal v As Object) As String
                Return If(v Is Nothing, "", MailboxFile.ToText(v))
            End Function
        End Class
    End Class

    ''' <summary>Search results: 1-based Item, Sort, GetFirst/GetNext.</summary>
    Public Class Results
        Private ReadOnly myList As New List(Of OutlookItem)
        Private myPosition As Integer
        Friend Sub Add(ByVal i As OutlookItem)
            SyncLock myList
                myList.Add(i)
            End SyncLock
        End Sub
        ' Outlook's Results is live: an item deleted from the store leaves it (its ItemRemove).
        Private Function Live() As List(Of OutlookItem)
            myList.RemoveAll(Function(i) i.Folder Is Nothing)
            Return myList
        End Function
        Public ReadOnly Property Count() As Integer
            Get
                SyncLock myList
                    Return Live.Count
                End SyncLock
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal index As Object) As Object
            Get
                SyncLock myList
                    ' An index outside 1 to Count throws the List's ArgumentOutOfRangeException
                    ' here, where Outlook raises a COMException. A text index is not matched
                    ' against the items' default property as Outlook does: CInt either converts it
                    ' to a number or throws.
                    Return Live(CInt(index) - 1)
                End SyncLock
            End Get
        End Property
        ''' <summary>Sorts by a property ("[CreationTime]"); Descending True puts the largest first.</summary>
        Public Sub Sort(ByVal [property] As String, Optional ByVal descending As Object = False)
            Dim name As String = [property].Trim("["c, "]"c)
            SyncLock myList
                Dim sorted As List(Of OutlookItem) = myList.OrderBy(Function(i) KeyOf(i, name)).ToList
                If CBool(descending) Then sorted.Reverse()
                myList.Clear()
                myList.AddRange(sorted)
            End SyncLock
        End Sub
        Private Shared Function KeyOf(ByVal i As OutlookItem, ByVal name As String) As IComparable
            Dim pi As Reflection.PropertyInfo = i.GetType.GetProperty(name)
            Dim v As Object = If(pi Is Nothing, Nothing, pi.GetValue(i, Nothing))
            Return TryCast(v, IComparable)
        End Function
        Public Function GetFirst() As Object
            myPosition = 0
            Return GetNext()
        End Function
        Public Function GetNext() As Object
            SyncLock myList
                If myPosition >= Live.Count Then Return Nothing
                myPosition += 1
                Return myList(myPosition - 1)
            End SyncLock
        End Function
    End Class
End Namespace
