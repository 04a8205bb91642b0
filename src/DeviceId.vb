Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

'The important part of this code sample is the P/Invoke declaration.

Public Class DeviceId

#Region "GetDeviceId API"

    'The declaration for the GetDeviceUniqueID function from Coredll.dll.
    <DllImport("coredll.dll", EntryPoint:="GetDeviceUniqueID")>
    Private Shared Function GetDeviceUniqueID( _
          <[In](), Out()> ByVal appdata() As Byte, _
          ByVal cbApplictionData As Integer, _
          ByVal dwDeviceIDVersion As Integer, _
          <[In](), Out()> ByVal deviceIDOuput() As Byte, _
          ByRef pcbDeviceIDOutput As UInteger) As Integer
    End Function

#End Region

#Region "Get Device ID Method"

    'A common requirement is to access device ID functionality in  
    ' your Pocket PC application. However, the .NET Framework does 
    ' not provide this functionality. This sample code demonstrates
    ' how to use P/Invoke (platform invocation services) in order  
    ' to create both a device ID class and property.
    Public Shared Function GetDeviceID() As String
        '#################################
        'The following method declaration is similar
        'to invoking a COM object from a Visual Basic
        'application. The main difference is that instead
        'of referencing the COM object in the References
        'dialog of the project properties, you are declaring
        'the reference in your code directly above the class you
        'want to call it from.

        '#################################
        'The following constants are used as parameters to signify the data  
        'in byte arrays.
        'AppSpecificDeviceIDVersion = 1
        'BinaryDeviceIDVersion = 2
        'BinaryDeviceIDLength = 16
        'SHA1DeviceNameHashVersion = 3
        'SHA1DeviceNameHashLength = 20

        'GetDeviceID initiates the byte arrays and lengths and passes them 
        'to the GetDeviceUniqueId method declared above. A string is 
        'returned.

        Dim deviceIDOuput() As Byte

        'This is the data added by the developer to seed the new Device ID.
        'In this example, an application specific Unicode string is passed
        'by first converting to a byte array.

        '#################################
        Dim AppString As String = "MyApplication"

        ' One byte is stored per character. CByte throws OverflowException for any character above
        ' 255, so the seed text must stay within that range.
        Dim AppData(AppString.Length - 1) As Byte
        Dim DeviceIDOutputSize As UInteger

        For i As Integer = 0 To AppString.Length - 1
            AppData(i) = CByte(AscW(AppString(i)))
        Next i
        Dim AppDataSize As Integer = AppData.Length

        '#################################
        'The following code initializes the device unique ID.

        ReDim deviceIDOuput(19)
        ' This is an in/out size. 20 matches deviceIDOuput, which covers indexes 0 to 19, and
        ' tells the call how many bytes it may write.
        DeviceIDOutputSize = 20

        ' Version 1 is the application-specific kind listed in the constants above, and AppData
        ' seeds it. A failed call (a result other than S_OK, 0) gives no ID: "".
        If GetDeviceUniqueID(AppData, AppDataSize, _
             1, deviceIDOuput, _
             DeviceIDOutputSize) <> 0 Then
            Return ""
        End If

        ' Each byte becomes two lowercase hex characters, with a dash before bytes 4, 6, 8 and 10.
        ' Bytes 00 to 13 hex give "00010203-0405-0607-0809-0a0b0c0d0e0f10111213", which is 44
        ' characters.
        Dim strDeviceId As String = ""
        For i As Integer = 0 To deviceIDOuput.Length - 1
            Select Case i
                Case 4, 6, 8, 10
                    strDeviceId = String.Format("{0}-{1}", strDeviceId, _
                        deviceIDOuput(i).ToString("x2"))

                Case Else
                    strDeviceId = String.Format("{0}{1}", strDeviceId, _
                        deviceIDOuput(i).ToString("x2"))

            End Select
        Next i

        Return strDeviceId

    End Function

#End Region

End Class
