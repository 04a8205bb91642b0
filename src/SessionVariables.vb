''' <summary>
''' Holds state shared across the application's screens in one process-wide instance: the signed-in
''' user, device identifiers, the vehicle, violation, location, permit and comment choices for the
''' citation in progress, and form-navigation names. Callers obtain the instance only through
''' GetSingleton, so every caller reads and writes the same fields, and a value stays until
''' something overwrites it. Every String getter except FormNameToShow turns an unset field into an
''' empty string, and FormNameToShow turns it into "MainForm", so callers do not see Nothing from
''' these properties. Integer and Double properties start at 0.
''' </summary>
Public NotInheritable Class SessionVariables

    ''' <summary>
    ''' The one shared instance. It stays Nothing until the first GetSingleton call and nothing here
    ''' clears it afterwards, so its values last for the life of the process.
    ''' </summary>
    Private Shared HH_Variables As SessionVariables
    ''' <summary>
    ''' Private so that no other class can create a second instance; GetSingleton is the only way to
    ''' obtain one.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Creates the instance on the first call and returns that same object on every later call, so
    ''' a value set through one reference is visible through every other.
    ''' </summary>
    Public Shared Function GetSingleton() As SessionVariables
        If HH_Variables Is Nothing Then
            HH_Variables = New SessionVariables
        End If
        Return HH_Variables
    End Function

