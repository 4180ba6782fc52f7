' Writes tab-separated log lines to one file through a FileLogTraceListener, filtered by a shared
' TraceSwitch whose level comes from the LogLevel setting. The first use of any shared member runs
' the type initializer, which builds the single Log instance. Its constructor creates the Logs
' folder, configures and registers the listener, and writes the header row. WriteLog dispatches on
' a TraceLevel to one of four writers, and each writer drops the message unless the switch admits
' it.
Imports System.Diagnostics
Imports System.Xml.XPath
Imports System.ComponentModel
Imports Microsoft.VisualBasic.Logging

Class Log
    ''' <summary>
    ''' Initializing this field runs the constructor, which is the only place listener and logLevel
    ''' are assigned, so every shared method depends on it having run first.
    ''' </summary>
    Private Shared inst As New Log
    Private Shared listener As FileLogTraceListener
    Private Shared logLevel As TraceSwitch

    ' Arguments {dateTime}  {Module}    {id}    {message}
    Private Const formatStr As String = "{0}" + ControlChars.Tab + "{1}" + ControlChars.Tab + "{2}" + ControlChars.Tab + "{3}"

    Public Sub New()
        ' CompanyName and ProductName come from the assembly information, giving
        ' LocalApplicationData\CompanyName\ProductName with a Logs subfolder below it.
        Dim LogPath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) + "\" + My.Application.Info.CompanyName + "\" + My.Application.Info.ProductName

        ' Mono's listener does not create a missing folder, so the Logs folder is made here.
        System.IO.Directory.CreateDirectory(LogPath & "/Logs")
        ' Levels compare as Off=0, Error=1, Warning=2, Info=3, Verbose=4, and the writers'
        ' threshold checks rely on that order.
        logLevel = New TraceSwitch(My.Application.Info.ProductName, "Entire Application")
        logLevel.Level = My.Settings.LogLevel
        ' Append is False, so the existing log file is overwritten rather than extended. When the
        ' file reaches MaxLogFileSize bytes or the disk is full, messages are dropped instead of
        ' raising an error.
        ' Location is set to Custom before CustomLocation, which Mono's listener does not do itself.
        listener = New FileLogTraceListener With {
            .Name = My.Application.Info.ProductName,
            .Location = LogFileLocation.Custom,
            .CustomLocation = (LogPath & "/Logs"),
            .AutoFlush = True,
            .BaseFileName = My.Application.Info.ProductName,
            .Append = False,
            .DiskSpaceExhaustedBehavior = DiskSpaceExhaustedOption.DiscardMessages,
            .TraceOutputOptions = TraceOptions.ThreadId Or TraceOptions.DateTime,
            .MaxFileSize = My.Settings.MaxLogFileSize
        }
        Trace.Listeners.Add(listener)
        ' Written straight to the listener, so the header appears at every switch level. Category
        ' fills the Module column, matching the argument order of formatStr.
        listener.WriteLine("Time" + ControlChars.Tab + "Module" + ControlChars.Tab + "Id" + ControlChars.Tab + "Message")
    End Sub
    ' Error, Warning, Info, Verbose
    Public Shared Sub WriteLog(ByVal id As String, ByVal msg As String, ByVal category As String, ByVal [switch] As System.Diagnostics.TraceLevel)
        ' Off falls to Case Else and writes nothing, as does any value outside the four levels.
        Select Case [switch]
            Case TraceLevel.Error
                WriteError(id, msg, category)
            Case TraceLevel.Info
                WriteInfo(id, msg, category)
            Case TraceLevel.Verbose
                WriteVerbose(id, msg, category)
            Case TraceLevel.Warning
                WriteWarning(id, msg, category)
            Case Else
        End Select
    End Sub
    Public Shared Property LoggingLevel() As TraceLevel
        Get
            Return logLevel.Level
        End Get
        Set(ByVal value As TraceLevel)
            ' The notice goes out at the old level before the switch changes. Passing level L to
            ' the writer for L always passes its check, so the notice is written unless the old
            ' level was Off.
            If value <> logLevel.Level Then
                Dim msg As String = "Switching log level to " + System.Enum.GetName(GetType(TraceLevel), value)
                Log.WriteLog("LOG", msg, "LOG", logLevel.Level)
            End If
            logLevel.Level = value
        End Set
    End Property
    Public Shared Sub WriteInfo(ByVal id As String, ByVal msg As String, ByVal category As String)
        ' Info needs the Info or Verbose level. For example, Warning (2) is below Info (3) and
        ' returns early.
        If logLevel.Level = TraceLevel.Off OrElse logLevel.Level < System.Diagnostics.TraceLevel.Info Then
            Return
        End If
        Dim temp As New ArrayList()
        With temp
            .Add(Format(DateTime.Now, "dd/MM/yyyy H:mm:sszz"))
            .Add(category)
            .Add(id)
            .Add(msg)
        End With
        listener.WriteLine(String.Format(formatStr, temp.ToArray()))
    End Sub


    ' error
    Public Shared Sub WriteError(ByVal id As String, ByVal msg As String, ByVal category As String)
        ' Error is the lowest level that writes, so only Off suppresses errors.
        If logLevel.Level = TraceLevel.Off OrElse logLevel.Level < System.Diagnostics.TraceLevel.Error Then
            Return
        End If
        Dim temp As New ArrayList()
        With temp
            .Add(Format(DateTime.Now, "dd/MM/yyyy H:mm:sszz"))
            .Add(category)
            .Add(id)
            .Add(msg)
        End With

        listener.WriteLine(String.Format(formatStr, temp.ToArray()))
    End Sub

    ' warning
    Public Shared Sub WriteWarning(ByVal id As String, ByVal msg As String, ByVal category As String)
        If logLevel.Level = TraceLevel.Off OrElse logLevel.Level < System.Diagnostics.TraceLevel.Warning Then
            Return
        End If
        Dim temp As New ArrayList()
        With temp
            .Add(Format(DateTime.Now, "dd/MM/yyyy H:mm:sszz"))
            .Add(category)
            .Add(id)
            .Add(msg)
        End With
        listener.WriteLine(String.Format(formatStr, temp.ToArray()))
    End Sub
    Public Shared Sub WriteVerbose(ByVal id As String, ByVal msg As String, ByVal category As String)
        ' Only the top level, Verbose, lets these messages through.
        If logLevel.Level = TraceLevel.Off OrElse logLevel.Level < System.Diagnostics.TraceLevel.Verbose Then
            Return
        End If
        Dim temp As New ArrayList()
        With temp
            .Add(Format(DateTime.Now, "dd/MM/yyyy H:mm:sszz"))
            .Add(category)
            .Add(id)
            .Add(msg)
        End With
        listener.WriteLine(String.Format(formatStr, temp.ToArray()))
    End Sub

End Class
