Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace HandheldWebService
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.1432"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ServiceSoap", [Namespace]:="http://tempuri.org/")>  _
    Partial Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        Public Sub New()
            ' The base constructor sets the SOAP client defaults before Url is assigned on the
            ' next line.
            MyBase.New
            ' Every new instance points at the endpoint stored in the HandheldWebServiceUrl
            ' application setting; a caller can still set Url on one instance to reach another
            ' server.
            Me.Url = Global.PellaLia.My.MySettings.Default.HandheldWebServiceUrl
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Validate_HH_Device", RequestElementName:="Validate_HH_Device", RequestNamespace:="http://tempuri.org/", ResponseElementName:="Validate_HH_DeviceResponse", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ValidateDevice(ByVal sAgencyCode As String, ByVal sDeviceCode As String, ByVal sUsername As String, ByVal sPassword As String, ByVal sHandheldUniqueID As String) As <System.Xml.Serialization.XmlElementAttribute("Validate_HH_DeviceResult")> LookupInfo
            ' Invoke finds this method by the name string, writes the array items in order as
            ' child elements of the Validate_HH_Device request, and posts it to Url. The string
            ' must equal this method's own name and the array must follow the parameter order, or
            ' the call is mapped wrongly. A SOAP fault or network failure arrives as an exception,
            ' not as a returned value.
            Dim results() As Object = Me.Invoke("ValidateDevice", New Object() {sAgencyCode, sDeviceCode, sUsername, sPassword, sHandheldUniqueID})
            ' The first item of results is the Validate_HH_DeviceResult element read back as a
            ' LookupInfo; a reply without an exception can still report failure through
            ' SuccessInd.
            Return CType(results(0),LookupInfo)
        End Function
        
        '''<remarks/>
        Public Function BeginValidateDevice(ByVal sAgencyCode As String, ByVal sDeviceCode As String, ByVal sUsername As String, ByVal sPassword As String, ByVal sHandheldUniqueID As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Sends the same request as ValidateDevice without waiting; callback fires when the
            ' reply or failure arrives, and asyncState is handed back on the returned
            ' IAsyncResult.
            Return Me.BeginInvoke("ValidateDevice", New Object() {sAgencyCode, sDeviceCode, sUsername, sPassword, sHandheldUniqueID}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndValidateDevice(ByVal asyncResult As System.IAsyncResult) As LookupInfo
            ' Pass the IAsyncResult returned by BeginValidateDevice; EndInvoke waits if the call
            ' is still running and throws any fault the call produced.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),LookupInfo)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Download_Sync_Monitor", RequestElementName:="Download_Sync_Monitor", RequestNamespace:="http://tempuri.org/", ResponseElementName:="Download_Sync_MonitorResponse", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadSyncMonitor(ByVal sAgencyCode As String, ByVal sDeviceCode As String, ByVal dtLastSyncDate As Date, ByVal sUsername As String, ByVal sPassword As String, ByVal sHandheldUniqueID As String) As <System.Xml.Serialization.XmlElementAttribute("Download_Sync_MonitorResult")> LookupInfo
            ' dtLastSyncDate travels as an XML date-time in the third slot, between the device
            ' code and the user name, matching the parameter list.
            Dim results() As Object = Me.Invoke("DownloadSyncMonitor", New Object() {sAgencyCode, sDeviceCode, dtLastSyncDate, sUsername, sPassword, sHandheldUniqueID})
            ' The Download_Sync_MonitorResult element comes back as the first item and is cast to
            ' LookupInfo.
            Return CType(results(0),LookupInfo)
        End Function
        
        '''<remarks/>
        Public Function BeginDownloadSyncMonitor(ByVal sAgencyCode As String, ByVal sDeviceCode As String, ByVal dtLastSyncDate As Date, ByVal sUsername As String, ByVal sPassword As String, ByVal sHandheldUniqueID As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Array order here has to match DownloadSyncMonitor exactly, because the name string
            ' ties this call to that method's mapping.
            Return Me.BeginInvoke("DownloadSyncMonitor", New Object() {sAgencyCode, sDeviceCode, dtLastSyncDate, sUsername, sPassword, sHandheldUniqueID}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndDownloadSyncMonitor(ByVal asyncResult As System.IAsyncResult) As LookupInfo
            ' Waits for and unpacks a call started by BeginDownloadSyncMonitor; faults from the
            ' server are thrown here.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),LookupInfo)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Upload_Hanheld_Tickets", RequestElementName:="Upload_Hanheld_Tickets", RequestNamespace:="http://tempuri.org/", ResponseElementName:="Upload_Hanheld_TicketsResponse", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadTicket(ByVal sAgencyCode As String, ByVal sDeviceCode As String, ByVal sTicket As String, ByVal sUsername As String, ByVal sPassword As String, ByVal sHandheldUniqueID As String) As <System.Xml.Serialization.XmlElementAttribute("Upload_Hanheld_TicketsResult")> LookupInfo
            ' sTicket is sent whole as one string element; its content is not checked or changed
            ' on this side before sending.
            Dim results() As Object = Me.Invoke("UploadTicket", New Object() {sAgencyCode, sDeviceCode, sTicket, sUsername, sPassword, sHandheldUniqueID})
            Return CType(results(0),LookupInfo)
        End Function
        
        '''<remarks/>
        Public Function BeginUploadTicket(ByVal sAgencyCode As String, ByVal sDeviceCode As String, ByVal sTicket As String, ByVal sUsername As String, ByVal sPassword As String, ByVal sHandheldUniqueID As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Uses the UploadTicket mapping, so the wire name and namespaces come from that
            ' method's SoapDocumentMethod attribute rather than from this one.
            Return Me.BeginInvoke("UploadTicket", New Object() {sAgencyCode, sDeviceCode, sTicket, sUsername, sPassword, sHandheldUniqueID}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndUploadTicket(ByVal asyncResult As System.IAsyncResult) As LookupInfo
            ' Completes an upload started by BeginUploadTicket and returns its LookupInfo,
            ' throwing if the call failed.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),LookupInfo)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Download_Table", RequestElementName:="Download_Table", RequestNamespace:="http://tempuri.org/", ResponseElementName:="Download_TableResponse", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadTable(ByVal sAgencyCode As String, ByVal sDeviceCode As String, ByVal sTableName As String, ByVal sColumnAsAttribute As String, ByVal sFilterColumnName As String, ByVal sFilterColumnValue As String, ByVal sColumnToSort As String, ByVal sUsername As String, ByVal sPassword As String, ByVal sHandheldUniqueID As String) As <System.Xml.Serialization.XmlElementAttribute("Download_TableResult")> LookupInfo
            ' Ten values go in this order: agency and device codes, table name,
            ' sColumnAsAttribute, filter column and value, sort column, then user name, password
            ' and handheld ID. All are String, so swapping two would still compile but would send
            ' each under the wrong element name.
            Dim results() As Object = Me.Invoke("DownloadTable", New Object() {sAgencyCode, sDeviceCode, sTableName, sColumnAsAttribute, sFilterColumnName, sFilterColumnValue, sColumnToSort, sUsername, sPassword, sHandheldUniqueID})
            ' Only the first results item is used; it carries the Download_TableResult element as
            ' a LookupInfo.
            Return CType(results(0),LookupInfo)
        End Function
        
        '''<remarks/>
        Public Function BeginDownloadTable(ByVal sAgencyCode As String, ByVal sDeviceCode As String, ByVal sTableName As String, ByVal sColumnAsAttribute As String, ByVal sFilterColumnName As String, ByVal sFilterColumnValue As String, ByVal sColumnToSort As String, ByVal sUsername As String, ByVal sPassword As String, ByVal sHandheldUniqueID As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Must list the same ten values in the same order as DownloadTable, since BeginInvoke
            ' uses that method's parameter mapping.
            Return Me.BeginInvoke("DownloadTable", New Object() {sAgencyCode, sDeviceCode, sTableName, sColumnAsAttribute, sFilterColumnName, sFilterColumnValue, sColumnToSort, sUsername, sPassword, sHandheldUniqueID}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndDownloadTable(ByVal asyncResult As System.IAsyncResult) As LookupInfo
            ' Finishes a DownloadTable call begun asynchronously; the returned object is built the
            ' same way as the synchronous result.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),LookupInfo)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Update_Sync_date", RequestElementName:="Update_Sync_date", RequestNamespace:="http://tempuri.org/", ResponseElementName:="Update_Sync_dateResponse", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateSyncDate(ByVal sAgencyCode As String, ByVal sDeviceCode As String, ByVal sColumnToUpdate As String, ByVal sUsername As String, ByVal sPassword As String) As <System.Xml.Serialization.XmlElementAttribute("Update_Sync_dateResult")> LookupInfo
            ' Unlike the other calls, this one takes five values and sends no handheld unique ID;
            ' sColumnToUpdate is passed through as a plain string.
            Dim results() As Object = Me.Invoke("UpdateSyncDate", New Object() {sAgencyCode, sDeviceCode, sColumnToUpdate, sUsername, sPassword})
            ' The Update_Sync_dateResult element is read back as the first result and cast to
            ' LookupInfo.
            Return CType(results(0),LookupInfo)
        End Function
        
        '''<remarks/>
        Public Function BeginUpdateSyncDate(ByVal sAgencyCode As String, ByVal sDeviceCode As String, ByVal sColumnToUpdate As String, ByVal sUsername As String, ByVal sPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Five values in the same order as UpdateSyncDate; callback and asyncState are not
            ' part of the request.
            Return Me.BeginInvoke("UpdateSyncDate", New Object() {sAgencyCode, sDeviceCode, sColumnToUpdate, sUsername, sPassword}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndUpdateSyncDate(ByVal asyncResult As System.IAsyncResult) As LookupInfo
            ' Blocks until the UpdateSyncDate call ends, then returns its LookupInfo or throws its
            ' fault.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),LookupInfo)
        End Function
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.1432"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class LookupInfo
        
        ''' <summary>
        ''' Starts False, so a reply that lacks a SuccessInd element reads as not successful.
        ''' </summary>
        Private successIndField As Boolean
        
        ''' <summary>
        ''' Stays Nothing when the reply carries no ErrorMsg element.
        ''' </summary>
        Private errorMsgField As String
        
        ''' <summary>
        ''' Holds the payload of a reply as one string; this type keeps it unparsed.
        ''' </summary>
        Private lookupDataField As String
        
        '''<remarks/>
        Public Property SuccessInd() As Boolean
            Get
                ' XmlSerializer writes and reads this public property as the SuccessInd element;
                ' the private field itself is not serialised.
                Return Me.successIndField
            End Get
            Set
                Me.successIndField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ErrorMsg() As String
            Get
                Return Me.errorMsgField
            End Get
            Set
                Me.errorMsgField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property LookupData() As String
            Get
                ' Returned exactly as received in the LookupData element, with no parsing in this
                ' class.
                Return Me.lookupDataField
            End Get
            Set
                Me.lookupDataField = value
            End Set
        End Property
    End Class
    
End Namespace
