' Holds one user's saved preferences as pairs of IDs and descriptions, plus a run-on-wakeup flag
' and audit fields, and stores them as XML in a separate file for each user. The file name is
' built from a shared prefix and the session's LoginUserName, so each login reads and writes only
' its own file. GetUserPref loads that file, and on first use it creates one holding a default
' instance. SaveUserPref overwrites the file with the instance it is given. XmlSerializer handles
' both directions, so each public property with both Get and Set here is written to the file and
' read back from it.
Imports System.IO
Imports System.Xml.Serialization

Public Class UserPref
    ''' <summary>
    ''' Backing fields start at their type defaults. A new preference object therefore has 0 for
    ''' every ID and flag, Nothing for every description and DateTime.MinValue for both dates, and
    ''' that is the state GetUserPref writes and returns for a user who has no file yet.
    ''' </summary>
    Private _CREATED_BY As Integer, _CREATED_DT As DateTime, _UPDATED_BY As Integer, _UPDATED_DT As DateTime
    ''' <summary>
    ''' Each ID field is paired with a description string, but nothing in this class keeps the two
    ''' in step, so a caller that changes an ID must also set the matching description.
    ''' </summary>
    Private _PLATE_STATE_ID As Integer, _PLATE_STATE_DESC As String, _PLATE_TYPE_ID As Integer, _PLATE_TYPE_DESC As String, _PLATE_EXP_YEAR As String, _VEH_STYLE_ID As Integer, _VEH_STYLE_DESC As String, _VIOLATION_ID As Integer, _VIOLATION_DESC As String, _LOCATION_ID As Integer, _LOCATION_DESC As String, _COMMENT_ID As Integer, _COMMENT_DESC As String, _PRINTER_ID As Integer, _PRINTER_DESC As String, _PRINTER_MAC_ADDRESS As String, _RUN_ON_WAKEUP As Integer
    ''' <summary>
    ''' These are plain pass-through properties. XmlSerializer includes a property only when it has
    ''' both a Get and a Set, so removing a setter silently drops that value from saved preferences.
    ''' </summary>
    Public Property PLATE_STATE_ID() As Integer
        Get
            Return _PLATE_STATE_ID
        End Get
        Set(ByVal value As Integer)
            _PLATE_STATE_ID = Value
        End Set
    End Property
    Public Property PLATE_STATE_DESC() As String
        Get
            Return _PLATE_STATE_DESC
        End Get
        Set(ByVal value As String)
            _PLATE_STATE_DESC = Value
        End Set
    End Property
    Public Property PLATE_TYPE_ID() As Integer
        Get
            Return _PLATE_TYPE_ID
        End Get
        Set(ByVal value As Integer)
            _PLATE_TYPE_ID = Value
        End Set
    End Property
    Public Property PLATE_TYPE_DESC() As String
        Get
            Return _PLATE_TYPE_DESC
        End Get
        Set(ByVal value As String)
            _PLATE_TYPE_DESC = Value
        End Set
    End Property
    ''' <summary>
    ''' The expiry year is kept as text rather than a number, so whatever string is assigned,
    ''' including an empty one, is saved and restored unchanged.
    ''' </summary>
    Public Property PLATE_EXP_YEAR() As String
        Get
            Return _PLATE_EXP_YEAR
        End Get
        Set(ByVal value As String)
            _PLATE_EXP_YEAR = Value
        End Set
    End Property
    Public Property VEH_STYLE_ID() As Integer
        Get
            Return _VEH_STYLE_ID
        End Get
        Set(ByVal value As Integer)
            _VEH_STYLE_ID = Value
        End Set
    End Property
    Public Property VEH_STYLE_DESC() As String
        Get
            Return _VEH_STYLE_DESC
        End Get
        Set(ByVal value As String)
            _VEH_STYLE_DESC = Value
        End Set
    End Property
    Public Property VIOLATION_ID() As Integer
        Get
            Return _VIOLATION_ID
        End Get
        Set(ByVal value As Integer)
            _VIOLATION_ID = Value
        End Set
    End Property
    Public Property VIOLATION_DESC() As String
        Get
            Return _VIOLATION_DESC
        End Get
        Set(ByVal value As String)
            _VIOLATION_DESC = Value
        End Set
    End Property
    Public Property LOCATION_ID() As Integer
        Get
            Return _LOCATION_ID
        End Get
        Set(ByVal value As Integer)
            _LOCATION_ID = Value
        End Set
    End Property
    Public Property LOCATION_DESC() As String
        Get
            Return _LOCATION_DESC
        End Get
        Set(ByVal value As String)
            _LOCATION_DESC = Value
        End Set
    End Property
    Public Property COMMENT_ID() As Integer
        Get
            Return _COMMENT_ID
        End Get
        Set(ByVal value As Integer)
            _COMMENT_ID = Value
        End Set
    End Property
    Public Property COMMENT_DESC() As String
        Get
            Return _COMMENT_DESC
        End Get
        Set(ByVal value As String)
            _COMMENT_DESC = Value
        End Set
    End Property
    Public Property PRINTER_ID() As Integer
        Get
            Return _PRINTER_ID
        End Get
        Set(ByVal value As Integer)
            _PRINTER_ID = Value
        End Set
    End Property
    Public Property PRINTER_DESC() As String
        Get
            Return _PRINTER_DESC
        End Get
        Set(ByVal value As String)
            _PRINTER_DESC = Value
        End Set
    End Property
    Public Property PRINTER_MAC_ADDRESS() As String
        Get
            Return _PRINTER_MAC_ADDRESS
        End Get
        Set(ByVal value As String)
            _PRINTER_MAC_ADDRESS = Value
        End Set
    End Property
    ''' <summary>
    ''' This is an Integer rather than a Boolean, so any value, not just 0 or 1, is stored and
    ''' round-trips unchanged.
    ''' </summary>
    Public Property RUN_ON_WAKEUP() As Integer
        Get
            Return _RUN_ON_WAKEUP
        End Get
        Set(ByVal value As Integer)
            _RUN_ON_WAKEUP = value
        End Set
    End Property
    'Property for Created By
    Public Property CREATED_BY() As Integer
        Get
            ' GetUserPref and SaveUserPref never fill in the four audit properties. They hold
            ' whatever the caller assigned, or 0 and DateTime.MinValue if nothing did.
            Return _CREATED_BY
        End Get
        Set(ByVal value As Integer)
            _CREATED_BY = Value
        End Set
    End Property
    'Property for Created Date
    Public Property CREATED_DT() As DateTime
        Get
            Return _CREATED_DT
        End Get
        Set(ByVal value As DateTime)
            _CREATED_DT = value
        End Set
    End Property
    'Property for Updated By
    Public Property UPDATED_BY() As Integer
        Get
            Return _UPDATED_BY
        End Get
        Set(ByVal value As Integer)
            _UPDATED_BY = value
        End Set
    End Property

    'Property for Updated Date
    Public Property UPDATED_DT() As DateTime
        Get
            Return _UPDATED_DT
        End Get
        Set(ByVal value As DateTime)
            _UPDATED_DT = value
        End Set
    End Property

    ''' <summary>
    ''' Because this member is Shared, XmlSerializer skips it and it never appears in a user's file.
    ''' The login name is appended with no extension, so user "abc" gives "XMLData\USER_PREF_abc",
    ''' which is then passed through DBUtil.GetXmlPath. Changing this prefix points every user at a
    ''' new, empty preference file.
    ''' </summary>
    Public Shared XML_FILENAME As String = "XMLData\USER_PREF_"
    ''' <summary>
    ''' Reads the current login's preferences. If no file exists, it writes a default instance to a
    ''' new file and returns that same instance. Otherwise it deserializes the file, and malformed
    ''' or truncated XML makes Deserialize throw InvalidOperationException back to the caller.
    ''' </summary>
    Public Shared Function GetUserPref() As PellaLia.UserPref
        Dim nSessionVariables As SessionVariables = SessionVariables.GetSingleton
        If Not File.Exists(DBUtil.GetXmlPath(XML_FILENAME & nSessionVariables.LoginUserName)) Then
            ' The Using block disposes the stream after the Return value is captured, so the
            ' default file is flushed and closed before the caller receives the object.
            Using FS As New FileStream(DBUtil.GetXmlPath(XML_FILENAME & nSessionVariables.LoginUserName), FileMode.Create)
                Dim mySerializer As XmlSerializer = New XmlSerializer(GetType(PellaLia.UserPref))
                Dim tmp As New PellaLia.UserPref
                mySerializer.Serialize(FS, tmp)
                Return tmp
            End Using
        Else
            Using FS As New FileStream(DBUtil.GetXmlPath(XML_FILENAME & nSessionVariables.LoginUserName), FileMode.Open)
                Dim mySerializer As XmlSerializer = New XmlSerializer(GetType(PellaLia.UserPref))
                ' Deserialize builds a new object through the parameterless constructor and then
                ' sets only the properties whose elements appear in the XML. Any element missing
                ' from an older file leaves that property at its default.
                Return CType(mySerializer.Deserialize(FS), PellaLia.UserPref)
            End Using
        End If

    End Function
    ''' <summary>
    ''' Writes the given preferences over the current login's file and returns True. There is no
    ''' path that returns False, so a failure reaches the caller as an exception from FileStream or
    ''' Serialize.
    ''' </summary>
    Public Shared Function SaveUserPref(ByVal _UserPref As PellaLia.UserPref) As Boolean
        Dim nSessionVariables As SessionVariables = SessionVariables.GetSingleton
        If Not File.Exists(DBUtil.GetXmlPath(XML_FILENAME & nSessionVariables.LoginUserName)) Then
            Using FS As New FileStream(DBUtil.GetXmlPath(XML_FILENAME & nSessionVariables.LoginUserName), FileMode.Create)
                Dim mySerializer As XmlSerializer = New XmlSerializer(GetType(PellaLia.UserPref))
                Dim tmp As New PellaLia.UserPref
                mySerializer.Serialize(FS, tmp)
            End Using
        End If

        ' FileMode.Create truncates an existing file. Without that, a new document shorter than
        ' the old one would leave stale trailing XML, and the next GetUserPref would fail to parse
        ' it.
        Using FS As New FileStream(DBUtil.GetXmlPath(XML_FILENAME & nSessionVariables.LoginUserName), FileMode.Create)
            Dim mySerializer As XmlSerializer = New XmlSerializer(GetType(PellaLia.UserPref))
            mySerializer.Serialize(FS, _UserPref)
            Return True
        End Using
    End Function

End Class
