' Declares the SOAP operations a client of the SMS web service can call, one method per operation.
' Each operation's Action is the contract namespace followed by the operation name, and each uses
' XmlSerializer, so DataSet and DataTable values travel as XML. Many operations identify the
' caller by a logID or session string, and the contact operations also take a passkey. With Option
' Strict Off, a caller passing a String where an Integer is declared still compiles and is
' converted only at run time.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data

Namespace SMSSend
    
    ''' <summary>
    ''' Namespace must match the service's XML namespace, and ConfigurationName must match the
    ''' contract named by the client endpoint in the configuration file, or WCF cannot find the
    ''' endpoint.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(Namespace:="http://webservice.jalnerel.com/", ConfigurationName:="SMSSend.ServiceSoap")>  _
    Public Interface ServiceSoap
        
        ''' <summary>
        ''' ReplyAction "*" accepts a reply with any action, and XmlSerializerFormat replaces the
        ''' data contract serializer; every operation below repeats both settings. Method and
        ''' parameter names become element names in the wrapped SOAP body, so renaming any of them
        ''' changes the messages sent.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://webservice.jalnerel.com/ClientLogIn", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function ClientLogIn(ByVal userName As String, ByVal passWord As String) As String()
        
        ''' <summary>
        ''' Same credentials as ClientLogIn plus a Version string, and it also returns a string
        ''' array.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://webservice.jalnerel.com/LogInV", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function LogInV(ByVal userName As String, ByVal passWord As String, ByVal Version As String) As String()
        
        ''' <summary>
        ''' Authenticates with user name and password rather than a logID, and is the only operation
        ''' with a Decimal argument.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://webservice.jalnerel.com/TransferBalance", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function TransferBalance(ByVal UserName As String, ByVal PassWord As String, ByVal UserInfo As String, ByVal TypeUser As Integer, ByVal Balance As Decimal) As Integer
        
        ''' <summary>
        ''' Takes only the logID and returns a string array.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://webservice.jalnerel.com/getSenderID", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function getSenderID(ByVal logID As String) As String()
        
        ''' <summary>
        ''' Unlike ClientLogIn and LogInV, returns a single String rather than an array.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://webservice.jalnerel.com/LogIn", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function LogIn(ByVal userName As String, ByVal passWord As String) As String
        
        ''' <summary>
        ''' Takes only the logID and returns an Integer.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://webservice.jalnerel.com/getBalance", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function getBalance(ByVal logID As String) As Integer
        
        ''' <summary>
        ''' sendDate goes on the wire as an xs:dateTime, and ReceiverNumbers as a string array. The
        ''' parameter named getSenderID keeps the same name as the operation above.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://webservice.jalnerel.com/sendSMS", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function sendSMS(ByVal logID As String, ByVal smsMessage As String, ByVal Lang As String, ByVal sendDate As Date, ByVal ReceiverNumbers() As String, ByVal MessageType As Integer, ByVal getSenderID As String) As Integer
        
        ''' <summary>
        ''' Its parameter list is identical to sendSMS, so calling one in place of the other
        ''' compiles without complaint but posts to the other Action.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://webservice.jalnerel.com/CreateBatch", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function CreateBatch(ByVal logID As String, ByVal smsMessage As String, ByVal Lang As String, ByVal sendDate As Date, ByVal ReceiverNumbers() As String, ByVal MessageType As Integer, ByVal getSenderID As String) As Integer
        
        ''' <summary>
        ''' BatchId is an Integer here, while the delivery report operations take batchid as a
        ''' String, so callers must convert between them.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://webservice.jalnerel.com/UpdateBatchStatus", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function UpdateBatchStatus(ByVal LogId As String, ByVal BatchId As Integer) As Integer
        
        ''' <summary>
        ''' Takes only a session string and answers with a Boolean.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://webservice.jalnerel.com/isAlive", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function isAlive(ByVal sessionID As String) As Boolean
        
        ''' <summary>
        ''' Returns a whole DataSet, deserialized by XmlSerializer from the reply.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://webservice.jalnerel.com/GetContacts", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function GetContacts(ByVal logID As String, ByVal passkey As String) As System.Data.DataSet
        
        ''' <summary>
        ''' Sends a DataSet with the passkey but no logID, and returns a String.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://webservice.jalnerel.com/SaveAppContacts", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function SaveAppContacts(ByVal DSContacts As System.Data.DataSet, ByVal passkey As String) As String
        
        ''' <summary>
        ''' Shares its signature with GetDeliveryReportWithAllStatus below; both return a DataTable
        ''' keyed by a string batch id and a mobile number.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://webservice.jalnerel.com/GetDeliveryReport", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function GetDeliveryReport(ByVal batchid As String, ByVal mobile As String) As System.Data.DataTable
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://webservice.jalnerel.com/GetDeliveryReportWithAllStatus", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function GetDeliveryReportWithAllStatus(ByVal batchid As String, ByVal mobile As String) As System.Data.DataTable
        
        ''' <summary>
        ''' Returns a single String, not an array or table.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://webservice.jalnerel.com/returnAllServerID", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function returnAllServerID(ByVal logID As String, ByVal passkey As String) As String
        
        ''' <summary>
        ''' Same parameters and return type as returnAllServerID.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://webservice.jalnerel.com/returnAllGroupServerID", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function returnAllGroupServerID(ByVal logID As String, ByVal passkey As String) As String
        
        ''' <summary>
        ''' The name is used as spelled because it also forms the Action URI; changing it would
        ''' address a different operation.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://webservice.jalnerel.com/SaveAppContactGoup", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function SaveAppContactGoup(ByVal DSContacts As System.Data.DataSet, ByVal passkey As String) As System.Data.DataSet
        
        ''' <summary>
        ''' Here the session string is the second argument, after the DataSet, not the first.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://webservice.jalnerel.com/UpdatePhoneBook", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function UpdatePhoneBook(ByVal ds As System.Data.DataSet, ByVal session As String, ByVal passkey As String) As Boolean
        
        ''' <summary>
        ''' All five arguments are strings, including the three id lists.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://webservice.jalnerel.com/DeleteContact_Group", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function DeleteContact_Group(ByVal GroupIdStr As String, ByVal ContactIdStr As String, ByVal ContactGroupContactIdStr As String, ByVal SessionLogIn As String, ByVal passkey As String) As Boolean
        
        ''' <summary>
        ''' Takes no arguments and returns a String.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://webservice.jalnerel.com/GetLastVersion", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function GetLastVersion() As String
        
        ''' <summary>
        ''' Takes no arguments and returns a string array.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://webservice.jalnerel.com/GetUpdate", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function GetUpdate() As String()
        
        ''' <summary>
        ''' Returns a Boolean, whereas GetStatusOfBatch returns an Integer for a similar pair of
        ''' inputs.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://webservice.jalnerel.com/GetBatchStatus", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function GetBatchStatus(ByVal str As String, ByVal BatchId As Integer) As Boolean
        
        ''' <summary>
        ''' Puts batchId before logId, the reverse of UpdateMessageOrigine and the status operations
        ''' below.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://webservice.jalnerel.com/deleteSMS", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function deleteSMS(ByVal batchId As Integer, ByVal logId As String) As Integer
        
        ''' <summary>
        ''' The only batch operation here without a logID; it takes the batch, a date and the new
        ''' text.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://webservice.jalnerel.com/UpdateMessage", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function UpdateMessage(ByVal batchId As Integer, ByVal datesms As Date, ByVal textsms As String) As Integer
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://webservice.jalnerel.com/UpdateMessageOrigine", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function UpdateMessageOrigine(ByVal logid As String, ByVal batchId As Integer) As Integer
        
        ''' <summary>
        ''' Status travels as a plain Integer.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://webservice.jalnerel.com/UpdateMessageChangeStatus", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function UpdateMessageChangeStatus(ByVal logid As String, ByVal batchId As Integer, ByVal Status As Integer) As Integer
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://webservice.jalnerel.com/GetStatusOfBatch", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function GetStatusOfBatch(ByVal logid As String, ByVal batchId As Integer) As Integer
        
        ''' <summary>
        ''' Sends the local Date and returns a string array.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://webservice.jalnerel.com/CheckDateSync", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function CheckDateSync(ByVal localdate As Date) As String()
    End Interface
End Namespace