#Region "HandHeldParms Variables"
    Private _AgencyCode As String
    Public Property AgencyCode() As String
        Get
            ' IIf evaluates both branches and returns Object, which is converted back to String.
            ' An unset field reads as "", and so does one explicitly set to "", so callers cannot
            ' tell the two apart.
            Return IIf(_AgencyCode Is Nothing, "", _AgencyCode)
        End Get
        Set(ByVal Value As String)
            _AgencyCode = Value
        End Set
    End Property
    Private _HandheldUniqueDeviceID As String
    Public Property HandheldUniqueDeviceID() As String
        Get
            ' This String identifier is kept separately from the Integer DeviceID below; setting
            ' either property does not update the other.
            Return IIf(_HandheldUniqueDeviceID Is Nothing, "", _HandheldUniqueDeviceID)
        End Get
        Set(ByVal Value As String)
            _HandheldUniqueDeviceID = Value
        End Set
    End Property
    Private _DeviceID As Integer
    Public Property DeviceID() As Integer
        Get
            Return _DeviceID
        End Get
        Set(ByVal Value As Integer)
            _DeviceID = Value
        End Set
    End Property
    Private _LoginUserName As String
    Public Property LoginUserName() As String
        Get
            Return IIf(_LoginUserName Is Nothing, "", _LoginUserName)
        End Get
        Set(ByVal Value As String)
            _LoginUserName = Value
        End Set
    End Property
    ''' <summary>
    ''' Starts at 0 until assigned; a 0 here looks the same as a user whose ID really is 0.
    ''' </summary>
    Private _LoginUserID As Integer
    Public Property LoginUserID() As Integer
        Get
            Return _LoginUserID
        End Get
        Set(ByVal Value As Integer)
            _LoginUserID = Value
        End Set
    End Property
    Private _LoginPassword As String
    Public Property LoginPassword() As String
        Get
            Return IIf(_LoginPassword Is Nothing, "", _LoginPassword)
        End Get
        Set(ByVal Value As String)
            _LoginPassword = Value
        End Set
    End Property
    Private _LoginFullName As String
    Public Property LoginFullName() As String
        Get
            Return IIf(_LoginFullName Is Nothing, "", _LoginFullName)
        End Get
        Set(ByVal Value As String)
            _LoginFullName = Value
        End Set
    End Property

    Private _PlateNbr As String
    Public Property PlateNbr() As String
        Get
            Return IIf(_PlateNbr Is Nothing, "", _PlateNbr)
        End Get
        Set(ByVal Value As String)
            _PlateNbr = Value
        End Set
    End Property

    ''' <summary>
    ''' PlateStateID, PlateStateCode and PlateStateDesc are stored independently, as are the other
    ''' ID/Code/Desc groups that follow. Choosing a state means setting all three, because changing
    ''' the ID leaves the old code and description in place.
    ''' </summary>
    Private _PlateStateID As Integer
    Public Property PlateStateID() As Integer
        Get
            Return _PlateStateID
        End Get
        Set(ByVal Value As Integer)
            _PlateStateID = Value
        End Set
    End Property

    Private _PlateStateCode As String
    Public Property PlateStateCode() As String
        Get
            Return IIf(_PlateStateCode Is Nothing, "", _PlateStateCode)
        End Get
        Set(ByVal Value As String)
            _PlateStateCode = Value
        End Set
    End Property

    Private _PlateStateDesc As String
    Public Property PlateStateDesc() As String
        Get
            Return IIf(_PlateStateDesc Is Nothing, "", _PlateStateDesc)
        End Get
        Set(ByVal Value As String)
            _PlateStateDesc = Value
        End Set
    End Property

    Private _PlateTypeID As Integer
    Public Property PlateTypeID() As Integer
        Get
            Return _PlateTypeID
        End Get
        Set(ByVal Value As Integer)
            _PlateTypeID = Value
        End Set
    End Property

    Private _PlateTypeCode As String
    Public Property PlateTypeCode() As String
        Get
            Return IIf(_PlateTypeCode Is Nothing, "", _PlateTypeCode)
        End Get
        Set(ByVal Value As String)
            _PlateTypeCode = Value
        End Set
    End Property

    Private _PlateTypeDesc As String
    Public Property PlateTypeDesc() As String
        Get
            Return IIf(_PlateTypeDesc Is Nothing, "", _PlateTypeDesc)
        End Get
        Set(ByVal Value As String)
            _PlateTypeDesc = Value
        End Set
    End Property

    ''' <summary>
    ''' Month and year are free-form strings with no range or format check, and each reads "" until
    ''' assigned.
    ''' </summary>
    Private _ExpDateMonth As String
    Public Property ExpDateMonth() As String
        Get
            Return IIf(_ExpDateMonth Is Nothing, "", _ExpDateMonth)
        End Get
        Set(ByVal Value As String)
            _ExpDateMonth = Value
        End Set
    End Property

    Private _ExpDateYear As String
    Public Property ExpDateYear() As String
        Get
            Return IIf(_ExpDateYear Is Nothing, "", _ExpDateYear)
        End Get
        Set(ByVal Value As String)
            _ExpDateYear = Value
        End Set
    End Property

    Private _VehMakeID As Integer
    Public Property VehMakeID() As Integer
        Get
            Return _VehMakeID
        End Get
        Set(ByVal Value As Integer)
            _VehMakeID = Value
        End Set
    End Property

    Private _VehMakeCode As String
    Public Property VehMakeCode() As String
        Get
            Return IIf(_VehMakeCode Is Nothing, "", _VehMakeCode)
        End Get
        Set(ByVal Value As String)
            _VehMakeCode = Value
        End Set
    End Property

    Private _VehMakeDesc As String
    Public Property VehMakeDesc() As String
        Get
            Return IIf(_VehMakeDesc Is Nothing, "", _VehMakeDesc)
        End Get
        Set(ByVal Value As String)
            _VehMakeDesc = Value
        End Set
    End Property

    Private _VehModelID As Integer
    Public Property VehModelID() As Integer
        Get
            Return _VehModelID
        End Get
        Set(ByVal Value As Integer)
            _VehModelID = Value
        End Set
    End Property

    Private _VehModelCode As String
    Public Property VehModelCode() As String
        Get
            Return IIf(_VehModelCode Is Nothing, "", _VehModelCode)
        End Get
        Set(ByVal Value As String)
            _VehModelCode = Value
        End Set
    End Property

    Private _VehModelDesc As String
    Public Property VehModelDesc() As String
        Get
            Return IIf(_VehModelDesc Is Nothing, "", _VehModelDesc)
        End Get
        Set(ByVal Value As String)
            _VehModelDesc = Value
        End Set
    End Property

    Private _VehColorID As Integer
    Public Property VehColorID() As Integer
        Get
            Return _VehColorID
        End Get
        Set(ByVal Value As Integer)
            _VehColorID = Value
        End Set
    End Property

    Private _VehColorCode As String
    Public Property VehColorCode() As String
        Get
            Return IIf(_VehColorCode Is Nothing, "", _VehColorCode)
        End Get
        Set(ByVal Value As String)
            _VehColorCode = Value
        End Set
    End Property

    Private _VehColorDesc As String
    Public Property VehColorDesc() As String
        Get
            Return IIf(_VehColorDesc Is Nothing, "", _VehColorDesc)
        End Get
        Set(ByVal Value As String)
            _VehColorDesc = Value
        End Set
    End Property

    Private _VehStyleID As Integer
    Public Property VehStyleID() As Integer
        Get
            Return _VehStyleID
        End Get
        Set(ByVal Value As Integer)
            _VehStyleID = Value
        End Set
    End Property

    Private _VehStyleCode As String
    Public Property VehStyleCode() As String
        Get
            Return IIf(_VehStyleCode Is Nothing, "", _VehStyleCode)
        End Get
        Set(ByVal Value As String)
            _VehStyleCode = Value
        End Set
    End Property

    Private _VehStyleDesc As String
    Public Property VehStyleDesc() As String
        Get
            Return IIf(_VehStyleDesc Is Nothing, "", _VehStyleDesc)
        End Get
        Set(ByVal Value As String)
            _VehStyleDesc = Value
        End Set
    End Property

    Private _ViolationID As Integer
    Public Property ViolationID() As Integer
        Get
            Return _ViolationID
        End Get
        Set(ByVal Value As Integer)
            _ViolationID = Value
        End Set
    End Property

    Private _ViolationDesc As String
    Public Property ViolationDesc() As String
        Get
            Return IIf(_ViolationDesc Is Nothing, "", _ViolationDesc)
        End Get
        Set(ByVal Value As String)
            _ViolationDesc = Value
        End Set
    End Property

    ''' <summary>
    ''' A Double here, while Citation.VIOLATION_FEE is an Integer, so a fee with cents such as 25.75
    ''' becomes 26 when copied there by implicit conversion.
    ''' </summary>
    Private _ViolationFee As Double
    Public Property ViolationFee() As Double
        Get
            Return _ViolationFee
        End Get
        Set(ByVal Value As Double)
            _ViolationFee = Value
        End Set
    End Property

    ''' <summary>
    ''' Kept apart from ViolationFee; nothing here formats the number into this text, so the two can
    ''' disagree if only one is updated.
    ''' </summary>
    Private _ViolationFeeDesc As String
    Public Property ViolationFeeDesc() As String
        Get
            Return IIf(_ViolationFeeDesc Is Nothing, "", _ViolationFeeDesc)
        End Get
        Set(ByVal Value As String)
            _ViolationFeeDesc = Value
        End Set
    End Property

    Private _LocationID As Integer
    Public Property LocationID() As Integer
        Get
            Return _LocationID
        End Get
        Set(ByVal Value As Integer)
            _LocationID = Value
        End Set
    End Property

    Private _LocationCode As String
    Public Property LocationCode() As String
        Get
            Return IIf(_LocationCode Is Nothing, "", _LocationCode)
        End Get
        Set(ByVal Value As String)
            _LocationCode = Value
        End Set
    End Property

    Private _LocationDesc As String
    Public Property LocationDesc() As String
        Get
            Return IIf(_LocationDesc Is Nothing, "", _LocationDesc)
        End Get
        Set(ByVal Value As String)
            _LocationDesc = Value
        End Set
    End Property

    ''' <summary>
    ''' Part of the location values but set on its own; changing LocationID or LocationCode neither
    ''' clears nor replaces this meter number.
    ''' </summary>
    Private _LocationMeterNbr As String
    Public Property LocationMeterNbr() As String
        Get
            Return IIf(_LocationMeterNbr Is Nothing, "", _LocationMeterNbr)
        End Get
        Set(ByVal Value As String)
            _LocationMeterNbr = Value
        End Set
    End Property


    Private _LocationCommentsID As Integer
    Public Property LocationCommentsID() As Integer
        Get
            Return _LocationCommentsID
        End Get
        Set(ByVal Value As Integer)
            _LocationCommentsID = Value
        End Set
    End Property

    Private _LocationCommentsCode As String
    Public Property LocationCommentsCode() As String
        Get
            Return IIf(_LocationCommentsCode Is Nothing, "", _LocationCommentsCode)
        End Get
        Set(ByVal Value As String)
            _LocationCommentsCode = Value
        End Set
    End Property

    Private _LocationCommentsDesc As String
    Public Property LocationCommentsDesc() As String
        Get
            Return IIf(_LocationCommentsDesc Is Nothing, "", _LocationCommentsDesc)
        End Get
        Set(ByVal Value As String)
            _LocationCommentsDesc = Value
        End Set
    End Property

    Private _ChalkDate As Date
    Public Property ChalkDate() As Date
        Get
            Return "1/1/1900"
        End Get
        Set(ByVal Value As Date)
            _ChalkDate = Value
        End Set
    End Property

    Private _VIN As String
    Public Property VIN() As String
        Get
            Return IIf(_VIN Is Nothing, "", _VIN)
        End Get
        Set(ByVal Value As String)
            _VIN = Value
        End Set
    End Property

    Private _FormNameToShow As String
    Public Property FormNameToShow() As String
        Get
            ' Unlike the other strings, an unset value reads as "MainForm". Assigning Nothing
            ' brings that default back, while assigning "" returns "", not "MainForm".
            Return IIf(_FormNameToShow Is Nothing, "MainForm", _FormNameToShow)
        End Get
        Set(ByVal Value As String)
            _FormNameToShow = Value
        End Set
    End Property

    ''' <summary>
    ''' Kept exactly as assigned, with no format check on the address text, and read as "" until
    ''' set.
    ''' </summary>
    Private _BlueToothMACAddress As String
    Public Property BlueToothMACAddress() As String
        Get
            Return IIf(_BlueToothMACAddress Is Nothing, "", _BlueToothMACAddress)
        End Get
        Set(ByVal Value As String)
            _BlueToothMACAddress = Value
        End Set
    End Property

    ''' <summary>
    ''' Like RedirectToFormName, this holds a form name as plain text that nothing here validates.
    ''' It keeps its value until overwritten, so an earlier name is still what the next reader sees
    ''' unless it is reset to "" or Nothing.
    ''' </summary>
    Private _CallingFormName As String
    Public Property CallingFormName() As String
        Get
            Return IIf(_CallingFormName Is Nothing, "", _CallingFormName)
        End Get
        Set(ByVal Value As String)
            _CallingFormName = Value
        End Set
    End Property

    Private _RedirectToFormName As String
    Public Property RedirectToFormName() As String
        Get
            Return IIf(_RedirectToFormName Is Nothing, "", _RedirectToFormName)
        End Get
        Set(ByVal Value As String)
            _RedirectToFormName = Value
        End Set
    End Property

    ''' <summary>
    ''' Paired with GenericColumnID. The name reads "" and the column reads 0 until assigned, and
    ''' each must be set on its own.
    ''' </summary>
    Private _GenericTableName As String
    Public Property GenericTableName() As String
        Get
            Return IIf(_GenericTableName Is Nothing, "", _GenericTableName)
        End Get
        Set(ByVal Value As String)
            _GenericTableName = Value
        End Set
    End Property
    Private _GenericColumnID As Integer
    Public Property GenericColumnID() As Integer
        Get
            Return _GenericColumnID
        End Get
        Set(ByVal Value As Integer)
            _GenericColumnID = Value
        End Set
    End Property


    ''' <summary>
    ''' Reads "" when unset; if that empty value were passed to Citation.GetCitation, it would open
    ''' or create the file XMLData\TICKET_.
    ''' </summary>
    Private _CurrentCitationNbr As String
    Public Property CurrentCitationNbr() As String
        Get
            Return IIf(_CurrentCitationNbr Is Nothing, "", _CurrentCitationNbr)
        End Get
        Set(ByVal Value As String)
            _CurrentCitationNbr = Value
        End Set
    End Property

    ''' <summary>
    ''' A plain Date with no fallback, so until assigned it reads Date.MinValue, 1/1/0001.
    ''' </summary>
    Private _CitationDate As Date
    Public Property CitationDate() As Date
        Get
            Return _CitationDate
        End Get
        Set(ByVal Value As Date)
            _CitationDate = Value
        End Set
    End Property

    ''' <summary>
    ''' Separate from LoginUserID; nothing here copies one into the other, so the two can hold
    ''' different users.
    ''' </summary>
    Private _CitationUserID As Integer
    Public Property CitationUserID() As Integer
        Get
            Return _CitationUserID
        End Get
        Set(ByVal Value As Integer)
            _CitationUserID = Value
        End Set
    End Property

    ''' <summary>
    ''' PermitID has no code property, only this ID and PermitDesc, which must be set together by
    ''' the caller.
    ''' </summary>
    Private _PermitID As Integer
    Public Property PermitID() As Integer
        Get
            Return _PermitID
        End Get
        Set(ByVal Value As Integer)
            _PermitID = Value
        End Set
    End Property

    Private _PermitDesc As String
    Public Property PermitDesc() As String
        Get
            Return IIf(_PermitDesc Is Nothing, "", _PermitDesc)
        End Get
        Set(ByVal Value As String)
            _PermitDesc = Value
        End Set
    End Property

    ''' <summary>
    ''' The private and public comment groups are parallel but independent; setting one group's ID,
    ''' code or description leaves the other group untouched.
    ''' </summary>
    Private _PrivateCommentsID As Integer
    Public Property PrivateCommentsID() As Integer
        Get
            Return _PrivateCommentsID
        End Get
        Set(ByVal Value As Integer)
            _PrivateCommentsID = Value
        End Set
    End Property

    Private _PrivateCommentsCode As String
    Public Property PrivateCommentsCode() As String
        Get
            Return IIf(_PrivateCommentsCode Is Nothing, "", _PrivateCommentsCode)
        End Get
        Set(ByVal Value As String)
            _PrivateCommentsCode = Value
        End Set
    End Property

    Private _PrivateCommentsDesc As String
    Public Property PrivateCommentsDesc() As String
        Get
            Return IIf(_PrivateCommentsDesc Is Nothing, "", _PrivateCommentsDesc)
        End Get
        Set(ByVal Value As String)
            _PrivateCommentsDesc = Value
        End Set
    End Property

    Private _PublicCommentsID As Integer
    Public Property PublicCommentsID() As Integer
        Get
            Return _PublicCommentsID
        End Get
        Set(ByVal Value As Integer)
            _PublicCommentsID = Value
        End Set
    End Property

    Private _PublicCommentsCode As String
    Public Property PublicCommentsCode() As String
        Get
            Return IIf(_PublicCommentsCode Is Nothing, "", _PublicCommentsCode)
        End Get
        Set(ByVal Value As String)
            _PublicCommentsCode = Value
        End Set
    End Property

    Private _PublicCommentsDesc As String
    Public Property PublicCommentsDesc() As String
        Get
            Return IIf(_PublicCommentsDesc Is Nothing, "", _PublicCommentsDesc)
        End Get
        Set(ByVal Value As String)
            _PublicCommentsDesc = Value
        End Set
    End Property

    ''' <summary>
    ''' Shares its name, apart from case, with Citation.ADDITIONAL_COMMENTS_TXT, but this getter
    ''' never returns Nothing. Copying it into a citation therefore always stores a string, so an
    ''' element is saved even when the text is empty.
    ''' </summary>
    Private _Additional_Comments_Txt As String
    Public Property Additional_Comments_Txt() As String
        Get
            Return IIf(_Additional_Comments_Txt Is Nothing, "", _Additional_Comments_Txt)
        End Get
        Set(ByVal Value As String)
            _Additional_Comments_Txt = Value
        End Set
    End Property

    ''' <summary>
    ''' Plain Integer storage starting at 0, with no check or reset here, so it keeps its last value
    ''' until some caller assigns another.
    ''' </summary>
    Private _ReloadUserDropdown As Integer
    Public Property ReloadUserDropdown() As Integer
        Get
            Return _ReloadUserDropdown
        End Get
        Set(ByVal Value As Integer)
            _ReloadUserDropdown = Value
        End Set
    End Property

    ''' <summary>
    ''' An Integer rather than a Boolean, so any value can be stored; the class does not limit it to
    ''' 0 or 1.
    ''' </summary>
    Private _IsWakeupFeatureOn As Integer
    Public Property IsWakeupFeatureOn() As Integer
        Get
            Return _IsWakeupFeatureOn
        End Get
        Set(ByVal Value As Integer)
            _IsWakeupFeatureOn = Value
        End Set
    End Property

    ''' <summary>
    ''' A String rather than a Boolean, read as "" when unset, with its text stored unchecked.
    ''' </summary>
    Private _DisableVoidForUser As String
    Public Property DisableVoidForUser() As String
        Get
            Return IIf(_DisableVoidForUser Is Nothing, "", _DisableVoidForUser)
        End Get
        Set(ByVal Value As String)
            _DisableVoidForUser = Value
        End Set
    End Property

#End Region

End Class
