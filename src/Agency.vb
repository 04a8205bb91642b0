''' <summary>
''' Keeps one agency record as read/write properties, and separately loads and saves a LookupData
''' object as XML with XmlSerializer. The shared file methods use no instance state, so an Agency's
''' properties are never written by them. GetLookupData and SaveLookupData share only the
''' XML_FILENAME path and each creates that file with a default LookupData when it is absent.
''' </summary>
Public Class Agency
  ''' <summary>
  ''' The path is relative, so it resolves against the process's current directory. Being Public
  ''' Shared and writable, changing it redirects both loading and saving for every caller.
  ''' </summary>
  Public Shared XML_FILENAME As String = "XMLData\HH_AGENCY_TB.xml"
  ''' <summary>
  ''' Each private field backs the property of the same name with no validation or conversion, so
  ''' any value, Nothing included, is stored and returned as given.
  ''' </summary>
  Private _AGENCY_CD As String
  Private _AGENCY_NAME As String
  Private _COURT_ID As Integer
  Private _ADDRESS_LINE_1 As String
  Private _ADDRESS_LINE_2 As String
  Private _CITY_NM As String
  Private _STATE_CD As String
  Private _ZIP_CD As String
  Private _PHONE_NBR As String
  Private _NOTES1 As String
  Private _NOTES2 As String
  Private _NOTES3 As String
  Private _NOTES4 As String
  Private _NOTES5 As String
  Private _ACTIVE_IND As String
  Private _CREATED_BY As Integer
  Private _CREATED_DT As DateTime
  Private _UPDATED_BY As Integer
  Private _UPDATED_DT As DateTime

  Public Property AGENCY_CD() As String
    Get
      Return _AGENCY_CD
    End Get
    Set(value As String)
      _AGENCY_CD = value
    End Set
  End Property
  Public Property AGENCY_NAME() As String
    Get
      Return _AGENCY_NAME
    End Get
    Set(value As String)
      _AGENCY_NAME = value
    End Set
  End Property
  Public Property COURT_ID() As Integer
    Get
      Return _COURT_ID
    End Get
    Set(value As Integer)
      _COURT_ID = value
    End Set
  End Property
  Public Property ADDRESS_LINE_1() As String
    Get
      Return _ADDRESS_LINE_1
    End Get
    Set(value As String)
      _ADDRESS_LINE_1 = value
    End Set
  End Property
  Public Property ADDRESS_LINE_2() As String
    Get
      Return _ADDRESS_LINE_2
    End Get
    Set(value As String)
      _ADDRESS_LINE_2 = value
    End Set
  End Property
  Public Property CITY_NM() As String
    Get
      Return _CITY_NM
    End Get
    Set(value As String)
      _CITY_NM = value
    End Set
  End Property
  Public Property STATE_CD() As String
    Get
      Return _STATE_CD
    End Get
    Set(value As String)
      _STATE_CD = value
    End Set
  End Property
  Public Property ZIP_CD() As String
    Get
      Return _ZIP_CD
    End Get
    Set(value As String)
      _ZIP_CD = value
    End Set
  End Property
  Public Property PHONE_NBR() As String
    Get
      Return _PHONE_NBR
    End Get
    Set(value As String)
      _PHONE_NBR = value
    End Set
  End Property
  Public Property NOTES1() As String
    Get
      Return _NOTES1
    End Get
    Set(value As String)
      _NOTES1 = value
    End Set
  End Property
  Public Property NOTES2() As String
    Get
      Return _NOTES2
    End Get
    Set(value As String)
      _NOTES2 = value
    End Set
  End Property
  Public Property NOTES3() As String
    Get
      Return _NOTES3
    End Get
    Set(value As String)
      _NOTES3 = value
    End Set
  End Property
  Public Property NOTES4() As String
    Get
      Return _NOTES4
    End Get
    Set(value As String)
      _NOTES4 = value
    End Set
  End Property
  Public Property NOTES5() As String
    Get
      Return _NOTES5
    End Get
    Set(value As String)
      _NOTES5 = value
    End Set
  End Property
  Public Property ACTIVE_IND() As String
    Get
      Return _ACTIVE_IND
    End Get
    Set(value As String)
      _ACTIVE_IND = value
    End Set
  End Property
  Public Property CREATED_BY() As Integer
    Get
      Return _CREATED_BY
    End Get
    Set(value As Integer)
      _CREATED_BY = value
    End Set
  End Property
  Public Property CREATED_DT() As DateTime
    Get
      Return _CREATED_DT
    End Get
    Set(value As DateTime)
      _CREATED_DT = value
    End Set
  End Property
  Public Property UPDATED_BY() As Integer
    Get
      Return _UPDATED_BY
    End Get
    Set(value As Integer)
      _UPDATED_BY = value
    End Set
  End Property
  Public Property UPDATED_DT() As DateTime
    Get
      Return _UPDATED_DT
    End Get
    Set(value As DateTime)
      _UPDATED_DT = value
    End Set
  End Property
	''' <summary>
	''' Reads LookupData from the XML file. When the file is absent, it writes a default-constructed
	''' LookupData to a new file and returns that same instance, so later calls read the default
	''' back.
	''' </summary>
	Public Shared Function GetLookupData() As LookupData
    If System.IO.File.Exists(XML_FILENAME) = False Then
      Using fs As New IO.FileStream(XML_FILENAME, IO.FileMode.Create)
        Dim ser As New Xml.Serialization.XmlSerializer(GetType(LookupData))
        Dim _LookupData As New LookupData
        ser.Serialize(fs, _LookupData)
        Return _LookupData
      End Using
    Else
      Using fs As New IO.FileStream(XML_FILENAME, IO.FileMode.Open)
        Dim ser As New Xml.Serialization.XmlSerializer(GetType(LookupData))
        ' Deserialize throws if the file is empty or is not a valid LookupData document; the
        ' exception is not caught here.
        Return CType(ser.Deserialize(fs), LookupData)
      End Using
    End If
  End Function
	Public Shared Function SaveLookupData(ByVal _LookupData As LookupData) As Boolean
    ' A default document is written only so the FileMode.Open below has a file to open; it is
    ' overwritten straight after.
    If System.IO.File.Exists(XML_FILENAME) = False Then
      Using fs As New IO.FileStream(XML_FILENAME, IO.FileMode.Create)
        Dim ser As New Xml.Serialization.XmlSerializer(GetType(LookupData))
        Dim _NewLookupData As New LookupData
        ser.Serialize(fs, _NewLookupData)
      End Using
		End If
		Using fs As New IO.FileStream(XML_FILENAME, IO.FileMode.Open)
			Dim ser As New Xml.Serialization.XmlSerializer(GetType(LookupData))
			ser.Serialize(fs, _LookupData)
			' Opening with FileMode.Open does not truncate. If the old file was 500 bytes and the
			' new XML is 300, Position is 300, and SetLength(300) drops bytes 300–499. Otherwise
			' they would trail the new root element and break GetLookupData.
			fs.SetLength(fs.Position)
			' True is returned whenever this point is reached; file or serialization errors
			' surface as exceptions, not as a False result.
			Return True
		End Using
	End Function

End Class
