' Defines a citation record whose public read/write properties each hold one value of a ticket,
' and stores each record as its own XML file through XmlSerializer. GetCitation and SaveCitation
' build the same file name from the citation number, so a record saved under HH_CITATION_NBR is
' read back by passing that same number to GetCitation. Loading a number that has no file creates
' that file at once, writes a default-valued record into it and returns that record, so the first
' load of any number leaves a file behind. Apart from VOID_IND, whose getter supplies a default,
' every property returns exactly what was assigned.
Imports PellaLia.DBUtil
Imports System.Xml.Serialization
Imports System.IO

''' <summary>
''' XmlSerializer relies on the implicit public parameterless constructor and on every property
''' having both Get and Set. A property made read-only stops being saved. If a property is renamed,
''' the old element name in existing files no longer matches it: that element is skipped on load and
''' the property keeps its default.
''' </summary>
Public Class Citation

    ''' <summary>
    ''' Like the other String fields, this starts as Nothing; XmlSerializer writes no element for a
    ''' Nothing string, so the value loads back as Nothing rather than as an empty string.
    ''' </summary>
    Private _AGENCY_CD As String
    Public Property AGENCY_CD() As String
        Get
            Return _AGENCY_CD
        End Get
        Set(ByVal Value As String)
            _AGENCY_CD = Value
        End Set
    End Property

    Private _HH_CITATION_NBR As String
    ''' <summary>
    ''' SaveCitation also uses this value to build the file name, so it must equal the number later
    ''' passed to GetCitation; for example "A100" maps to XMLData\TICKET_A100 in both methods.
    ''' </summary>
    Public Property HH_CITATION_NBR() As String
        Get
            Return _HH_CITATION_NBR
        End Get
        Set(ByVal Value As String)
            _HH_CITATION_NBR = Value
        End Set
    End Property

    ''' <summary>
    ''' Unset Date fields hold Date.MinValue (1/1/0001 at midnight), and that value is written to
    ''' and read back from the XML like any other date.
    ''' </summary>
    Private _CITATION_DT As Date
    Public Property CITATION_DT() As Date
        Get
            Return _CITATION_DT
        End Get
        Set(ByVal Value As Date)
            _CITATION_DT = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored independently of CITATION_DT; nothing in this class keeps the two in step, so code
    ''' that changes the date must also update this string if both are to agree.
    ''' </summary>
    Private _CITATION_DT_STR As String
    Public Property CITATION_DT_STR() As String
        Get
            Return _CITATION_DT_STR
        End Get
        Set(ByVal Value As String)
            _CITATION_DT_STR = Value
        End Set
    End Property

    ''' <summary>
    ''' Integer fields start at 0 and are saved as 0, so a loaded record cannot tell an unset ID
    ''' from one deliberately set to 0.
    ''' </summary>
    Private _COURT_ID As Integer
    Public Property COURT_ID() As Integer
        Get
            Return _COURT_ID
        End Get
        Set(ByVal Value As Integer)
            _COURT_ID = Value
        End Set
    End Property

    Private _USER_ID As Integer
    Public Property USER_ID() As Integer
        Get
            Return _USER_ID
        End Get
        Set(ByVal Value As Integer)
            _USER_ID = Value
        End Set
    End Property

    Private _USERNAME As String
    Public Property USERNAME() As String
        Get
            Return _USERNAME
        End Get
        Set(ByVal Value As String)
            _USERNAME = Value
        End Set
    End Property

    Private _USER_FULL_NAME As String
    Public Property USER_FULL_NAME() As String
        Get
            Return _USER_FULL_NAME
        End Get
        Set(ByVal Value As String)
            _USER_FULL_NAME = Value
        End Set
    End Property

    ''' <summary>
    ''' VIOLATION_ID, VIOLATION_DESC and the ID/CD/DESC groups below are separate copies; setting an
    ''' ID changes no code or description, so callers must fill in each member of a group
    ''' themselves.
    ''' </summary>
    Private _VIOLATION_ID As Integer
    Public Property VIOLATION_ID() As Integer
        Get
            Return _VIOLATION_ID
        End Get
        Set(ByVal Value As Integer)
            _VIOLATION_ID = Value
        End Set
    End Property

    Private _VIOLATION_DESC As String
    Public Property VIOLATION_DESC() As String
        Get
            Return _VIOLATION_DESC
        End Get
        Set(ByVal Value As String)
            _VIOLATION_DESC = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds whole numbers only: assigning a Double such as SessionVariables.ViolationFee converts
    ''' by rounding half to even, so 12.5 becomes 12 and 13.5 becomes 14.
    ''' </summary>
    Private _VIOLATION_FEE As Integer
    Public Property VIOLATION_FEE() As Integer
        Get
            Return _VIOLATION_FEE
        End Get
        Set(ByVal Value As Integer)
            _VIOLATION_FEE = Value
        End Set
    End Property

    Private _LOCATION_ID As Integer
    Public Property LOCATION_ID() As Integer
        Get
            Return _LOCATION_ID
        End Get
        Set(ByVal Value As Integer)
            _LOCATION_ID = Value
        End Set
    End Property

    Private _LOCATION_CD As String
    Public Property LOCATION_CD() As String
        Get
            Return _LOCATION_CD
        End Get
        Set(ByVal Value As String)
            _LOCATION_CD = Value
        End Set
    End Property

    Private _LOCATION_DESC As String
    Public Property LOCATION_DESC() As String
        Get
            Return _LOCATION_DESC
        End Get
        Set(ByVal Value As String)
            _LOCATION_DESC = Value
        End Set
    End Property

    Private _LOCATION_COMMENTS_ID As Integer
    Public Property LOCATION_COMMENTS_ID() As Integer
        Get
            Return _LOCATION_COMMENTS_ID
        End Get
        Set(ByVal Value As Integer)
            _LOCATION_COMMENTS_ID = Value
        End Set
    End Property

    Private _LOCATION_COMMENTS_CD As String
    Public Property LOCATION_COMMENTS_CD() As String
        Get
            Return _LOCATION_COMMENTS_CD
        End Get
        Set(ByVal Value As String)
            _LOCATION_COMMENTS_CD = Value
        End Set
    End Property

    Private _LOCATION_COMMENTS_DESC As String
    Public Property LOCATION_COMMENTS_DESC() As String
        Get
            Return _LOCATION_COMMENTS_DESC
        End Get
        Set(ByVal Value As String)
            _LOCATION_COMMENTS_DESC = Value
        End Set
    End Property

    Private _METER_NBR As String
    Public Property METER_NBR() As String
        Get
            Return _METER_NBR
        End Get
        Set(ByVal Value As String)
            _METER_NBR = Value
        End Set
    End Property

    Private _CHALK_DT As Date
    Public Property CHALK_DT() As Date
        Get
            Return _CHALK_DT
        End Get
        Set(ByVal Value As Date)
            _CHALK_DT = Value
        End Set
    End Property

    Private _VEH_PLATE_NBR As String
    Public Property VEH_PLATE_NBR() As String
        Get
            Return _VEH_PLATE_NBR
        End Get
        Set(ByVal Value As String)
            _VEH_PLATE_NBR = Value
        End Set
    End Property

    Private _VEH_STATE_ID As Integer
    Public Property VEH_STATE_ID() As Integer
        Get
            Return _VEH_STATE_ID
        End Get
        Set(ByVal Value As Integer)
            _VEH_STATE_ID = Value
        End Set
    End Property

    Private _VEH_STATE_CD As String
    Public Property VEH_STATE_CD() As String
        Get
            Return _VEH_STATE_CD
        End Get
        Set(ByVal Value As String)
            _VEH_STATE_CD = Value
        End Set
    End Property

    Private _VEH_STATE_DESC As String
    Public Property VEH_STATE_DESC() As String
        Get
            Return _VEH_STATE_DESC
        End Get
        Set(ByVal Value As String)
            _VEH_STATE_DESC = Value
        End Set
    End Property

    Private _VEH_VIN_NBR As String
    Public Property VEH_VIN_NBR() As String
        Get
            Return _VEH_VIN_NBR
        End Get
        Set(ByVal Value As String)
            _VEH_VIN_NBR = Value
        End Set
    End Property

    Private _VEH_PLATE_TYPE_ID As Integer
    Public Property VEH_PLATE_TYPE_ID() As Integer
        Get
            Return _VEH_PLATE_TYPE_ID
        End Get
        Set(ByVal Value As Integer)
            _VEH_PLATE_TYPE_ID = Value
        End Set
    End Property

    Private _VEH_PLATE_TYPE_CD As String
    Public Property VEH_PLATE_TYPE_CD() As String
        Get
            Return _VEH_PLATE_TYPE_CD
        End Get
        Set(ByVal Value As String)
            _VEH_PLATE_TYPE_CD = Value
        End Set
    End Property

    Private _VEH_PLATE_TYPE_DESC As String
    Public Property VEH_PLATE_TYPE_DESC() As String
        Get
            Return _VEH_PLATE_TYPE_DESC
        End Get
        Set(ByVal Value As String)
            _VEH_PLATE_TYPE_DESC = Value
        End Set
    End Property

    ''' <summary>
    ''' Month and year are kept as strings, so a value such as "03" keeps its leading zero exactly
    ''' as assigned, and no range check is applied.
    ''' </summary>
    Private _VEH_PLATE_EXP_MONTH As String
    Public Property VEH_PLATE_EXP_MONTH() As String
        Get
            Return _VEH_PLATE_EXP_MONTH
        End Get
        Set(ByVal Value As String)
            _VEH_PLATE_EXP_MONTH = Value
        End Set
    End Property

    Private _VEH_PLATE_EXP_YEAR As String
    Public Property VEH_PLATE_EXP_YEAR() As String
        Get
            Return _VEH_PLATE_EXP_YEAR
        End Get
        Set(ByVal Value As String)
            _VEH_PLATE_EXP_YEAR = Value
        End Set
    End Property

    Private _VEH_MAKE_ID As Integer
    Public Property VEH_MAKE_ID() As Integer
        Get
            Return _VEH_MAKE_ID
        End Get
        Set(ByVal Value As Integer)
            _VEH_MAKE_ID = Value
        End Set
    End Property

    Private _VEH_MAKE_CD As String
    Public Property VEH_MAKE_CD() As String
        Get
            Return _VEH_MAKE_CD
        End Get
        Set(ByVal Value As String)
            _VEH_MAKE_CD = Value
        End Set
    End Property

    Private _VEH_MAKE_DESC As String
    Public Property VEH_MAKE_DESC() As String
        Get
            Return _VEH_MAKE_DESC
        End Get
        Set(ByVal Value As String)
            _VEH_MAKE_DESC = Value
        End Set
    End Property

    Private _VEH_MODEL_ID As Integer
    Public Property VEH_MODEL_ID() As Integer
        Get
            Return _VEH_MODEL_ID
        End Get
        Set(ByVal Value As Integer)
            _VEH_MODEL_ID = Value
        End Set
    End Property

    Private _VEH_MODEL_CD As String
    Public Property VEH_MODEL_CD() As String
        Get
            Return _VEH_MODEL_CD
        End Get
        Set(ByVal Value As String)
            _VEH_MODEL_CD = Value
        End Set
    End Property

    Private _VEH_MODEL_DESC As String
    Public Property VEH_MODEL_DESC() As String
        Get
            Return _VEH_MODEL_DESC
        End Get
        Set(ByVal Value As String)
            _VEH_MODEL_DESC = Value
        End Set
    End Property

    Private _VEH_STYLE_ID As Integer
    Public Property VEH_STYLE_ID() As Integer
        Get
            Return _VEH_STYLE_ID
        End Get
        Set(ByVal Value As Integer)
            _VEH_STYLE_ID = Value
        End Set
    End Property

    Private _VEH_STYLE_CD As String
    Public Property VEH_STYLE_CD() As String
        Get
            Return _VEH_STYLE_CD
        End Get
        Set(ByVal Value As String)
            _VEH_STYLE_CD = Value
        End Set
    End Property

    Private _VEH_STYLE_DESC As String
    Public Property VEH_STYLE_DESC() As String
        Get
            Return _VEH_STYLE_DESC
        End Get
        Set(ByVal Value As String)
            _VEH_STYLE_DESC = Value
        End Set
    End Property

    Private _VEH_COLOR_ID As Integer
    Public Property VEH_COLOR_ID() As Integer
        Get
            Return _VEH_COLOR_ID
        End Get
        Set(ByVal Value As Integer)
            _VEH_COLOR_ID = Value
        End Set
    End Property

    Private _VEH_COLOR_CD As String
    Public Property VEH_COLOR_CD() As String
        Get
            Return _VEH_COLOR_CD
        End Get
        Set(ByVal Value As String)
            _VEH_COLOR_CD = Value
        End Set
    End Property

    Private _VEH_COLOR_DESC As String
    Public Property VEH_COLOR_DESC() As String
        Get
            Return _VEH_COLOR_DESC
        End Get
        Set(ByVal Value As String)
            _VEH_COLOR_DESC = Value
        End Set
    End Property

    Private _VOID_IND As String
    Public Property VOID_IND() As String
        Get
            ' IIf yields "N" while the field is Nothing. XmlSerializer reads this getter when
            ' saving, so a record never given a value is written with "N" and loads back with
            ' _VOID_IND set to "N". An empty string is not replaced and stays empty.
            Return IIf(_VOID_IND Is Nothing, "N", _VOID_IND)
        End Get
        Set(ByVal Value As String)
            _VOID_IND = Value
        End Set
    End Property

    ''' <summary>
    ''' No link to VOID_IND is enforced; a record can carry VOID_IND "N" together with any VOID_DT,
    ''' including Date.MinValue.
    ''' </summary>
    Private _VOID_DT As Date
    Public Property VOID_DT() As Date
        Get
            Return _VOID_DT
        End Get
        Set(ByVal Value As Date)
            _VOID_DT = Value
        End Set
    End Property

    Private _ADDITIONAL_COMMENTS_TXT As String
    Public Property ADDITIONAL_COMMENTS_TXT() As String
        Get
            Return _ADDITIONAL_COMMENTS_TXT
        End Get
        Set(ByVal Value As String)
            _ADDITIONAL_COMMENTS_TXT = Value
        End Set
    End Property

    ''' <summary>
    ''' This is an Integer, while SessionVariables keeps both an Integer DeviceID and a String
    ''' HandheldUniqueDeviceID; only the Integer form fits this field.
    ''' </summary>
    Private _DEVICE_ID As Integer
    Public Property DEVICE_ID() As Integer
        Get
            Return _DEVICE_ID
        End Get
        Set(ByVal Value As Integer)
            _DEVICE_ID = Value
        End Set
    End Property

    ''' <summary>
    ''' The audit fields are plain storage; nothing in this class stamps them on save, so
    ''' SaveCitation writes whatever values the caller left in them.
    ''' </summary>
    Private _CREATED_BY As Integer
    Public Property CREATED_BY() As Integer
        Get
            Return _CREATED_BY
        End Get
        Set(ByVal Value As Integer)
            _CREATED_BY = Value
        End Set
    End Property

    Private _CREATED_DT As Date
    Public Property CREATED_DT() As Date
        Get
            Return _CREATED_DT
        End Get
        Set(ByVal Value As Date)
            _CREATED_DT = Value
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


    ''' <summary>
    ''' Returns the stored record for sCitationNbr, or creates a blank one on disk and returns it. A
    ''' Nothing argument throws at ToString before any file is touched.
    ''' </summary>
    Public Shared Function GetCitation(ByVal sCitationNbr As String) As Citation
        ' Uses the same prefix-plus-number concatenation as SaveCitation; GetXmlPath turns it into
        ' the actual path, and both methods must build it the same way for a saved record to be
        ' found again.
        Dim sPath As String = GetXmlPath("XMLData\TICKET_" + sCitationNbr.ToString())
        If Not File.Exists(sPath) Then
            ' FileMode.Create writes the empty record right away, so the next call for the same
            ' number takes the Else branch and deserializes it. The returned object's
            ' HH_CITATION_NBR is still Nothing, so the caller must set it before SaveCitation, or
            ' the save goes to XMLData\TICKET_ with no number.
            Using fs As New FileStream(sPath, FileMode.Create)
                Dim xs As New XmlSerializer(GetType(Citation))
                Dim oCitation As New Citation
                xs.Serialize(fs, oCitation)
                Return oCitation
            End Using
        Else
            Using fs As New FileStream(sPath, FileMode.Open)
                Dim xs As New XmlSerializer(GetType(Citation))
                ' Deserialize returns Object, which is converted to Citation on return; a file
                ' that is empty or is not valid Citation XML makes Deserialize throw
                ' InvalidOperationException. Returning inside Using still closes the stream.
                Return xs.Deserialize(fs)
            End Using
        End If

    End Function


    ''' <summary>
    ''' Writes _Citation to the file named by its HH_CITATION_NBR and returns True. It never returns
    ''' False: any I/O or serialization failure surfaces as an exception.
    ''' </summary>
    Public Shared Function SaveCitation(ByVal _Citation As Citation) As Boolean

        ' VB string concatenation treats a Nothing number as empty, so an unnumbered record maps
        ' to XMLData\TICKET_.
        Dim sPath As String = GetXmlPath("XMLData\TICKET_" + _Citation.HH_CITATION_NBR)
        If File.Exists(sPath) Then
            ' The old file is removed before the new one is written. If Serialize then throws, no
            ' file remains for that number, and a later GetCitation will create a blank one in its
            ' place.
            File.Delete(sPath)
        End If

        Using fs As New FileStream(sPath, FileMode.Create)
            Dim xs As New XmlSerializer(GetType(Citation))
            xs.Serialize(fs, _Citation)
            Return True
        End Using

    End Function

End Class
