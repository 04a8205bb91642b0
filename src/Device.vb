' Holds the handheld's single device record and moves it between memory and HH_DEVICE_TB.xml with
' XmlSerializer, which takes its element names from the public property names.
' DBUtil.GenerateCitationNbr reads the same file as a DataSet, copies row 0 into a Device, raises
' LAST_TICKET_NBR_SYNC by one and writes it back through SaveDevice. Because of that, the property
' names must keep matching the column names it asks for. GetDevice is the reading side and creates
' a default file when none exists. Each call opens and closes the file on its own.
Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO

Public Class Device
    ''' <summary>
    ''' Resolved once, when the class is first used, to the assembly folder's
    ''' XMLData\HH_DEVICE_TB.xml through DBUtil.GetXmlPath. It is a public writable field, so every
    ''' read and write here goes to whatever path it holds at call time.
    ''' </summary>
    Public Shared XML_FILENAME As String = DBUtil.GetXmlPath(DBUtil.XML_HH_DEVICE_TB)

    Private _AGENCY_CD As String
    Private _DEVICE_ID As Integer
    Private _DEVICE_CD As String
    Private _DEVICE_DESC As String
    Private _USER_ID As Integer
    Private _ACTIVE_IND As String
    Private _LAST_TICKET_SYNC_DATE As DateTime
    ''' <summary>
    ''' This is the counter behind citation numbers: GenerateCitationNbr reads it, adds one and
    ''' saves. A stored 41 becomes 42 and appears as "00042" at the end of the number.
    ''' </summary>
    Private _LAST_TICKET_NBR_SYNC As Integer
    Private _LAST_LOOKUP_SYNC_DATE As DateTime
    Private _HH_UNIQUE_DEVICE_ID As String
    Private _CREATED_BY As Integer
    Private _CREATED_DT As DateTime
    Private _UPDATED_BY As Integer
    Private _UPDATED_DT As DateTime

    Public Property AGENCY_CD() As String
        Get
            Return Me._AGENCY_CD
        End Get
        Set(ByVal Value As String)
            Me._AGENCY_CD = Value
        End Set
    End Property

    Public Property DEVICE_ID() As Integer
        Get
            Return Me._DEVICE_ID
        End Get
        Set(ByVal Value As Integer)
            Me._DEVICE_ID = Value
        End Set
    End Property

    Public Property DEVICE_CD() As String
        Get
            Return Me._DEVICE_CD
        End Get
        Set(ByVal Value As String)
            Me._DEVICE_CD = Value
        End Set
    End Property

    Public Property DEVICE_DESC() As String
        Get
            Return Me._DEVICE_DESC
        End Get
        Set(ByVal Value As String)
            Me._DEVICE_DESC = Value
        End Set
    End Property

    Public Property USER_ID() As Integer
        Get
            Return Me._USER_ID
        End Get
        Set(ByVal Value As Integer)
            Me._USER_ID = Value
        End Set
    End Property

    Public Property ACTIVE_IND() As String
        Get
            Return Me._ACTIVE_IND
        End Get
        Set(ByVal Value As String)
            Me._ACTIVE_IND = Value
        End Set
    End Property

    Public Property LAST_TICKET_SYNC_DATE() As DateTime
        Get
            Return Me._LAST_TICKET_SYNC_DATE
        End Get
        Set(ByVal Value As DateTime)
            Me._LAST_TICKET_SYNC_DATE = Value
        End Set
    End Property

    Public Property LAST_TICKET_NBR_SYNC() As Integer
        Get
            Return Me._LAST_TICKET_NBR_SYNC
        End Get
        Set(ByVal Value As Integer)
            Me._LAST_TICKET_NBR_SYNC = Value
        End Set
    End Property

    Public Property LAST_LOOKUP_SYNC_DATE() As DateTime
        Get
            Return Me._LAST_LOOKUP_SYNC_DATE
        End Get
        Set(ByVal Value As DateTime)
            Me._LAST_LOOKUP_SYNC_DATE = Value
        End Set
    End Property

    Public Property HH_UNIQUE_DEVICE_ID() As String
        Get
            Return Me._HH_UNIQUE_DEVICE_ID
        End Get
        Set(ByVal Value As String)
            Me._HH_UNIQUE_DEVICE_ID = Value
        End Set
    End Property

    Public Property CREATED_BY() As Integer
        Get
            Return Me._CREATED_BY
        End Get
        Set(ByVal Value As Integer)
            Me._CREATED_BY = Value
        End Set
    End Property

    Public Property CREATED_DT() As DateTime
        Get
            Return Me._CREATED_DT
        End Get
        Set(ByVal Value As DateTime)
            Me._CREATED_DT = Value
        End Set
    End Property

    Public Property UPDATED_BY() As Integer
        Get
            Return Me._UPDATED_BY
        End Get
        Set(ByVal Value As Integer)
            Me._UPDATED_BY = Value
        End Set
    End Property

    Public Property UPDATED_DT() As DateTime
        Get
            Return Me._UPDATED_DT
        End Get
        Set(ByVal Value As DateTime)
            Me._UPDATED_DT = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the stored device. When the file is absent, it first writes a Device with every
    ''' member at its default (0, DateTime.MinValue, Nothing) and returns that same object. A file
    ''' that exists but cannot be parsed makes Deserialize throw to the caller.
    ''' </summary>
    Public Shared Function GetDevice() As Device
        'If the file does not exist. Then, we need to create it with default data
        If File.Exists(XML_FILENAME) <> True Then
            Using _Stream As FileStream = New FileStream(XML_FILENAME,
                        FileMode.Create)
                Dim _Serializer As XmlSerializer = New XmlSerializer(
                                    GetType(Device))
                Dim objDevice As New Device

                _Serializer.Serialize(_Stream, objDevice)
                Return objDevice
            End Using
        Else
            'else return assocaited xml file
            Using _Stream As FileStream = New FileStream(XML_FILENAME,
                        FileMode.Open)
                Dim _Serializer As XmlSerializer = New XmlSerializer(
                                    GetType(Device))
                ' Deserialize returns Object. The conversion on return relies on Option Strict
                ' being off in this file.
                Return _Serializer.Deserialize(_Stream)
            End Using
        End If
    End Function

    ''' <summary>
    ''' Replaces the file with a full serialization of _Device. It returns True or throws, never
    ''' False, so in GenerateCitationNbr a failure reaches its Catch and gives "***Error***" plus
    ''' the message.
    ''' </summary>
    Public Shared Function SaveDevice(ByVal _Device As Device) As Boolean

        ' FileMode.Create below already truncates the file, so the delete only matters in one
        ' case: if opening or writing then fails, no old copy remains.
        If File.Exists(XML_FILENAME) Then File.Delete(XML_FILENAME)
        Using _Stream As FileStream = New FileStream(XML_FILENAME,
                    FileMode.Create)
            Dim _Serializer As XmlSerializer = New XmlSerializer(
                                GetType(Device))

            _Serializer.Serialize(_Stream, _Device)
            Return True
        End Using

    End Function

End Class
