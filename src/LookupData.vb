' Reads and writes a single LookupData object as the whole content of its XML file, using the same
' create-if-missing pattern as Device. GetLookupData returns a default object and file on first
' use, and otherwise deserializes the stored one. SaveLookupData overwrites the file with the
' object it is given. Element names in the file come from the public property names, so renaming a
' property changes the file format, and an older file would load with that member left at its
' default. No method here merges, appends or keeps more than one record.
Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO

''' <summary>
''' One lookup record stored through XmlSerializer in HH_LU_MISC_TB.xml, in the assembly folder's
''' XMLData, as Device is.
''' </summary>
Public Class LookupData
    ''' <summary>
    ''' Resolved once, on first use of the class, to XMLData\HH_LU_MISC_TB.xml under the assembly
    ''' folder. Because it is a public writable field, both methods use whatever path it holds when
    ''' they run.
    ''' </summary>
    Public Shared XML_FILENAME As String = DBUtil.GetXmlPath("XMLData\HH_LU_MISC_TB")

    Private _AGENCY_CD As String
    Private _CODE_TYPE_CD As String
    Private _CODE_ID As Integer
    Private _CODE_CD As String
    ''' <summary>
    ''' Unset dates serialize as DateTime.MinValue, the value a freshly created default file holds.
    ''' </summary>
    Private _START_DT As DateTime
    Private _END_DT As DateTime
    Private _ACTIVE_IND As String
    Private _PARENT_CODE_ID As Integer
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

    Public Property CODE_TYPE_CD() As String
        Get
            Return Me._CODE_TYPE_CD
        End Get
        Set(ByVal Value As String)
            Me._CODE_TYPE_CD = Value
        End Set
    End Property

    Public Property CODE_ID() As Integer
        Get
            Return Me._CODE_ID
        End Get
        Set(ByVal Value As Integer)
            Me._CODE_ID = Value
        End Set
    End Property

    Public Property CODE_CD() As String
        Get
            Return Me._CODE_CD
        End Get
        Set(ByVal Value As String)
            Me._CODE_CD = Value
        End Set
    End Property

    Public Property START_DT() As DateTime
        Get
            Return Me._START_DT
        End Get
        Set(ByVal Value As DateTime)
            Me._START_DT = Value
        End Set
    End Property

    Public Property END_DT() As DateTime
        Get
            Return Me._END_DT
        End Get
        Set(ByVal Value As DateTime)
            Me._END_DT = Value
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

    Public Property PARENT_CODE_ID() As Integer
        Get
            Return Me._PARENT_CODE_ID
        End Get
        Set(ByVal Value As Integer)
            Me._PARENT_CODE_ID = Value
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
    ''' If the file is missing, this serializes a new LookupData with default members and returns
    ''' it, so the first call both creates the file and yields that empty record. If the file
    ''' exists, it deserializes it, and malformed XML or a root of another type makes Deserialize
    ''' throw to the caller.
    ''' </summary>
    Public Shared Function GetLookupData() As LookupData
        'If the file does not exist. Then, we need to create it with default data
        If File.Exists(XML_FILENAME) <> True Then
            Using _Stream As FileStream = New FileStream(XML_FILENAME,
                        FileMode.Create)
                Dim _Serializer As XmlSerializer = New XmlSerializer(
                                    GetType(LookupData))
                Dim objLookupData As New LookupData

                _Serializer.Serialize(_Stream, objLookupData)
                Return objLookupData
            End Using
        Else
            'else return assocaited xml file
            Using _Stream As FileStream = New FileStream(XML_FILENAME,
                        FileMode.Open)
                Dim _Serializer As XmlSerializer = New XmlSerializer(
                                    GetType(LookupData))
                ' Deserialize returns Object. The conversion on return relies on Option Strict
                ' being off in this file.
                Return _Serializer.Deserialize(_Stream)
            End Using
        End If
    End Function

    ''' <summary>
    ''' Writes _LookupData as the file's entire content, discarding any record stored before. It
    ''' returns True or lets the exception out, never False.
    ''' </summary>
    Public Shared Function SaveLookupData(ByVal _LookupData As LookupData) As Boolean
        ' When the file is absent, a default record is written first. The FileMode.Create write
        ' below then truncates that file and replaces it, so only _LookupData's content remains.
        If File.Exists(XML_FILENAME) <> True Then
            Using _NewStream As FileStream = New FileStream(XML_FILENAME, _
                        FileMode.Create)
                Dim _NewSerializer As XmlSerializer = New XmlSerializer(
                                    GetType(LookupData))
                Dim objLookupData As New LookupData
                _NewSerializer.Serialize(_NewStream, objLookupData)
            End Using
        End If


        ' FileMode.Create truncates an existing file, so the earlier content is gone before
        ' serialization starts.
        Using _Stream As FileStream = New FileStream(XML_FILENAME,
                    FileMode.Create)
            Dim _Serializer As XmlSerializer = New XmlSerializer(
                                GetType(LookupData))

            _Serializer.Serialize(_Stream, _LookupData)
            Return True
        End Using

    End Function

End Class
