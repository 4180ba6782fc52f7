' Loads add-on descriptions from XML files in an add-on folder under the application directory.
' AddOnPrograms collects the *.xml file paths once, when it is constructed. Its indexer
' deserializes a fresh Addon from the chosen file on every access. The shared Addon.items list is
' built when the Addon type is first used. An Addon can also write itself back with SaveAs and
' resolve its url against a search path.
Imports System.Xml
Imports System.Xml.Schema
Imports System.Xml.Serialization
Imports System.IO

<Serializable()> Public Class Addon
    Public name As String
    Public progid As String
    Public url As String

    ''' <summary>
    ''' XmlIgnore keeps the shared list out of each serialized file.
    ''' </summary>
    <XmlIgnore()> Public Shared items As New AddOnPrograms

    ''' <summary>
    ''' XmlSerializer needs this parameterless constructor to deserialize.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' A missing file leaves all three fields Nothing. Otherwise each field is copied from the
    ''' deserialized object with surrounding spaces trimmed.
    ''' </summary>
    Public Sub New(ByVal filename As String)
        Dim a As Addon
        a = New Addon
        If File.Exists(filename) Then
            Using reader As New StreamReader(filename)
                Dim s As New XmlSerializer(GetType(Addon))
                a = CType(s.Deserialize(reader), Addon)
                Me.name = Trim(a.name)
                Me.progid = Trim(a.progid)
                Me.url = Trim(a.url)
            End Using
        End If
    End Sub

    Public Sub SaveAs(ByVal filename As String)
        Using writer As New StreamWriter(filename)
            Dim s As New XmlSerializer(GetType(Addon))
            s.Serialize(writer, Me)
        End Using

    End Sub

    Public Function ValidUrl(ByVal searchPath As String) As String
        Dim validString As String = ""
        If url.IndexOf("http://") >= 0 _
        Or url.IndexOf("https://") >= 0 _
        Or url.IndexOf("res://") >= 0 _
        Or File.Exists(url) Then
            validString = url
        Else
            validString = String.Format("{0}/{1}", searchPath, url)
        End If
        Return validString
    End Function
End Class
Public Class AddOnPrograms
    Private programs() As String

    Public Sub New()
        Dim addOnPath As String = My.Application.Info.DirectoryPath & "/" & My.Settings.AddOnDirectory
        ' A missing add-on folder gives no programs (Count 0) instead of failing the type's initializer.
        programs = If(Directory.Exists(addOnPath), Directory.GetFiles(addOnPath, "*.xml"), New String() {})
        If IsNothing(programs) Or programs.Length = 0 Then
            My.Application.Log.WriteEntry("AOP: AON: 0", _
            System.Diagnostics.TraceEventType.Information)
        End If
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return programs.Length
        End Get
    End Property
    ''' <summary>
    ''' An out-of-range index gives Nothing. A valid index rereads its file into a new Addon on
    ''' every access.
    ''' </summary>
    Default Public ReadOnly Property item(ByVal index As Integer) As Addon
        Get
            Dim a As Addon = Nothing
            If index >= 0 AndAlso index < programs.Length Then
                a = New Addon(programs(index))
            End If
            Return a
        End Get
    End Property
End Class
