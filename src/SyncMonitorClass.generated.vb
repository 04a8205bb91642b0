' Declares a small record holding a table name, comment text and update stamp, and also reads and
' writes a LookupData object kept in one fixed XML file. GetLookupData creates that file with a
' default LookupData when it is missing and returns that object; otherwise it deserializes the
' file. SaveLookupData overwrites the file with the given object.
Imports PellaLia.DBUtil
Imports System.Xml.Serialization
Imports System.IO

Public Class SyncMonitor

    ''' <summary>
    ''' Used as given, without the GetXmlPath step that the citation paths go through. Because it is
    ''' a public shared field, changing it redirects both methods to another file.
    ''' </summary>
    Public Shared XML_FILENAME As String = "XMLData\HH_SYNC_MONITOR_TB.xml"


    Private _AGENCY_CD As String
    Public Property AGENCY_CD() As String
        Get
            Return _AGENCY_CD
        End Get
        Set(ByVal Value As String)
            _AGENCY_CD = Value
        End Set
    End Property

    Private _TABLE_NAME As String
    Public Property TABLE_NAME() As String
        Get
            Return _TABLE_NAME
        End Get
        Set(ByVal Value As String)
            _TABLE_NAME = Value
        End Set
    End Property

    Private _ACTIVITY_COMMENTS_TXT As String
    Public Property ACTIVITY_COMMENTS_TXT() As String
        Get
            Return _ACTIVITY_COMMENTS_TXT
        End Get
        Set(ByVal Value As String)
            _ACTIVITY_COMMENTS_TXT = Value
        End Set
    End Property

    Private _UPDATED_BY As Integer
    Public Property UPDATED_BY() As Integer
        Get
            Return _UPDATED_BY
        End Get
        Set(ByVal Value As Integer)
            _UPDATED_BY = Value
        End Set
    End Property

    Private _UPDATED_DT As Date
    Public Property UPDATED_DT() As Date
        Get
            Return _UPDATED_DT
        End Get
        Set(ByVal Value As Date)
            _UPDATED_DT = Value
        End Set
    End Property


    Public Shared Function GetLookupData() As LookupData
        If Not File.Exists(XML_FILENAME) Then
            Using fs As New FileStream(XML_FILENAME, FileMode.Create)
                Dim xs As New XmlSerializer(GetType(LookupData))
                Dim _LookupData As New LookupData
                xs.Serialize(fs, _LookupData)
                Return _LookupData
            End Using
        Else
            Using fs As New FileStream(XML_FILENAME, FileMode.Open)
                Dim xs As New XmlSerializer(GetType(LookupData))
                ' Throws InvalidOperationException if the file is empty or does not contain
                ' LookupData XML.
                Return xs.Deserialize(fs)
            End Using
        End If

    End Function

    Public Shared Function SaveLookupData(ByVal _LookupData As LookupData) As Boolean
        ' When the file is missing, a blank LookupData is written first; the Create below then
        ' truncates it, so the file ends up holding only _LookupData. The method returns True or
        ' throws, never False.
        If Not File.Exists(XML_FILENAME) Then
            Using fs As New FileStream(XML_FILENAME, FileMode.Create)
                Dim xs As New XmlSerializer(GetType(LookupData))
                Dim _NewLookupData As New LookupData
                xs.Serialize(fs, _NewLookupData)
            End Using
        End If

        Using fs As New FileStream(XML_FILENAME, FileMode.Create)
            Dim xs As New XmlSerializer(GetType(LookupData))
            xs.Serialize(fs, _LookupData)
            Return True
        End Using

    End Function

End Class
