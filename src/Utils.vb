Imports System.Globalization
Imports System.IO
Imports System.Math
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Security.Cryptography
Imports System.Text
Imports System.Text.RegularExpressions
Imports SharpCompress.Common
Imports SharpCompress.Readers
Imports Telerik.WinControls

Namespace RAT4
Module Utils
    ''' <summary>
    ''' Caret position in the console text box, restored by ConsoleLog after each append while the
    ''' console scroll-lock toggle is on, so new lines do not pull the view away from what the user
    ''' is reading.
    ''' </summary>
    Friend RatlogScrollState As Integer
    ''' <summary>
    ''' Console counterpart of RatlogScrollState; ConsoleLog reads this one when placing the caret.
    ''' </summary>
    Friend ConsoleScrollState As Integer
    ''' <summary>
    ''' Saved caret position that GameChatLog restores in the chat box while scroll lock is on.
    ''' </summary>
    Friend ChatScrollState As Integer
    ''' <summary>
    ''' Pale green tint; the pale red one below is its invalid counterpart.
    ''' </summary>
    Friend colorValid As System.Drawing.Color = Color.FromArgb(228, 244, 225)
    Friend colorInvalid As System.Drawing.Color = Color.FromArgb(252, 230, 228)
    ''' <summary>
    ''' Refreshed from the stored "rat_debug" setting by GetDebugMode; GetWebData consults it to
    ''' decide whether to log failures.
    ''' </summary>
    Friend isDebugMode As Boolean = False
    Friend ConsoleIgnoreList As List(Of String)

    ''' <summary>
    ''' Builds a .lnk file through the late-bound WScript.Shell COM object, so nothing is checked
    ''' until run time; failures are logged rather than thrown.
    ''' </summary>
    Private Function CreateShortCut(ByVal TargetName As String, ByVal ShortCutPath As String, ByVal ShortCutName As String) As Boolean 'Create Shortcut Object
        Try
            Dim My_Shell As Object 'Create wscript Object  
            Dim my_shortcut As Object
            My_Shell = CreateObject("WScript.Shell")
            my_shortcut = My_Shell.CreateShortcut(ShortCutPath & "\" & ShortCutName & ".lnk")
            my_shortcut.TargetPath = TargetName 'create shortcut
            ' WindowStyle 1 opens the target in a normal window.
            my_shortcut.WindowStyle = 1
            my_shortcut.Save()
        Catch ex As Exception
            RATLog("Error Creating Shortcut: " & ex.Message, True)
        End Try
    End Function

    ''' <summary>
    ''' Normalises a date-time string: dotted input is tried day-first, then month-first, and
    ''' returned as "yyyy-MM-dd HH:mm:ss". For example "30.05.2023 17:22:47" matches day-first and
    ''' yields "2023-05-30 17:22:47". An ambiguous value such as "05.06.2023 10:00:00" always takes
    ''' the day-first reading.
    ''' </summary>
    Friend Function GetDateTimeString(Optional DT As String = Nothing) As String
        '30.05.2023 17:22:47: try changing dates in the following format: dd.MM.yyyy HH:mm:ss to yyyy-MM-dd HH:mm:ss
        '05-30-2023 17:22:47: try changing dates in the following format: MM.dd.yyyy HH:mm:ss to yyyy-MM-dd HH:mm:ss

        If DT = "" Then Return ""
        If IsNothing(DT) Then DT = Now
        If DT.Contains(".") Then
            Dim parsedDate As DateTime
            If DateTime.TryParseExact(DT, "dd.MM.yyyy HH:mm:ss", CultureInfo.InvariantCulture, DateTimeStyles.None, parsedDate) Then
                ' Valid date in dd.MM.yyyy format
            ElseIf DateTime.TryParseExact(DT, "MM.dd.yyyy HH:mm:ss", CultureInfo.InvariantCulture, DateTimeStyles.None, parsedDate) Then
                ' Valid date in MM.dd.yyyy format
            Else
                Console.WriteLine("Invalid date format.")
                ' Unparseable dotted input comes back unchanged, so callers may get the original
                ' text rather than a normalised one.
                Return DT
            End If
            Return parsedDate.ToString("yyyy-MM-dd HH:mm:ss")
        Else
            ' Input without dots goes through CDate, which parses with the current culture; the
            ' result is written with the en-US format provider, so the output layout does not
            ' follow the machine's locale.
            Return CDate(DT).ToString(CultureInfo.GetCultureInfo("en-US").DateTimeFormat)
        End If
    End Function

    ''' <summary>
    ''' Returns only the date part as "yyyy-MM-dd", turning dotted day-first input into month-first
    ''' before CDate parses it.
    ''' </summary>
    Friend Function GetDateString(Optional DT As String = Nothing) As String
        If DT = "" Then Return ""
        If IsNothing(DT) Then DT = Now
        Dim tmpDate As Date
        If DT.Contains(".") Then
            DT = DT.Replace(".", "-")
            Dim tmpArray() As String = DT.Split("-")
            ' Example: "30.05.2023" becomes "30-05-2023", the first part has two digits, so it is
            ' reordered to "05-30-2023" and CDate reads 30 May. Input led by a four-digit year
            ' such as "2023.05.30" keeps its order.
            If tmpArray(0).Length = 2 Then 'assume we have the format dd-mm-yyyy need to convert to mm-dd-yyyy
                DT = tmpArray(1) & "-" & tmpArray(0) & "-" & tmpArray(2)
            End If
        End If
        ' CDate parses with the current culture and throws if the rebuilt string is not a date.
        tmpDate = CDate(DT)
        Return tmpDate.ToString("yyyy-MM-dd")
    End Function

    ''' <summary>
    ''' Same parsing path as GetDateString, but returns the 24-hour time part as "HH:mm:ss".
    ''' </summary>
    Friend Function GetTimeString(Optional DT As String = Nothing) As String
        If DT = "" Then Return ""
        If IsNothing(DT) Then DT = Now
        Dim tmpDate As Date
        If DT.Contains(".") Then
            DT = DT.Replace(".", "-")
            Dim tmpArray() As String = DT.Split("-")
            If tmpArray(0).Length = 2 Then 'assume we have the format dd-mm-yyyy need to convert to mm-dd-yyyy
                DT = tmpArray(1) & "-" & tmpArray(0) & "-" & tmpArray(2)
            End If
        End If
        tmpDate = CDate(DT)
        Return tmpDate.ToString("HH:mm:ss")
    End Function

    Friend Function GetDebugMode()
        ' Any stored value other than the exact lowercase "true" leaves debug mode off.
        isDebugMode = GetGroupAttr("DEFAULT", "rat_debug") = "true"
    End Function

    Friend Function SetDebugMode(ByVal newValue As Boolean)
        ' Stores the flag as lowercase "true"/"false" to match the comparison in GetDebugMode,
        ' then re-reads it so isDebugMode reflects what was actually saved.
        UpdateAttr("DEFAULT", "rat_debug", newValue.ToString.ToLower)
        GetDebugMode()
    End Function

    Friend Function TimeToUnix(Optional ByVal dt As DateTime = Nothing) As Integer 'convert local time to unix time (seconds since epoch
        Dim UnixEpoch As DateTime = #1/1/1970#
        If IsNothing(dt) Then dt = DateTime.UtcNow
        ' The TimeSpan's seconds are converted to Integer, which rounds and limits the range to
        ' what fits in 32 bits.
        Return (dt - UnixEpoch).TotalSeconds
    End Function

    Public Function UnixToTime(strUnixTime As String) As Date 'Convert Unix time value to a DateTime
        ' Val reads the leading numeric part of the string, so non-numeric input gives 0 and
        ' therefore the epoch itself.
        Dim dt As Date = DateAdd(DateInterval.Second, Val(strUnixTime), #1/1/1970#)
        ' if we are on Daylight Savings Time add an hour
        If dt.IsDaylightSavingTime() Then dt = DateAdd(DateInterval.Hour, 1, dt)
        Return dt
    End Function

    ''' <summary>
    ''' Builds the save folder as &lt;data root&gt;\Saves\&lt;world&gt;\&lt;game name&gt;, where the
    ''' data root is the configured user data folder, or the roaming AppData game folder when none
    ''' is set. Returns "" when the resulting folder does not exist, so callers must check for an
    ''' empty result before using it.
    ''' </summary>
    Friend Function GetSavedGamesFolder() As String
        If Server.Config.UserDataFolder <> "" Then
            GetSavedGamesFolder = Server.Config.UserDataFolder & "\Saves\" & Server.Config.GameWorld & "\" & Server.Config.GameName
        Else
            GetSavedGamesFolder = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\7DaysToDie\Saves\" & Server.Config.GameWorld & "\" & Server.Config.GameName
        End If
        If Directory.Exists(GetSavedGamesFolder) = False Then
            Return ""
        Else
            Return GetSavedGamesFolder
        End If
    End Function

    ''' <summary>
    ''' Returns the application's folder under roaming AppData, creating it first when missing.
    ''' </summary>
    Friend Function GetRATDataFolder() As String
        'This will also create and return the folder
        If Not Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\BeldeLio\RAT4") Then
            Try
                Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\BeldeLio\RAT4")
            Catch ex As Exception
                ' A failed create is only logged; the path is still returned, so later file
                ' operations on it may fail.
                RATLog("Unable to create RAT4 folder" & vbNewLine &
                               "             " & ex.Message)
            End Try
        End If
        Return Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\BeldeLio\RAT4"
    End Function

    ''' <summary>
    ''' Appends a line to the raw console box and either scrolls to the end or restores the saved
    ''' caret position, depending on the scroll-lock toggle.
    ''' </summary>
    Friend Sub ConsoleLog(ByVal Content As String)
        With frmMain.txtRawTelnet
            ' Trimming example: with 501 lines, the first Skip keeps the last 400 and the second
            ' drops 100 more, so the box falls back to 300 lines before the new text is added.
            If .Lines.Count > 500 Then
                .Lines = .Lines.Skip(.Lines.Count - 400).ToArray
                .Lines = .Lines.Skip(100).ToArray
            End If
            .Text += Content & vbNewLine
            .BeginInit()

            If frmMain.tbConsoleScrollLock.ToggleState = Enumerations.ToggleState.Off Then
                ' With scroll lock off the caret goes to the very end, so ScrollToCaret follows
                ' the newest output.
                .SelectionStart = .Text.Length
            Else
                .SelectionStart = ConsoleScrollState
            End If

            .SelectionLength = 1
            .ScrollToCaret()
            .EndInit()
        End With
    End Sub

    ''' <summary>
    ''' Central log writer: prefixes a local timestamp, adds the failing method's name when an
    ''' exception is passed or a "DEBUG" tag when isDebug is set, appends to the RAT log box, writes
    ''' the same text to the "RAT" log file and optionally shows it in a message box.
    ''' </summary>
    Friend Sub RATLog(ByVal Content As String, Optional showWindow As Boolean = False, Optional ByVal errorObject As Exception = Nothing, Optional ByVal isDebug As Boolean = False)

        Dim currentDate As String = Date.UtcNow.ToLocalTime.ToString(My.Settings.DateTimeFormat)
        Dim debugInfo As String = ""
        If isDebug Then debugInfo = "DEBUG" & vbNewLine & "             "
        If Not IsNothing(errorObject) Then
            ' TargetSite is the method that threw; the error prefix puts it on its own indented
            ' line, matching the indentation used throughout these logs.
            Content = currentDate & " - " & "Error in" & vbNewLine &
                "             " & errorObject.TargetSite.Name & " - " & Content
        Else
            Content = $"{currentDate} - {debugInfo}{Content}"
        End If

        With frmMain.txtRATLog
            ' Once the box holds more than 2000 lines the oldest 200 are dropped, keeping it
            ' bounded without clearing it.
            If .Lines.Count > 2000 Then .Text = Join(.Lines.Skip(200).ToArray, vbNewLine)
            .Text += Content & vbNewLine
            .BeginInit()
            If frmMain.tbRatlogScrollLock.ToggleState = Enumerations.ToggleState.Off Then
                .SelectionStart = .Text.Length
            Else
                .SelectionStart = RatlogScrollState
            End If
            .SelectionLength = 1
            .ScrollToCaret()
            .EndInit()
        End With
        ' The file receives the fully formatted text, timestamp and error prefix included.
        WriteToLogFile(Content, "RAT", "")
        If showWindow Then
            MsgBox(Content)
        End If
    End Sub
    ''' <summary>
    ''' Same flow as RATLog but targets the game chat box and restores ChatScrollState; the text
    ''' also goes to the "RAT" log file.
    ''' </summary>
    Friend Sub GameChatLog(ByVal Content As String, Optional showWindow As Boolean = False, Optional ByVal errorObject As Exception = Nothing)
        Dim currentDate As String = Date.UtcNow.ToLocalTime.ToString(My.Settings.DateTimeFormat)
        If Not IsNothing(errorObject) Then
            Content = currentDate & " - " & "Error in" & vbNewLine &
                "             " & errorObject.TargetSite.Name & " - " & Content
        Else
            Content = currentDate & " - " & Content
        End If

        With frmMain.txtGameChat
            If .Lines.Count > 2000 Then .Text = Join(.Lines.Skip(200).ToArray, vbNewLine)
            .Text += Content & vbNewLine
            .BeginInit()
            ' The chat box follows the RAT log's scroll-lock toggle here.
            If frmMain.tbRatlogScrollLock.ToggleState = Enumerations.ToggleState.Off Then
                .SelectionStart = .Text.Length
            Else
                .SelectionStart = ChatScrollState
            End If
            .SelectionLength = 1
            .ScrollToCaret()
            .EndInit()
        End With
        WriteToLogFile(Content, "RAT", "")
        If showWindow Then
            MsgBox(Content)
        End If
    End Sub

    ''' <summary>
    ''' Builds a framed multi-line report (time, throwing method, caller, message, stack trace) and
    ''' sends it to RATLog and the debug output. Each section sits in its own Try so a failure in
    ''' one part still lets the rest be recorded.
    ''' </summary>
    Friend Sub LogException(ByVal ex As Exception)

        Dim errorInfo As String = ""
        Try
            errorInfo = "----------------------------------" & vbNewLine
            errorInfo &= "Current Time" & vbNewLine &
                "             " & Now & vbNewLine
            errorInfo &= "Thrown by" & vbNewLine &
                "             " & ex.TargetSite.ToString & vbNewLine
        Catch ex2 As Exception
            RATLog("Error in LogException1: " & ex2.Message)
        End Try

        Try
            ' StackFrame(1) is one frame up from here, that is, the method that called
            ' LogException.
            Dim st As New StackFrame(1)
            errorInfo &= "Method" & vbNewLine &
            "             " & st.GetMethod().ReflectedType.Name + "." + MethodBase.GetCurrentMethod().Name & vbNewLine
        Catch ex3 As Exception
        End Try

        Try
            errorInfo &= "Message" & vbNewLine &
                "             " & ex.Message & vbNewLine
            ' The stack trace follows on its own lines, not indented, so it stays readable when
            ' long.
            errorInfo &= "Stack Trace" & vbNewLine & "            " & vbNewLine &
                ex.StackTrace & vbNewLine
            errorInfo &= "----------------------------------" & vbNewLine
            RATLog(errorInfo)
            Debug.WriteLine(errorInfo)
        Catch ex4 As Exception
            RATLog("Error in LogException: " & ex4.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Only DBNull (for example from a database column) is replaced by the default; Nothing and
    ''' every other value are returned as is.
    ''' </summary>
    Friend Function NULLCheck(ByVal CheckValue As Object, ByVal DefaultValue As Object) As Object
        'just like isnull, but can also return a default value, just because it is nothing, doesn't always mean it should be what is returned from a function or wherever it is being used
        If Not IsDBNull(CheckValue) Then Return CheckValue Else Return DefaultValue
    End Function

    ''' <summary>
    ''' Returns the whole file as text, or "" when the file is missing or cannot be read; read
    ''' errors are logged, never thrown.
    ''' </summary>
    Friend Function GetFileContents(ByVal fileName As String) As String
        ' Given the file name, return the contents of the file

        Dim fileContents As String = ""
        If File.Exists(fileName) Then
            Try
                Using reader As New StreamReader(fileName)
                    fileContents = reader.ReadToEnd
                End Using
            Catch ex As Exception
                RATLog("Error reading file" & vbNewLine &
                    "             " & fileName)
                LogException(ex)
            End Try
        End If
        Return fileContents
    End Function

    ''' <summary>
    ''' SQLite has no boolean type, so values are stored as 0 or 1.
    ''' </summary>
    Friend Function GetSQLiteBool(ByVal value As Boolean) As Byte
        If value = False Then Return 0 Else Return 1
    End Function

    ''' <summary>
    ''' The string is implicitly converted to Double for AddSeconds, so a non-numeric value throws;
    ''' the result has Unspecified kind.
    ''' </summary>
    Friend Function ConvertUnixTimeStamp(ByVal unixTimeStamp As String) As Date?

        'Convert Unix time value to a DateTime object
        Dim start As New DateTime(1970, 1, 1, 0, 0, 0)
        ConvertUnixTimeStamp = start.AddSeconds(unixTimeStamp)

    End Function

    Friend Function GetEpochTime(Optional ByVal Modifier As DateTime = Nothing) As Integer 'convert local time to unix time (seconds since epoch
        Dim UnixEpoch As DateTime = New DateTime(1970, 1, 1, 0, 0, 0)
        ' An unset argument is DateTime.MinValue, which equals Nothing here, so the current local
        ' time is used; the result is seconds since 1970 measured from local time, not UTC.
        If Modifier = Nothing Then Modifier = DateTime.Now
        Return (Modifier - UnixEpoch).TotalSeconds
    End Function

    ''' <summary>
    ''' Example: "[0460a8]Bob" gives "0460a8", which passes IsHexValue, so "Bob" is returned.
    ''' "[Admin]Bob" is left unchanged because "Admin" is not hex.
    ''' </summary>
    Public Function RemoveColorsFromName(ByVal playerName As String) As String
        'player names may start with a hex color code (in the format "[0460a8]" and need to be stripped off for name comparison
        Dim pName As String = playerName
        If playerName.StartsWith("[") And playerName.Contains("]") Then
            Dim posEndBrackets As Integer = playerName.IndexOf("]")
            ' Because the name starts with "[", the first "]" is at index 1 or later; "[]x" yields
            ' an empty code, which IsHexValue rejects.
            Dim strHex As String = playerName.Substring(1, posEndBrackets - 1)
            If IsHexValue(strHex) Then
                ' Replace removes every occurrence of the same bracketed code, not only the
                ' leading one.
                pName = pName.Replace("[" & strHex & "]", "")
            End If
        End If
        Return pName
    End Function

    ''' <summary>
    ''' Accepts only non-empty strings of hex digits with an even length, so "0460a8" passes while
    ''' "abc" and "0g" fail.
    ''' </summary>
    Public Function IsHexValue(ByVal value As String) As Boolean
        If value = "" Then Return False

        If value.Length Mod 2 = 0 Then
            Return value.All(Function(c) "0123456789abcdefABCDEF".Contains(c))
        Else
            Return False
        End If
    End Function

    Public Function GetRandom(ByVal Min As Integer, ByVal Max As Integer) As Integer
        ' Static keeps one generator across calls, so rapid calls do not reseed from the same
        ' clock tick and repeat values.
        Static Generator As System.Random = New System.Random()
        ' Random.Next excludes its upper bound, so adding 1 makes Max inclusive; Max must
        ' therefore be below Integer.MaxValue.
        Return Generator.Next(Min, Max + 1)
    End Function
    ''' <summary>
    ''' Builds a string of len characters from the alphabet below, drawing each index from a
    ''' cryptographic random generator, and optionally upper-cases the result.
    ''' </summary>
    Public Function GetRandomString(ByRef len As Integer, Optional ByRef upper As Boolean = False) As String
        Dim alphabet As Char() = "abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLOMNOPQRSTUVWXYZ0123456789".ToCharArray
        Dim pass As String = String.Empty
        Dim buffer(3) As Byte
        ' Build um ein Password der als Parameter länge
        Using rng As RandomNumberGenerator = RandomNumberGenerator.Create()
            For i As Integer = 0 To len - 1
                ' Hole ein zufälliges Charakter (0-Highest(abcdefghijklmn..)
                rng.GetBytes(buffer)
                ' Four random bytes become an unsigned 32-bit number, and the modulo maps it to an
                ' alphabet index.
                pass += alphabet(CInt(BitConverter.ToUInt32(buffer, 0) Mod CUInt(alphabet.Length - 1)))
            Next
        End Using
        If upper = True Then
            Return pass.ToUpper
        Else
            Return pass
        End If
    End Function

    ''' <summary>
    ''' Shows a centred folder picker and returns the chosen path, or Nothing when the user cancels
    ''' or no name comes back; a missing initial folder falls back to the dialog's default.
    ''' </summary>
    Friend Function GetFolderPath(Optional ByVal initialDir As String = "") As String
        Dim openFolderDialog As New Telerik.WinControls.UI.RadOpenFolderDialog()
        openFolderDialog.InitialDirectory = If(Directory.Exists(initialDir), initialDir, "")
        openFolderDialog.OpenFolderDialogForm.StartPosition = FormStartPosition.CenterScreen
        Dim result As DialogResult = openFolderDialog.ShowDialog()
        If result = DialogResult.OK Then
            Dim folderName = If(openFolderDialog.FileName <> "", openFolderDialog.FileName, Nothing)
            If Not folderName Is Nothing Then
                ' The user selected a folder, and we have its name
                Return folderName
            Else
                Return Nothing
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' File counterpart of GetFolderPath, with the same Nothing-on-cancel contract.
    ''' </summary>
    Friend Function GetFilePath(Optional ByVal initialDir As String = "") As String
        Dim fileDialog As New Telerik.WinControls.UI.RadOpenFileDialog()
        fileDialog.InitialDirectory = If(Directory.Exists(initialDir), initialDir, "")
        fileDialog.OpenFileDialogForm.StartPosition = FormStartPosition.CenterScreen
        Dim result As DialogResult = fileDialog.ShowDialog()
        If result = DialogResult.OK Then
            Dim fileName = If(fileDialog.FileName <> "", fileDialog.FileName, Nothing)
            If fileName IsNot Nothing Then
                ' The user selected a file, and we have its name
                Return fileName
            Else
                Return Nothing
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Looks up a country flag in the local countries table first; on a miss it downloads a small
    ''' PNG by lower-case country code from a public flag service, stores the bytes for next time
    ''' and returns the image. Returns Nothing if the download fails.
    ''' </summary>
    Friend Function GetImageFromCountryCode(countryCode As String) As Image
        Dim sql As String = "SELECT * from countries WHERE code = @code"
        Dim queryParams As New Dictionary(Of String, Object)
        queryParams.Add("@code", countryCode)
        Dim r As DataTableReader = frmMain.ratDB.QueryResultsNew(sql, queryParams)
        Dim countryFlag As Image = Nothing
        If Not r Is Nothing AndAlso r.HasRows Then
            r.Read()
            ' The stored column holds raw PNG bytes, which become an Image through a MemoryStream.
            Dim imageBuffer As Byte() = r("flag_image")

            ' Create a memory stream from the image buffer
            Dim ms As New MemoryStream(imageBuffer)

            ' Create an Image object from the memory stream
            countryFlag = Image.FromStream(ms)
        Else
            Try
                ' Use WebClient to download the image data
                Dim client As New Net.WebClient()
                Dim url As String = "https://flagcdn.com/h20/" & countryCode.ToLower & ".png"
                Dim imageData As Byte() = client.DownloadData(url)
                Dim imageStream = New IO.MemoryStream(imageData)
                Dim flagImage As Image = Image.FromStream(imageStream)

                ' Convert the image to an array of bytes
                Dim imageBytes As Byte() = New IO.MemoryStream(client.DownloadData(url)).ToArray()
                Dim rows As Integer
                Dim dict As New Dictionary(Of String, Object)
                sql = "INSERT INTO countries (code, flag_image) VALUES(@code, @flag_image)"
                dict.Add("@code", countryCode)
                dict.Add("@flag_image", imageBytes)
                rows = frmMain.ratDB.SqlCommand(sql, dict)
                ' A failed insert only goes to the debug output; the downloaded image is still
                ' returned, so the next call will try the download again.
                If Not rows > 0 Then
                    Debug.WriteLine("Error inserting countries, code: " & countryCode)
                End If
                countryFlag = flagImage
            Catch ex As Exception
                RATLog("Unable to retrieve player country flag: " & countryCode.ToLower & ".gif")
            End Try

        End If
        ' The reader is closed on both paths, and only after the cache read has finished.
        If r IsNot Nothing Then
            r.Close()
            r.Dispose()
        End If
        Return countryFlag

    End Function

    ''' <summary>
    ''' Returns the last IPv4 address the host name resolves to, or "?" when there is none; IPv6
    ''' addresses are skipped.
    ''' </summary>
    Friend Function GetMyLocalIP()
        Dim strHostName As String
        Dim strIPAddress As String = "?"
        Dim myiphostentry As IPHostEntry
        strHostName = Dns.GetHostName()
        myiphostentry = Dns.GetHostEntry(strHostName)
        For Each address As IPAddress In myiphostentry.AddressList
            If address.AddressFamily = AddressFamily.InterNetwork Then
                strIPAddress = address.ToString
            End If
        Next
        Return strIPAddress
    End Function
    ''' <summary>
    ''' Fetches a URL as text with a 3-second timeout. Any failure yields "" and is logged only in
    ''' debug mode, so callers cannot tell an error apart from an empty response.
    ''' </summary>
    Friend Function GetWebData(URL As String)
        Dim responseFromServer As String = "" 'be sure we return something, even empty if there is some failure
        Try
            Dim request As WebRequest = WebRequest.Create(URL)
            ' SecurityProtocol is process-wide, so this setting also affects every later web
            ' request in the application.
            Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Ssl3 Or SecurityProtocolType.Tls Or SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls12
            request.Timeout = 3000
            Dim response As WebResponse = request.GetResponse()
            Dim dataStream As Stream = response.GetResponseStream()
            Dim reader As StreamReader = New StreamReader(dataStream)
            responseFromServer = reader.ReadToEnd()
        Catch ex As Exception
            If isDebugMode Then RATLog("Error getting response from GetWebData, URL: " & URL & ", Error: " & ex.Message)
        End Try
        Return responseFromServer
    End Function

    ''' <summary>
    ''' Re-encodes UTF-8 text as ASCII with an empty replacement, so any non-ASCII character is
    ''' dropped. For example "Café" becomes "Caf".
    ''' </summary>
    Friend Function StringToASCII(ByVal inputString As String) As String
        Dim utf8Encoding As Encoding = Encoding.UTF8
        Dim asciiEncoding As Encoding = Encoding.GetEncoding(Encoding.ASCII.EncodingName,
                                                            New EncoderReplacementFallback(String.Empty),
                                                            New DecoderExceptionFallback())

        Return Encoding.ASCII.GetString(Encoding.Convert(utf8Encoding, asciiEncoding, utf8Encoding.GetBytes(inputString)))

    End Function

    ''' <summary>
    ''' Returns True when the pattern matches anywhere in the address; the pattern is not anchored
    ''' unless it anchors itself, and an invalid pattern throws.
    ''' </summary>
    Public Function IsIPRegExMatch(ByVal IPAddress As String, ByVal RegExMatchText As String) As Boolean
        'RegExMatchText example "(192\.168\.).*"
        Dim bReturn As Boolean = False
        Dim re As Regex = New Regex(RegExMatchText)
        Dim m As Match
        m = re.Match(IPAddress)
        If m.Success Then
            bReturn = True
        End If
        Return bReturn
    End Function
    ''' <summary>
    ''' Extracts every file entry of an archive into outputFolder, overwriting existing files, and
    ''' returns False after logging if anything throws. Files written before the failure stay in
    ''' place.
    ''' </summary>
    Public Function unTAR(ByVal tarFilePath As String, ByVal outputFolder As String) As Boolean
        Try
            Using stream As Stream = File.OpenRead(tarFilePath)
                Dim baseFolder As String = Path.GetFullPath(If(String.IsNullOrEmpty(outputFolder), ".", outputFolder))
                ' The trailing separator matters: without it, a base of "C:\out" would also accept
                ' paths in "C:\out2".
                If Not baseFolder.EndsWith(Path.DirectorySeparatorChar.ToString()) Then baseFolder &= Path.DirectorySeparatorChar
                ' ReaderFactory detects the archive format from the stream content, not from the
                ' file extension.
                Dim reader As IReader = ReaderFactory.Open(stream, Nothing)
                While reader.MoveToNextEntry
                    If Not reader.Entry.IsDirectory Then
                        Dim entryKey As String = If(reader.Entry.Key, "")
                        ' Each entry key is resolved to an absolute path; keys containing ".." or
                        ' rooted paths that land outside the base folder are skipped below.
                        Dim entryPath As String = Path.GetFullPath(Path.Combine(baseFolder, entryKey))
                        If Not entryPath.StartsWith(baseFolder, StringComparison.OrdinalIgnoreCase) Then
                            RATLog("Skipping archive entry outside of the output folder: " & entryKey)
                            Continue While
                        End If
                        Dim options As New SharpCompress.Common.ExtractionOptions()
                        options.ExtractFullPath = True
                        options.Overwrite = True  ' This is false by default and will throw an exception if a file already exists.
                        ' when I check the output folder all existing files belong to this game version and I want them updated anyway
                        reader.WriteEntryToDirectory(outputFolder, options)
                    End If
                End While
            End Using
        Catch ex As Exception
            RATLog("Error extracting " & tarFilePath & ": " & ex.Message)
            RATLog("Make sure that the game server is stopped, as files in use cannot be overwritten, then try again.")
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Compares the installed version with a version text file downloaded from the project's web
    ''' site after removing the dots from both. With ShowPopup it tells the user the result and can
    ''' open the download page. Any error logs a hint and returns False.
    ''' </summary>
    Friend Function RATUpdateCheck(Optional ByVal ShowPopup As Boolean = False) As Boolean
        'Check the server for the current Version of the rat by comparing 2 numbers (the one on server is expected to be a higher number then the one installed)
        'Compare both numbers by removing the dot in the version
        '4.0.0.0 = 4000 (server version) > 3905 (current version) => new version is available
        Dim isUpdateAvailable As Boolean = False
        Try


            Dim request As WebRequest = WebRequest.Create("https://www.beldelio.net/files/rat4_version.txt")
            Dim response As WebResponse = request.GetResponse()
            Dim dataStream As IO.Stream = response.GetResponseStream()
            Dim reader As New IO.StreamReader(dataStream)
            Dim server_version = reader.ReadToEnd()
            Dim current_version As Integer = Application.ProductVersion.Replace(".", "")
            Dim popupMsg As String = ""

            ' Only an HTTP 200 answer is evaluated; any other status leaves isUpdateAvailable
            ' False.
            If CType(response, HttpWebResponse).StatusCode = HttpStatusCode.OK Then
                Dim server_version_int As Integer = CInt(server_version.Replace(".", ""))
                If server_version_int > current_version Then
                    popupMsg = "There is a new version of RAT available!" & vbNewLine &
                        "Your version: " & current_version & ", New version: " & server_version_int
                    isUpdateAvailable = True
                Else
                    isUpdateAvailable = False
                End If
            End If

            If ShowPopup AndAlso isUpdateAvailable Then
                If RadMessageBox.Show(frmMain, "There is a new update available for RAT!  Would you like to visit the download page now?", "RAT Upgrade", MessageBoxButtons.YesNo, RadMessageIcon.Info) = DialogResult.Yes Then
                    Process.Start("https://www.beldelio.net/resources/rat-4.18/updates")
                End If

            ElseIf ShowPopup AndAlso Not isUpdateAvailable Then
                RadMessageBox.Show(frmMain, "You are already using the most recent verison of RAT.", "RAT Upgrade", MessageBoxButtons.OK, RadMessageIcon.Info)
            End If
        Catch ex As Exception
            RATLog("Error performing RAT update check, make sure you aren't behind a firewall, etc.  Error: " & ex.Message)
            Return False
        End Try
        Return isUpdateAvailable
    End Function

    ' Return the distance between the point (x, y) and the
    ' line segment with endpoints (x1, y1) and (x2, y2)
    Public Function GetDistance(ByVal x As Double, ByVal y As Double,
ByVal x1 As Double, ByVal y1 As Double,
ByVal x2 As Double, ByVal y2 As Double) _
As Double
        ' (px, py) is the point relative to the segment start and (dx, dy) is the segment
        ' direction; t below is the projection's position along the segment, where 0 is the start
        ' and 1 is the end.
        Dim px As Double = x - x1
        Dim py As Double = y - y1

        Dim dx As Double = x2 - x1
        Dim dy As Double = y2 - y1

        Dim len_sq As Double = dx * dx + dy * dy

        Dim t As Double

        ' See if it's a point.
        If len_sq = 0 Then
            ' A zero-length segment forces t below 0, so the distance is measured to the start
            ' point.
            t = -1
        Else
            ' Example: point (1,1) and segment (0,0)-(2,0) give len_sq 4 and t = 2/4 = 0.5, so the
            ' closest point is (1,0) and the distance is 1.
            t = (px * dx + py * dy) / len_sq
        End If

        Dim closest_x As Double
        Dim closest_y As Double

        If t < 0 Then
            ' Off the start.
            closest_x = x1
            closest_y = y1
        ElseIf t > 1 Then
            ' Off the end.
            closest_x = x2
            closest_y = y2
        Else
            ' Projection onto the segment.
            closest_x = x1 + t * dx
            closest_y = y1 + t * dy
        End If

        Dim dist_x As Double = x - closest_x
        Dim dist_y As Double = y - closest_y
        Return Math.Sqrt(dist_x * dist_x + dist_y * dist_y)
    End Function
    ''' <summary>
    ''' Replaces each character outside letters, digits and underscore with "_", so "a-b c" becomes
    ''' "a_b_c"; a Nothing input makes Regex throw, which is caught and returns "".
    ''' </summary>
    Public Function CleanString(ByVal inputString As String) As String
        Try
            Dim pattern = "[^a-zA-Z0-9_]"
            Return Regex.Replace(inputString, pattern, "_")
        Catch ex As Exception
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Scales the form by the horizontal DPI factor relative to 96, for example 144 DPI gives 1.5.
    ''' At 96 DPI or below the factor stays 1.
    ''' </summary>
    Public Sub ScaleForm(ByVal WindowsForm As System.Windows.Forms.Form)
        Using graphic = WindowsForm.CreateGraphics
            Dim CurrentScalingFactorX As Single = 1.0F
            Dim CurrentScalingFactorY As Single = 1.0F

            If graphic.DpiX > 96 Then CurrentScalingFactorX = graphic.DpiX / 96.0F

            ' Scaling is applied only when the designer's auto-scale dimensions equal the current
            ' ones, that is, when auto-scaling has not already adjusted the form.
            If WindowsForm.AutoScaleDimensions = WindowsForm.CurrentAutoScaleDimensions Then
                WindowsForm.Scale(CurrentScalingFactorX)
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Reads the ignore list from the data folder, one entry per line; a missing file gives an
    ''' empty list.
    ''' </summary>
    Public Function ReadConsoleIgnoreList() As List(Of String)
        Dim ret As New List(Of String)
        Dim fileName As String = GetRATDataFolder() & "\logIgnoreList.txt"
        If System.IO.File.Exists(fileName) Then ret = IO.File.ReadAllLines(fileName).ToList
        Return ret
    End Function

    ''' <summary>
    ''' Recursively copies files and then subfolders into destDir, creating folders as needed. With
    ''' overwrite False an existing target file makes CopyTo throw.
    ''' </summary>
    Public Sub CopyDirectory(ByVal sourceDir As String, ByVal destDir As String, Optional ByVal overwrite As Boolean = False)
        Try
            ' Check if the source directory exists
            If Not Directory.Exists(sourceDir) Then
                Throw New DirectoryNotFoundException($"Source directory does not exist: {sourceDir}")
            End If

            ' Create the destination directory if it doesn't exist
            If Not Directory.Exists(destDir) Then
                Directory.CreateDirectory(destDir)
            End If

            ' Copy all files from the source directory to the destination directory
            For Each filePath As String In Directory.GetFiles(sourceDir)
                Dim info As New FileInfo(filePath)
                Dim destFilePath As String = Path.Combine(destDir, info.Name)
                info.CopyTo(destFilePath, overwrite)
            Next

            ' Recursively copy all subdirectories
            For Each subDir As String In Directory.GetDirectories(sourceDir)
                Dim dirName As String = Path.GetFileName(subDir)
                Dim destDirPath As String = Path.Combine(destDir, dirName)
                CopyDirectory(subDir, destDirPath, overwrite)
            Next
        Catch ex As Exception
            ' Every failure, including the missing-source case, is rethrown as an IOException;
            ' recursive calls wrap again, so nested errors arrive as layered IOExceptions.
            Throw New IOException($"Error copying directory: {ex.Message}", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Resolves an address to its host entry asynchronously; an unresolvable address yields an
    ''' empty IPHostEntry rather than an exception.
    ''' </summary>
    Public Async Function GetDnsInfo(ipAddress As String) As Task(Of IPHostEntry)
        Dim ipAddressDNS As New IPHostEntry
        Dim ex As Exception

        Try
            ipAddressDNS = Await Dns.GetHostEntryAsync(ipAddress)
        Catch ex
            ' throws an exception if not resolvable, so just ignore it
        End Try
        Return ipAddressDNS
    End Function

End Module
End Namespace
