Imports System
Imports System.Net
Imports System.Management
Imports System.Data.SQLite
Imports System.Data
Imports System.Text


''' <summary>
''' Represents one user record kept on a remote server. Every method POSTs a form-encoded body to
''' the same endpoint and echoes the status and body to the console. Network or parsing failures are
''' swallowed, so callers see default values instead of exceptions.
''' </summary>
Public Class clsUser
    Private m_UserID As Integer
    Private m_Name As String
    Private m_Email As String
    Private m_Active As Boolean
    ''' <summary>
    ''' Set only by ReadUser, from the fifth semicolon-separated field of the get-user response.
    ''' </summary>
    Private m_TrialWebsiteNo As Short
    ''' <summary>
    ''' Whole days from now until the license date that ReadUser receives. It is negative once that
    ''' date has passed.
    ''' </summary>
    Private m_TrialDays As Short

    ''' <summary>
    ''' Sent to the server as its integer value by AddToWebLog, e.g. failure is posted as 3.
    ''' </summary>
    Enum StatusType
        unknown = 1
        success = 2
        failure = 3
    End Enum

    ''' <summary>
    ''' Also posted as an integer, e.g. backup_download becomes "5" in the insert-log body.
    ''' </summary>
    Enum ActionType
        unknown = 1
        login = 2
        backup = 3
        download = 4
        backup_download = 5
    End Enum

    Public Property UserID As Integer
        Get
            Return m_UserID
        End Get
        Set(ByVal value As Integer)
            m_UserID = value
        End Set
    End Property
    Public ReadOnly Property Name As String
        Get
            Return m_Name
        End Get
    End Property
    Public ReadOnly Property Email As String
        Get
            Return m_Email
        End Get
    End Property
    ''' <summary>
    ''' The Boolean field is returned through an implicit conversion, so callers get the text "True"
    ''' or "False".
    ''' </summary>
    Public ReadOnly Property Active As String
        Get
            Return m_Active
        End Get
    End Property
    Public ReadOnly Property TrialWebsiteNo As Short
        Get
            Return m_TrialWebsiteNo
        End Get
    End Property
    Public ReadOnly Property TrialDays As Short
        Get
            Return m_TrialDays
        End Get
    End Property


    ''' <summary>
    ''' For an Integer, comparing with Nothing is the same as comparing with 0. Passing 0 registers
    ''' or looks up the user for this machine's hardware ID; any other value loads that user
    ''' directly.
    ''' </summary>
    Public Sub New(ByVal _id As Integer)
        If _id = Nothing Then
            m_UserID = NewUser()

            ' NewUser returns 0 when registration or lookup fails. In that case the profile is not
            ' read and every field keeps its default.
            If m_UserID > 0 Then
                ReadUser(m_UserID)
            End If
        Else
            m_UserID = _id
            ReadUser(_id)
        End If
    End Sub

    ''' <summary>
    ''' Makes two requests in a fixed order: first insert-user, then get-userid for the same
    ''' hardware ID. The insert step's response and any exception it raises are ignored, so an
    ''' already registered machine still reaches the lookup. Returns the server's user ID, or 0 on
    ''' any failure.
    ''' </summary>
    Public Function NewUser() As Integer
        ' Sets the function's return value to 0, which is what Return sends back if the lookup
        ' below never assigns it.
        NewUser = Nothing

        Dim HardwareID As New clsHardwareID
        Dim str_HardwareID As String = HardwareID.getHardwareID()

        Try
            'ADD USER IF NOT EXISTS
            Dim request As WebRequest = WebRequest.Create("http://www.backup-service.example/webup/webup.php")
            request.Method = "POST"
            ' Proposes a license date 30 days after the current day, written as four-digit year,
            ' month and day.
            Dim postData As String = "code=YOUR_API_CODE&post_type=insert-user&hardware_id=" & str_HardwareID & "&license=" & Date.Now.AddDays(30).ToString("yyyy-MM-dd")
            Dim byteArray As Byte() = Encoding.UTF8.GetBytes(postData)
            request.ContentType = "application/x-www-form-urlencoded"
            request.ContentLength = byteArray.Length
            Dim dataStream As System.IO.Stream = request.GetRequestStream()
            dataStream.Write(byteArray, 0, byteArray.Length)
            dataStream.Close()
            Dim response As WebResponse = request.GetResponse()
            Console.WriteLine(CType(response, HttpWebResponse).StatusDescription)
            dataStream = response.GetResponseStream()
            Dim reader As New System.IO.StreamReader(dataStream)
            Console.WriteLine(reader.ReadToEnd())
            reader.Close()
            dataStream.Close()
            response.Close()
        Catch ex As Exception
        End Try


        Try
            'GET USER_ID
            Dim request As WebRequest = WebRequest.Create("http://www.backup-service.example/webup/webup.php")
            request.Method = "POST"
            Dim postData As String = "code=YOUR_API_CODE&post_type=get-userid&hardware_id=" & str_HardwareID
            Dim byteArray As Byte() = Encoding.UTF8.GetBytes(postData)
            request.ContentType = "application/x-www-form-urlencoded"
            request.ContentLength = byteArray.Length
            Dim dataStream As System.IO.Stream = request.GetRequestStream()
            dataStream.Write(byteArray, 0, byteArray.Length)
            dataStream.Close()
            Dim response As WebResponse = request.GetResponse()
            Console.WriteLine(CType(response, HttpWebResponse).StatusDescription)
            dataStream = response.GetResponseStream()
            Dim reader As New System.IO.StreamReader(dataStream)
            Dim response_string As String = reader.ReadToEnd()
            Console.WriteLine(response_string)

            ' Any occurrence of "error" in the body counts as failure and leaves the return value
            ' at 0.
            If Not response_string.Contains("error") Then
                ' Takes the second semicolon-separated field and the text after its first colon.
                ' For a body "x:1;y:42", this gives "42", which VB converts implicitly to 42. A
                ' non-numeric value throws, the Catch swallows it, and 0 is returned.
                Dim _userid As Integer = response_string.Split(";")(1).Split(":")(1)

                NewUser = _userid
            End If

            ' Runs only if parsing succeeded, because an exception above jumps straight to the
            ' Catch.
            reader.Close()
            dataStream.Close()
            response.Close()
        Catch ex As Exception
        End Try

        Return NewUser
    End Function

    ''' <summary>
    ''' Loads the profile for a known user ID by splitting the response on semicolons and taking the
    ''' text after the first colon in each field. Fields are used by index: 1 name, 2 email, 3
    ''' license value, 4 active flag, 5 trial website number, 6 license date.
    ''' </summary>
    Private Sub ReadUser(ByVal _id As Integer)
        Try
            Dim request As WebRequest = WebRequest.Create("http://www.backup-service.example/webup/webup.php")
            request.Method = "POST"
            Dim postData As String = "code=YOUR_API_CODE&post_type=get-user&user_id=" & _id
            Dim byteArray As Byte() = Encoding.UTF8.GetBytes(postData)
            request.ContentType = "application/x-www-form-urlencoded"
            request.ContentLength = byteArray.Length
            Dim dataStream As System.IO.Stream = request.GetRequestStream()
            dataStream.Write(byteArray, 0, byteArray.Length)
            dataStream.Close()
            Dim response As WebResponse = request.GetResponse()
            Console.WriteLine(CType(response, HttpWebResponse).StatusDescription)
            dataStream = response.GetResponseStream()
            Dim reader As New System.IO.StreamReader(dataStream)
            Dim response_string As String = reader.ReadToEnd()
            Console.WriteLine(response_string)

            If Not response_string.Contains("error") Then
                Dim return_string() As String = response_string.Split(";")

                ' Name and email are trimmed. The flag and the number below go through VB's
                ' implicit string conversion instead.
                m_Name = Trim(return_string(1).Split(":")(1))
                m_Email = Trim(return_string(2).Split(":")(1))
                ' The conversion to Boolean throws on text that is neither a Boolean word nor a
                ' number. Fields assigned before the failing one keep their new values; later ones
                ' keep their old values.
                m_Active = return_string(4).Split(":")(1)
                m_TrialWebsiteNo = return_string(5).Split(":")(1)

                Dim license As New clsLicensing(return_string(3).Split(":")(1))
                ' Parsed with the current culture's date rules through implicit conversion.
                Dim _licenseDate As Date = Trim(return_string(6).Split(":")(1))

                ' DateDiff returns a Long, and it is narrowed to Short here. A license date ten
                ' days ahead gives a positive count near 10, and a past date gives a negative one.
                m_TrialDays = DateDiff(DateInterval.Day, Date.Now, _licenseDate)
            End If

            reader.Close()
            dataStream.Close()
            response.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Sends the full contact record for the current m_UserID. The user ID must already be set, by
    ''' the constructor or the UserID property, before this is called.
    ''' </summary>
    Public Function EditUser(ByVal _firstName As String, ByVal _lastName As String, ByVal _company As String, _
                             ByVal _address As String, _
                             ByVal _postalCode As String, _
                             ByVal _city As String, ByVal _country As String, _
                             ByVal _phone As String, ByVal _email As String) As Boolean
        ' Sets the default result to False. Every path below also returns explicitly.
        EditUser = Nothing

        Try
            Dim request As WebRequest = WebRequest.Create("http://www.backup-service.example/webup/webup.php")
            request.Method = "POST"

            ' Each value is escaped with Uri.EscapeDataString, so spaces, "&" or "=" inside a
            ' field cannot split or corrupt the form body.
            Dim postData As String = "code=YOUR_API_CODE&post_type=update-user&firstname=" & Uri.EscapeDataString(_firstName) & _
                                    "&lastname=" & Uri.EscapeDataString(_lastName) & "&company=" & Uri.EscapeDataString(_company) & _
                                    "&address=" & Uri.EscapeDataString(_address) & "&postalcode=" & Uri.EscapeDataString(_postalCode) & _
                                    "&city=" & Uri.EscapeDataString(_city) & _
                                    "&country=" & Uri.EscapeDataString(_country) & _
                                    "&phone=" & Uri.EscapeDataString(_phone) & "&email=" & Uri.EscapeDataString(_email) & _
                                    "&user_id=" & m_UserID

            Dim byteArray As Byte() = Encoding.UTF8.GetBytes(postData)
            request.ContentType = "application/x-www-form-urlencoded"
            request.ContentLength = byteArray.Length
            Dim dataStream As System.IO.Stream = request.GetRequestStream()
            dataStream.Write(byteArray, 0, byteArray.Length)
            dataStream.Close()
            Dim response As WebResponse = request.GetResponse()
            Console.WriteLine(CType(response, HttpWebResponse).StatusDescription)
            dataStream = response.GetResponseStream()
            Dim reader As New System.IO.StreamReader(dataStream)
            Dim responseFromServer As String = reader.ReadToEnd()
            Console.WriteLine(responseFromServer)
            reader.Close()
            dataStream.Close()
            response.Close()

            ' Success means only that the word "error" appears nowhere in the response body.
            If Not responseFromServer.Contains("error") Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Records one log entry for the current user, stamped with local time to the second. The
    ''' result is printed and never returned, so a failed log write is silent to the caller.
    ''' </summary>
    Public Sub AddToWebLog(ByVal websites As String, ByVal action As ActionType, ByVal status As StatusType)
        Try
            Dim request As WebRequest = WebRequest.Create("http://www.backup-service.example/webup/webup.php")
            request.Method = "POST"

            ' The enums are concatenated as numbers. For example, ActionType.login with
            ' StatusType.success yields "&action=2&status=2".
            Dim postData As String = "code=YOUR_API_CODE&post_type=insert-log&user_id=" & m_UserID & _
                                    "&date=" & System.DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & _
                                    "&websites=" & Uri.EscapeDataString(websites) & _
                                    "&action=" & action & _
                                    "&status=" & status

            Dim byteArray As Byte() = Encoding.UTF8.GetBytes(postData)
            request.ContentType = "application/x-www-form-urlencoded"
            request.ContentLength = byteArray.Length
            Dim dataStream As System.IO.Stream = request.GetRequestStream()
            dataStream.Write(byteArray, 0, byteArray.Length)
            dataStream.Close()
            Dim response As WebResponse = request.GetResponse()
            Console.WriteLine(CType(response, HttpWebResponse).StatusDescription)
            dataStream = response.GetResponseStream()
            Dim reader As New System.IO.StreamReader(dataStream)
            Dim responseFromServer As String = reader.ReadToEnd()
            Console.WriteLine(responseFromServer)

            ' All three closes are skipped if any earlier step throws.
            reader.Close()
            dataStream.Close()
            response.Close()
        Catch ex As Exception
        End Try
    End Sub

End Class
