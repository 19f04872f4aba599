Imports Microsoft.VisualBasic
Imports Microsoft.Win32

Public Class SystemManager


#Region "IMPORTS - Externals"

    ''' <summary>
    ''' SetParent, MoveWindow and GetWindowRect are called only by the StartDosProcess overload that
    ''' takes a window object, where they place the console window inside that window.
    ''' </summary>
    Private Declare Function SetParent Lib "user32" (ByVal hWndChild As IntPtr, ByVal hWndNewParent As IntPtr) As Int32
    Private Declare Function MoveWindow Lib "user32" (ByVal hwnd As Int32, ByVal x As Int32, ByVal y As Int32, ByVal nWidth As Int32, ByVal nHeight As Int32, ByVal bRepaint As Int32) As Int32
    Private Declare Function GetWindowRect Lib "user32" (ByVal hwnd As IntPtr, ByRef lpRect As Rectangle) As Int32
#End Region


#Region "Methods - Simple Actions"

    Public Sub New()

    End Sub

#End Region

#Region "Methods - CONVERT"

    ''' <summary>
    ''' Treats the counter as a day offset from a fixed reference day built in the Gregorian
    ''' calendar: 0 gives the reference day itself, 1 the day after, and negative values give
    ''' earlier days.
    ''' </summary>
    Public Function ConvertGregorianCountertoDate(ByVal GregCounter As Integer) As Date

        Dim gregRefDate As Date

        gregRefDate = New Date(1582, 10, 14, New System.Globalization.GregorianCalendar())

        Return gregRefDate.AddDays(GregCounter)

    End Function

    ''' <summary>
    ''' Inverse of ConvertGregorianCountertoDate. Days keeps only the whole-day part of the
    ''' difference, so a time of day is dropped: noon on the day after the reference day gives 1,
    ''' the same as midnight on that day.
    ''' </summary>
    Public Function ConvertDatetoGregorianCounter(ByVal DDay As Date) As Integer

        Dim gregRefDate As Date

        gregRefDate = New Date(1582, 10, 14, New System.Globalization.GregorianCalendar())

        Return DDay.Subtract(gregRefDate).Days

    End Function

    ''' <summary>
    ''' The parameter has no declared type, so Replace is bound at run time and the argument must be
    ''' a string. For example, "a/b/c" becomes "a\b\c".
    ''' </summary>
    Public Function ConvertSlashtoBack(ByVal myString) As String

        Return myString.Replace("/", "\")

    End Function

#End Region

#Region "Methods - Change Attributes"


    ''' <summary>
    ''' Walks the tree depth-first and clears the read-only flag on every file. Files in a folder
    ''' are handled before its subfolders. The first failure returns False and stops the walk, so
    ''' files not yet reached keep their flag. No return type is declared, so the Boolean comes back
    ''' as Object. Exceptions from GetFiles or GetDirectories on the two lines below are not inside
    ''' a Try, so they reach the caller.
    ''' </summary>
    Public Function ChangeAttributes(ByVal PathName As String)

        Dim subDI As System.IO.DirectoryInfo
        Dim di As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(PathName)
        Dim aryFi As System.IO.FileInfo() = di.GetFiles("*.*")
        Dim aryDi As System.IO.DirectoryInfo() = di.GetDirectories("*.*")

        Dim fi As System.IO.FileInfo

        '1. Files Readonly OFF!!
        For Each fi In aryFi

            Try
                ' The bitwise And is nonzero only when the read-only bit is set, and a nonzero
                ' result converts to True.
                If fi.Attributes And IO.FileAttributes.ReadOnly Then
                    ' Masks out only the read-only bit, so any other attributes the file has are
                    ' kept.
                    fi.Attributes = fi.Attributes And Not FileAttribute.ReadOnly
                End If

            Catch ex As Exception
                ' Stops in the debugger when one is attached, then reports failure to the caller,
                ' or up the recursion chain.
                If Debugger.IsAttached Then Debugger.Break()
                Return False
            End Try

        Next

        '2. Folders
        For Each subDI In aryDi

            Try
                ' A False from any subfolder is passed straight up, which ends the walk of the
                ' whole tree.
                If Not ChangeAttributes(subDI.FullName) Then Return False

            Catch ex As Exception
                If Debugger.IsAttached Then Debugger.Break()
                Return False
            End Try

        Next

        Return True

    End Function
#End Region

#Region "Methods - Proccesses"

    ''' <summary>
    ''' Runs the program with a hidden window style and blocks the calling thread until the program
    ''' exits, polling HasExited in a tight loop. It returns True whenever Start does not throw. An
    ''' exception from Start reaches the caller.
    ''' </summary>
    Public Function StartWindowsProcess(ByVal ProgramName As String, ByVal WorkingPath As String) As Boolean

        Dim process As New System.Diagnostics.Process()

            ' Start the process.
            process.StartInfo.FileName = ProgramName
            process.StartInfo.WindowStyle = ProcessWindowStyle.Hidden

            ' When the path is empty, the working directory is left at the Process default.
            If WorkingPath <> String.Empty Then process.StartInfo.WorkingDirectory = WorkingPath
            process.Start()

            ' Wait for Exit.
            Do While Not process.HasExited
            Loop

            ' Close process by calling Dispose
            process.Dispose()
            process.Close()

            Return True

    End Function

    ''' <summary>
    ''' Unlike the two-argument overload, this one does not wait. The started Process is returned as
    ''' Object, and the caller must wait for it and release it.
    ''' </summary>
    Public Function StartWindowsProcess(ByVal ProgramName As String, ByVal ProgramAttribute As String, ByVal ProgramPath As String) As Object

        Dim process As New System.Diagnostics.Process()

        '###################
        '### EINSTELLUNGEN
        process.StartInfo.FileName = ProgramName
        process.StartInfo.WindowStyle = ProcessWindowStyle.Hidden

        If ProgramPath <> String.Empty Then process.StartInfo.WorkingDirectory = ProgramPath
        If ProgramAttribute <> String.Empty Then process.StartInfo.Arguments = ProgramAttribute

        '####################
        '### AUSFÜHREN
        process.Start()

        Return process

    End Function

    ''' <summary>
    ''' "/k" keeps cmd.exe running after the command finishes, so this process does not end on its
    ''' own. For example, ProgramName "dir" gives the arguments "/k dir". The running Process is
    ''' returned to the caller.
    ''' </summary>
    Public Function StartDosProcess(ByVal ProgramName As String, ByVal WorkingPath As String) As Object

        Dim process As New System.Diagnostics.Process()

        '###################
        '### EINSTELLUNGEN
        process.StartInfo.FileName = "cmd.exe"
        process.StartInfo.WindowStyle = ProcessWindowStyle.Hidden

        process.StartInfo.WorkingDirectory = WorkingPath
        process.StartInfo.Arguments = "/k " & ProgramName

        '####################
        '### AUSFÜHREN
        process.Start()

        Return process

    End Function

    ''' <summary>
    ''' "/c" makes cmd.exe exit once the command finishes, which is what lets the wait loop below
    ''' end. IsHidden chooses between a hidden and a normal window.
    ''' </summary>
    Public Function StartDosProcess(ByVal ProgramName As String, ByVal WorkingPath As String, ByVal IsHidden As Boolean) As Boolean


        Dim process As New System.Diagnostics.Process()

        '###################
        '### EINSTELLUNGEN
        process.StartInfo.FileName = "cmd.exe"
        If IsHidden = True Then
            process.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        Else
            process.StartInfo.WindowStyle = ProcessWindowStyle.Normal
        End If


        process.StartInfo.WorkingDirectory = WorkingPath
        process.StartInfo.Arguments = "/c " & ProgramName

        '####################
        '### AUSFÜHREN
        process.Start()

        Do While Not process.HasExited
        Loop

        ' Close process by calling Dispose
        process.Dispose()
        process.Close()

        Return True


    End Function

    ''' <summary>
    ''' myWindow is late-bound and must expose Handle, Width and Height. The command runs in a
    ''' visible cmd.exe, its main window is re-parented into myWindow and resized, and the call
    ''' blocks until the command exits.
    ''' </summary>
    Public Function StartDosProcess(ByVal ProgramName As String, ByVal WorkingPath As String, ByVal myWindow As Object) As Boolean


        Dim process As New System.Diagnostics.Process()

        '###################
        '### EINSTELLUNGEN
        process.StartInfo.FileName = "cmd.exe"
        process.StartInfo.WindowStyle = ProcessWindowStyle.Normal

        process.StartInfo.WorkingDirectory = WorkingPath
        process.StartInfo.Arguments = "/c " & ProgramName

        '####################
        '### AUSFÜHREN
        process.Start()

        '########################
        '### TEST Window Export!
        System.Threading.Thread.Sleep(20)
        ' The short sleep and message pumping give the new process a moment to create its main
        ' window before MainWindowHandle is read. Until that window exists, the handle is zero.
        Application.DoEvents()

        SetParent(process.MainWindowHandle, myWindow.Handle)

        Dim hwnd As Int32
        Dim rTemp As Rectangle
        Dim rSize As Rectangle

        ' The IntPtr handle is narrowed to Int32 to match the MoveWindow declaration.
        hwnd = process.MainWindowHandle

        Call GetWindowRect(hwnd, rTemp)

        ' After SetParent, MoveWindow coordinates are relative to the parent's client area, so the
        ' negative offsets push the window's top and left edges out of view. For a 600-wide,
        ' 400-high parent: Y = -32, X = -3, Height = 440. Width is first set to 660, then replaced
        ' by 600 on the following line. The Double results are rounded into the Int32 fields.
        rSize.Y = -(myWindow.Height) * 0.08
        rSize.X = -(myWindow.Width) * 0.005
        rSize.Height = (myWindow.Height) * 1.1
        rSize.Width = (myWindow.Width) * 1.1
        rSize.Width = myWindow.Width

        Call MoveWindow(hwnd, rSize.X, rSize.Y, rSize.Width, rSize.Height, 1)

        Do While Not process.HasExited
        Loop

        ' Close process by calling Dispose
        process.Dispose()
        process.Close()

        Return True


    End Function
#End Region

#Region "Methods - SHOW/ OPEN/ START MEMBERs"

    ''' <summary>
    ''' Passes the address to Process.Start as the file name. It returns True as soon as Start
    ''' returns, and False on any exception. The started process is not waited on.
    ''' </summary>
    Public Function ShowWebPage(ByVal Address As String) As Boolean

        Try
            Dim process As New System.Diagnostics.Process()
            process.StartInfo.FileName = Address
            process.Start()
            Return True

        Catch ex As Exception
            Return False

        End Try

    End Function

#End Region

#Region "Methods - Serialize/DeSerialize"
    ''' <summary>
    ''' Produces a BinaryFormatter byte image of obj that DeserializeObject turns back into an
    ''' object. Serialization exceptions, such as for a type that is not serializable, are not
    ''' caught.
    ''' </summary>
    Public Function SerializeObject(ByVal obj As Object) As Byte()
        Dim binSerializer As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
        Dim returnBuffer As Byte()
        Dim buffer As New System.IO.MemoryStream()

        binSerializer.Serialize(buffer, obj)
        returnBuffer = buffer.ToArray()

        buffer.Close()

        Return (returnBuffer)
    End Function

    ''' <summary>
    ''' Reads the whole array through a MemoryStream; the buffer itself is not reassigned despite
    ''' ByRef. st is typed Object, so Close is bound at run time.
    ''' </summary>
    Public Function DeserializeObject(ByRef buffer As Byte()) As Object
        Dim binSerializer As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
        Dim st As Object = New System.IO.MemoryStream(buffer, 0, buffer.Length)
        Dim returnObject As Object

        returnObject = binSerializer.Deserialize(st)
        st.Close()

        Return (returnObject)
    End Function
#End Region

#Region "Methods - Registry"
    ''' <summary>
    ''' Maps the platform and version numbers to a display name. Any combination not listed keeps
    ''' "Unknown OS".
    ''' </summary>
    Public Function GetOSVersion() As String

        Dim OS As String = "Unknown OS"

        Select Case System.Environment.OSVersion.Platform
            Case PlatformID.Win32S
                OS = "Windows 3.1"
            Case PlatformID.Win32Windows
                Dim sub_version As Integer = System.Environment.OSVersion.Version.Minor
                If sub_version = 0 Then
                    OS = "Windows 95"
                ElseIf sub_version = 10 Then
                    OS = "Windows 98"
                ElseIf sub_version = 90 Then
                    OS = "Windows ME"
                End If
            Case PlatformID.Win32NT


                ' Subtracting 3 maps major versions 3 to 6 onto cases 0 to 3. For example, Major 6
                ' with Minor 1 lands in case 3 and gives "Windows 7". Major 10 gives 7, which no
                ' case matches.
                Select Case System.Environment.OSVersion.Version.Major - 3
                    Case 0
                        OS = "Windows NT 3.51"
                    Case 1
                        OS = "Windows NT 4.0"
                    Case 2
                        Select Case System.Environment.OSVersion.Version.Minor
                            Case 0
                                OS = "Windows 2000"
                            Case 1
                                OS = "Windows XP"
                            Case 2
                                OS = "Windows 2003"
                        End Select
                    Case 3
                        Select Case System.Environment.OSVersion.Version.Minor
                            Case 0
                                ' InStr returns 0 when the text is absent, so a nonzero result
                                ' means the full OS name mentions Vista.
                                If Not InStr(My.Computer.Info.OSFullName, "Vista") = 0 Then
                                    OS = "Windows Vista"
                                Else
                                    OS = "Windows 2008 Longhorn"
                                End If
                            Case 1
                                OS = "Windows 7"
                        End Select
                End Select

        End Select

        Return OS

    End Function

    Public Function GetOSArchitectureLegacy() As String
        Dim textArch As String = System.Environment.GetEnvironmentVariable("PROCESSOR_ARCHITECTURE")
        ' An unset variable, or one whose first three characters match "x86" ignoring case, gives
        ' "32b"; anything else gives "64b". For example, "AMD64" yields "64b". IIf returns the
        ' number 32 or 64, which is turned into text before the "b" is appended.
        Return IIf(String.IsNullOrEmpty(textArch) Or String.Compare(textArch, 0, "x86", 0, 3, True) = 0, 32, 64).ToString & "b"
    End Function

    ''' <summary>
    ''' Reports the pointer size of the current process: 64 when IntPtr.Size is 8, otherwise 32. A
    ''' 32-bit process on a 64-bit system gets 32.
    ''' </summary>
    Public Function GetOSRunningMode() As Integer
        If IntPtr.Size = 8 Then
            Return 64
        Else
            Return 32
        End If
    End Function
#End Region

#Region "Methods - HANDLE REGISTRY"

    ''' <summary>
    ''' Reads a value under HKEY_LOCAL_MACHINE and removes one trailing backslash. For example,
    ''' "C:\Data\" becomes "C:\Data". A missing key leaves the result as Nothing.
    ''' </summary>
    Public Function ReadKey(ByVal KeyTree As String, ByVal KeyName As String) As String

        Try

            Dim objParentKey As RegistryKey

            '###########################
            '### READ
            Dim value As String
            value = Nothing

            objParentKey = Registry.LocalMachine.OpenSubKey(KeyTree)

            If Not objParentKey Is Nothing Then

                value = CStr(objParentKey.GetValue(KeyName))

                If value IsNot Nothing AndAlso value.EndsWith("\") Then
                    value = value.Substring(0, value.Length - 1)
                End If

                ' The key is closed only when it was opened.
                objParentKey.Close()

            End If

            Return value

        Catch ex As Exception

            ' The Boolean False is converted to the String return type, so on an exception callers
            ' receive the text "False".
            Return False
        End Try

    End Function

#End Region

#Region "Methods - FILE/FOLDER"

    ''' <summary>
    ''' Depth-first search for the first file whose name matches, ignoring case. The files of each
    ''' folder are checked before its subfolders. On success, FileName is replaced by the full path.
    ''' An error inside one subfolder ends only that recursive call with False, so the search goes
    ''' on with the next sibling.
    ''' </summary>
    Public Function SearchSingleFile(ByVal StartingPath As String, ByRef FileName As String) As Boolean

        '### CHECK FOLDER
        Try

            If Not System.IO.Directory.Exists(StartingPath) Then
                Return False
            End If


            'FILES
            For Each strFile As String In System.IO.Directory.GetFiles(StartingPath)
                If System.IO.Path.GetFileName(strFile).ToLower = FileName.ToLower Then
                    FileName = strFile
                    Return True
                End If
            Next strFile

            'FOLDER
            For Each strDir As String In System.IO.Directory.GetDirectories(StartingPath)
                If (SearchSingleFile(strDir, FileName)) Then Return True

            Next strDir

            Return False

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Compares every direct child folder's name before descending into any of them, so a match at
    ''' the current level wins over deeper ones. The starting folder's own name is never compared.
    ''' On success, DirName becomes the full path.
    ''' </summary>
    Public Function SearchSingleFolder(ByVal StartingPath As String, ByRef DirName As String) As Boolean

        '### CHECK FOLDER
        Try

            If Not System.IO.Directory.Exists(StartingPath) Then
                Return False
            End If

            'FOLDER - Zu allererst suchen
            For Each strDir As String In System.IO.Directory.GetDirectories(StartingPath)
                If System.IO.Path.GetFileName(strDir).ToLower = DirName.ToLower Then
                    DirName = strDir
                    Return True
                End If
            Next strDir

            'FOLDER
            For Each strDir As String In System.IO.Directory.GetDirectories(StartingPath)
                If (SearchSingleFolder(strDir, DirName)) Then Return True

            Next strDir

            Return False

        Catch ex As Exception
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Appends every file path under PathName to the caller's list, taking each folder's files
    ''' before its subfolders. The list is not cleared first. Results of the recursive calls are
    ''' ignored, so a failing subfolder drops only its own subtree, and paths already added stay. No
    ''' return type is declared, so the Boolean comes back as Object.
    ''' </summary>
    Public Function SearchPathFiles(ByVal PathName As String, ByVal sbFileList As List(Of String))
        Dim aryDirectory() As String
        Dim strDirectory As String

        Dim aryFile() As String
        Dim strFile As String

        Try

            '//////
            '// Return immediately if PathName does not exist.
            '//////
            If Not System.IO.Directory.Exists(PathName) Then
                Return False
            End If

            '//////
            '// Loop through each file in the current directory
            '//////
            aryFile = System.IO.Directory.GetFiles(PathName)

            For Each strFile In aryFile
                sbFileList.Add(strFile)
            Next strFile

            '//////
            '// Loop through directory, calling function recursively.
            '//////
            aryDirectory = System.IO.Directory.GetDirectories(PathName)

            For Each strDirectory In aryDirectory
                SearchPathFiles(strDirectory, sbFileList)
            Next strDirectory

            Return True

        Catch ex As Exception
            Return False
        End Try


    End Function

#End Region

#Region "Methods - RESOURCES"
    Public Function IsReadOnly(ByVal PathName As String) As Boolean
        IsReadOnly = False
        ' Tests the read-only bit from GetAttr. Exceptions from GetAttr, for example for a path
        ' that does not exist, are not caught here.
        If (GetAttr(PathName) And vbReadOnly) = vbReadOnly Then IsReadOnly = True
    End Function

#End Region

#Region "Methods -SEARCH"
    ''' <summary>
    ''' Splits the string into runs of digits and parses each run. For example, "ab12cd345" gives
    ''' [12, 345]. A run too large for Integer fails TryParse and is added as 0. A Nothing input
    ''' throws inside the Try, and the method returns Nothing.
    ''' </summary>
    Public Function SearchNumbersintheString(ByVal Str As String) As List(Of Integer)
        Try

            '#######################################################
            '### EINBAU - Personalisierung metada der Mediafiles ###
            '#######################################################

            '########################
            '### GET NUMMERN
            Dim myNumbers As New List(Of Integer)
            Dim strTemp As String = ""

            For Each A As Char In Str
                If Char.IsDigit(A) Then
                    strTemp &= A
                ElseIf strTemp <> "" Then
                    Dim myNumber As Integer
                    Integer.TryParse(strTemp, myNumber)
                    myNumbers.Add(myNumber)
                    strTemp = ""
                End If
            Next

            ' Adds the last run when the string ends with a digit.
            If strTemp <> "" Then
                Dim lastResult As Integer
                Integer.TryParse(strTemp, lastResult)
                myNumbers.Add(lastResult)
            End If

            '#######################
            '### EINBAU - Aktion ###
            '#######################
            If myNumbers.Count = 0 Then
                ' Guarantees at least one element, so a string with no digits gives [0].
                myNumbers.Add(0)
            End If

            Return myNumbers


        Catch ex As Exception
            Return Nothing

        End Try

    End Function

    ''' <summary>
    ''' Scans items from Index onward for a case-insensitive substring match and sets Index to the
    ''' first match, or to -1 if there is none. It returns True only when a second match exists
    ''' after that first one. For example, with items Apple, Banana, Pineapple and the search
    ''' "apple": starting at 0 gives Index 0 and True; starting at 1 gives Index 2 and False.
    ''' </summary>
    Public Function SearchStringInTheList(ByVal List As ListBox, ByVal StringtoSearch As String, ByRef Index As Integer) As Boolean

        Dim Loop1 As Integer
        Dim SrcString As String
        Dim SearchAgain As Boolean
        Dim ListItem As String
        Dim NoMoreFound As Boolean

        SrcString = StringtoSearch.ToLower

        ' An empty search text, or a starting Index equal to the item count, returns False and
        ' leaves Index unchanged.
        If StringtoSearch = "" Then
            Return False
        End If

        If List.Items.Count - Index = 0 Then
            Return False
        End If

        SearchAgain = False

        Loop1 = Index
        Index = -1
        NoMoreFound = False

        Do While NoMoreFound = False And Loop1 <= List.Items.Count - 1

            ListItem = List.Items(Loop1).ToString.ToLower

            If SrcString = ListItem OrElse ListItem.IndexOf(SrcString) >= 0 Then
                If SearchAgain = False Then
                    SearchAgain = True
                    Index = Loop1
                Else
                    NoMoreFound = True
                    Exit Do
                End If
            End If

            Loop1 = Loop1 + 1
        Loop

        Return NoMoreFound

    End Function

#End Region

End Class
