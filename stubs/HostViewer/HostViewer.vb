' Stand-in for the host PCB CAM viewer that loads the EZPCBQuote plug-in; the viewer itself is not
' available here. It does the host's part and no more: it creates EZPCBQuote, docks it in a window,
' calls Initialize once the control has loaded, and answers every DoDFM request synchronously with
' DFMDone("Yes", request, reply). The reply is the text of <replies>\<command>.<first argument>.txt or
' else <replies>\<command>.txt, where the command is the request's text before its first comma and
' the first argument the text up to the next comma; a missing file is an empty reply. Requests that name
' a file the host must write (SaveBinFile, ExportGeometryFile, CreateBitmapFile) get a copy of
' <replies>\files\<command><extension>, or an empty file or a blank bitmap. DFMCancel closes the
' window. Each request and the first line of its reply are printed to standard output.
'
' Usage: HostViewer [--replies DIR] [file.ezq | file.xml]
Module HostViewer

    <STAThread()>
    Sub Main(ByVal astrArguments As String())
        Dim strFileName As String = ""
        Dim strRepliesDirectory As String = Path.Combine(Application.StartupPath, "replies")
        Dim intIndex As Integer = 0
        While intIndex < astrArguments.Length
            If astrArguments(intIndex) = "--replies" AndAlso intIndex + 1 < astrArguments.Length Then
                intIndex += 1
                strRepliesDirectory = Path.GetFullPath(astrArguments(intIndex))
            ElseIf strFileName = "" AndAlso Not astrArguments(intIndex).StartsWith("--") Then
                strFileName = astrArguments(intIndex)
            End If
            intIndex += 1
        End While

        Application.EnableVisualStyles()
        Application.Run(New HostWindow(strRepliesDirectory, strFileName))
    End Sub

End Module

''' <summary>The host's window: the plug-in docked in it, every request answered from the replies folder.</summary>
Public Class HostWindow
    Inherits Form

    Public ReadOnly EZPCBQuote As TeldeVan.Forms.EZPCBQuote
    ''' <summary>The folder of reply files; it may be changed between requests.</summary>
    Public RepliesDirectory As String
    ''' <summary>Every request received, in order.</summary>
    Public ReadOnly Requests As New List(Of String)

    Public Sub New(ByVal strRepliesDirectory As String, ByVal strFileName As String)
        RepliesDirectory = strRepliesDirectory
        Text = "Host Viewer"
        Size = New Size(1100, 800)
        EZPCBQuote = New TeldeVan.Forms.EZPCBQuote With {.Dock = DockStyle.Fill}
        AddHandler EZPCBQuote.DoDFM_Event, AddressOf DoDFM_EventRaised
        Controls.Add(EZPCBQuote)
        ' The control's Load has run by the time the window is shown.
        AddHandler Shown, Sub() EZPCBQuote.Initialize(strFileName)
        AddHandler FormClosing, Sub(sender As Object, e As FormClosingEventArgs) e.Cancel = Not EZPCBQuote.Close()
    End Sub

    Private Sub DoDFM_EventRaised(ByVal sender As Object, ByVal e As TeldeVan.Forms.EZPCBQuote.DoDFMEventArgs)
        Dim astrFields As String() = e.DFMRule.Split(","c)
        Dim strCommand As String = astrFields(0).Trim
        Console.WriteLine("> " & e.DFMRule)
        Requests.Add(e.DFMRule)

        WriteRequestedFile(strCommand, astrFields)
        Dim strReply As String = ""
        ' A request whose first argument needs its own answer (GetDimensions of one layer or of All)
        ' finds it in <command>.<argument>.txt.
        Dim strReplyFileName As String = Path.Combine(RepliesDirectory, strCommand & If(astrFields.Length > 1, "." & astrFields(1).Trim, "") & ".txt")
        If Not File.Exists(strReplyFileName) Then strReplyFileName = Path.Combine(RepliesDirectory, strCommand & ".txt")
        If File.Exists(strReplyFileName) Then
            strReply = File.ReadAllText(strReplyFileName)
            Console.WriteLine("< " & strReply.Split(ControlChars.Lf)(0).TrimEnd())
        End If
        EZPCBQuote.DFMDone("Yes", e.DFMRule, strReply)

        ' Closed once the current request has been answered and the plug-in's call has returned.
        If strCommand = "DFMCancel" Then BeginInvoke(New MethodInvoker(AddressOf Close))
    End Sub

    ''' <summary>
    ''' Writes the file that SaveBinFile and ExportGeometryFile name in their first argument, and
    ''' CreateBitmapFile in its last one. A name without a folder is written in the plug-in's
    ''' TempDirectory, where the rules read it back.
    ''' </summary>
    Private Sub WriteRequestedFile(ByVal strCommand As String, ByVal astrFields As String())
        Dim strFileName As String
        Select Case strCommand
            Case "SaveBinFile", "ExportGeometryFile"
                strFileName = astrFields(1).Trim
            Case "CreateBitmapFile"
                strFileName = astrFields(astrFields.Length - 1).Trim
            Case Else
                Return
        End Select
        If Not Path.IsPathRooted(strFileName) Then strFileName = EZPCBQuote.TempDirectory & "\" & strFileName

        Dim strSampleFileName As String = Path.Combine(RepliesDirectory, "files", strCommand & Path.GetExtension(strFileName))
        If File.Exists(strSampleFileName) Then
            File.Copy(strSampleFileName, strFileName, True)
        ElseIf strCommand = "CreateBitmapFile" Then
            Using bmpBlank As New Bitmap(64, 64), fsBitmap As New FileStream(strFileName, FileMode.Create)
                bmpBlank.Save(fsBitmap, Imaging.ImageFormat.Bmp)
            End Using
        Else
            File.WriteAllBytes(strFileName, New Byte() {})
        End If
        Console.WriteLine("  wrote " & strFileName)
    End Sub

End Class
