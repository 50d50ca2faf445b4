''' <summary>
''' Finds the installed Firebird service and reads its state, all during construction.
''' FirebirdRunningInstance looks for bin\instsvc.exe, first under the firebird folder of
''' GetJalbeRaationEnviromentPath and then under FirebirdGetInstancePath. It runs that tool with the
''' argument q and parses its output lines. The read-only properties then report the install folder,
''' the status text, the startup type and whether a default instance is installed. When the tool is
''' not found or fails, they keep their initial values: Nothing, False and none.
''' </summary>
Friend Class clsFBRunning
    Private _service As Boolean
    Private _serviceStatus As String
    Private _serviceInstalled As Boolean
    Private _servicepath As String = Nothing
    Private _serviceStartType As GlobalDefinition.eFirebirdStartup = eFirebirdStartup.none
    Sub New()
        _serviceStatus = Nothing
        _serviceInstalled = False
        Call FirebirdRunningInstance()
    End Sub

    ReadOnly Property path() As String
        Get
            Return _servicepath
        End Get
    End Property

    ReadOnly Property status() As String
        Get
            Return _serviceStatus
        End Get
    End Property

    ''' <summary>
    ''' Returns the eFirebirdStartup value as an Integer; it stays none unless a startup line reads
    ''' manual or automatic.
    ''' </summary>
    ReadOnly Property startup() As Integer
        Get
            Return _serviceStartType
        End Get
    End Property

    ReadOnly Property installed() As Boolean
        Get
            Return _serviceInstalled
        End Get
    End Property

    Private Sub FirebirdRunningInstance()

        Dim aState() As String
        Dim sState As String
        Dim proc As New Process
        ' A relative path, joined to each candidate folder in turn.
        Dim fbApp As String = IO.Path.Combine("bin", "instsvc.exe")
        Dim fullpath As String

        Try
            proc = ProcessSetDefaultRedirect(proc)
            'Wenn Zennelia: Firebird direct im Programmpfad
            fullpath = IO.Path.Combine(GetJalbeRaationEnviromentPath, "firebird")
            proc.StartInfo.FileName = System.IO.Path.Combine(fullpath, fbApp)

            If Not IO.File.Exists(proc.StartInfo.FileName) Then
                'Nicht gefunden, Instance-Pfad testen!
                fullpath = FirebirdGetInstancePath()
                ' Fallback to the instance path; if the tool is missing here too, no property is
                ' changed.
                proc.StartInfo.FileName = System.IO.Path.Combine(fullpath, fbApp)
                If Not IO.File.Exists(proc.StartInfo.FileName) Then
                    'Firebird nicht installiert
                    Exit Sub
                Else
                    _servicepath = fullpath
                End If
            Else
                _servicepath = fullpath
            End If

            proc.StartInfo.Arguments = "q"
            proc.Start()
            ' The whole output is read before the process is closed and disposed, and parsing
            ' works only on this saved text.
            sState = proc.StandardOutput.ReadToEnd
            proc.Close()
            proc.Dispose()
        Catch ex As Exception
            Exit Sub
        End Try

        Dim aInfo() As String
        Dim b1stFound As Boolean                        'True, wenn 1.Zeile zu bearbeiten ist
        Dim b2ndFound As Boolean
        Dim sStr As String

        aInfo = SplitProcessMessage(sState)
        b1stFound = False
        b2ndFound = False

        'Testen, ob Status-Messagline gefunden wurde

        For Each sStr In aInfo
            'Default-Instance?
            If sStr.IndexOf("Firebird Guardian") = 0 Then
                ' A Guardian line switches parsing on for good. Once b2ndFound is set, later
                ' "Firebird Server" lines are no longer tested.
                b1stFound = True
                b2ndFound = True
            Else
                ' Before any Guardian line, a line starting with "Firebird Server" also starts
                ' parsing. Neither flag is ever reset, so every following line is examined.
                If Not b2ndFound Then
                    'Wenn noch kein Guardian, dann ist die Instanz, die als DEfault vorkommt auch der laufende Dienst:
                    If sStr.IndexOf("Firebird Server") = 0 Then
                        b1stFound = True
                    End If
                End If
            End If

            If b1stFound Then
                'Status-Zeilen zusammenfassen
                If sStr.ToLower.IndexOf("defaultinstance") > 0 Then
                    ' A default-instance line containing " NOT " marks the service as not
                    ' installed and clears any path found so far.
                    If sStr.IndexOf(" NOT ") > 0 Then
                        'Kein Firebird gefunden!
                        _serviceInstalled = False
                        _servicepath = Nothing
                    Else
                        _serviceInstalled = True
                    End If
                End If
                ' A line such as "Path: C:\Fb\bin\fbguard.exe" gives aState(0) = "Path". The drive
                ' colon makes more parts, which is why the path is taken from the whole line
                ' instead.
                aState = sStr.Split(New Char() {":"c})
                If aState.Length > 1 Then
                    Select Case aState(0).Trim.ToLower
                        Case "path"
                            _servicepath = GetFBPathFromStatusInfo(sStr)
                            If Not IO.Directory.Exists(_servicepath) Then
                                _servicepath = Nothing
                                _serviceInstalled = False
                                ' A reported folder that does not exist ends parsing, so any
                                ' status or startup lines after it are ignored.
                                Exit Sub
                            End If
                        Case "status"
                            _serviceStatus = aState(1).Trim.ToLower
                        Case "startup"
                            ' Any other startup text leaves the start type unchanged.
                            Select Case aState(1).Trim.ToLower
                                Case "manual"
                                    _serviceStartType = eFirebirdStartup.manual
                                Case "automatic"
                                    _serviceStartType = eFirebirdStartup.auto
                            End Select
                    End Select
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Takes the text after the first colon and cuts it before "\bin\". For example, "Path:
    ''' C:\Fb\bin\fbguard.exe" gives "C:\Fb". The line must contain "\bin\".
    ''' </summary>
    Private Function GetFBPathFromStatusInfo(ByVal statusline As String) As String
        Dim sStr As String
        sStr = statusline.Substring(statusline.IndexOf(":") + 1).Trim
        sStr = sStr.Substring(0, sStr.IndexOf("\bin\"))
        Return sStr
    End Function

    Private Sub FirebirdInstanceFromRegistry()
        Dim regince As String
        regince = FirebirdGetInstancePath()
    End Sub
End Class
