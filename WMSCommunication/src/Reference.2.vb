' Defines the client side of a SOAP service whose contract namespace is
' urn:microsoft-dynamics-schemas/codeunit/ScanWS. A caller invokes a plain method on
' ScanWS_PortClient, which packs the arguments into a wrapper message class such as Post or
' PostException. The client then calls its own explicit interface implementation, which forwards
' the message to the channel managed by ClientBase, and finally unpacks the reply wrapper. The
' reponse class carries the reply body, its elements are written in a fixed order, and every
' setter raises PropertyChanged. No state is shared between calls apart from the channel that
' ClientBase holds.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization
Imports System.ComponentModel
Imports System.ServiceModel


Namespace ScanWS
    
    ''' <summary>
    ''' Reply payload shared by Post, PostException and both of their results. It is bound to the
    ''' xmlport XML namespace, not the service namespace, so its child elements are qualified with
    ''' x11155076. Each setter stores the value first and then raises PropertyChanged with the
    ''' property's own name. The event fires even when the new value equals the old one. The string
    ''' passed must match the property name exactly for bound listeners to react.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:microsoft-dynamics-nav/xmlports/x11155076")>  _
    Public Class reponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private scanViewField As ScanView
        
        ''' <summary>
        ''' Each array item becomes one repeated viewline element with no wrapping element, and the
        ''' same holds for the three arrays below.
        ''' </summary>
        Private viewlineField() As viewline
        
        Private viewactionField() As viewaction
        
        Private sessionvariableField() As sessionvariable
        
        Private viewvariableField() As viewvariable
        
        Private textField() As String
        
        ''' <summary>
        ''' The Order values 0 through 4 fix the sequence of child elements on the wire, and the
        ''' serializer expects incoming XML in that sequence. Renumbering them, or adding an element
        ''' without an Order, changes or breaks the schema the client reads and writes.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property ScanView() As ScanView
            Get
                Return Me.scanViewField
            End Get
            Set
                Me.scanViewField = value
                ' The event is raised after the assignment, so a handler that reads ScanView sees
                ' the new value.
                Me.RaisePropertyChanged("ScanView")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("viewline", Order:=1)>  _
        Public Property viewline() As viewline()
            Get
                Return Me.viewlineField
            End Get
            Set
                Me.viewlineField = value
                Me.RaisePropertyChanged("viewline")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("viewaction", Order:=2)>  _
        Public Property viewaction() As viewaction()
            Get
                Return Me.viewactionField
            End Get
            Set
                Me.viewactionField = value
                Me.RaisePropertyChanged("viewaction")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("sessionvariable", Order:=3)>  _
        Public Property sessionvariable() As sessionvariable()
            Get
                Return Me.sessionvariableField
            End Get
            Set
                Me.sessionvariableField = value
                Me.RaisePropertyChanged("sessionvariable")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("viewvariable", Order:=4)>  _
        Public Property viewvariable() As viewvariable()
            Get
                Return Me.viewvariableField
            End Get
            Set
                Me.viewvariableField = value
                Me.RaisePropertyChanged("viewvariable")
            End Set
        End Property
        
        ''' <summary>
        ''' Collects loose text content of the reponse element, which is text mixed between the
        ''' child elements, into an array. On output the array is written back as text. This member
        ''' takes no Order because it is not an element.
        ''' </summary>
        <System.Xml.Serialization.XmlTextAttribute()>  _
        Public Property Text() As String()
            Get
                Return Me.textField
            End Get
            Set
                Me.textField = value
                Me.RaisePropertyChanged("Text")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Notifies listeners with the name of the property that changed. It is Protected so a
        ''' derived class can raise the event for its own members.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' PropertyChangedEvent is the hidden backing field Visual Basic creates for the event.
            ' The handler is copied into a local so that a handler removed on another thread
            ' between the test and the call cannot leave Nothing to invoke.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Request message for the Post operation. Because IsWrapped is true, both members are sent
    ''' inside one Post element: request first, then response, as Order sets. The current response
    ''' is sent along with the request, and the service returns a response in Post_Result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="Post", WrapperNamespace:="urn:microsoft-dynamics-schemas/codeunit/ScanWS", IsWrapped:=true)>  _
    Public Class Post
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="urn:microsoft-dynamics-schemas/codeunit/ScanWS", Order:=0)>  _
        Public request As WMSCommunication.ScanWS.request
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="urn:microsoft-dynamics-schemas/codeunit/ScanWS", Order:=1)>  _
        Public response As WMSCommunication.ScanWS.reponse
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Assigns both references as given and performs no validation, so either may be Nothing.
        ''' </summary>
        Public Sub New(ByVal request As WMSCommunication.ScanWS.request, ByVal response As WMSCommunication.ScanWS.reponse)
            MyBase.New
            Me.request = request
            Me.response = response
        End Sub
    End Class
    
    ''' <summary>
    ''' Request message for PostException, laid out like Post but with the exception text placed
    ''' between request and response at Order 1.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="PostException", WrapperNamespace:="urn:microsoft-dynamics-schemas/codeunit/ScanWS", IsWrapped:=true)>  _
    Public Class PostException
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="urn:microsoft-dynamics-schemas/codeunit/ScanWS", Order:=0)>  _
        Public request As WMSCommunication.ScanWS.request
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="urn:microsoft-dynamics-schemas/codeunit/ScanWS", Order:=1)>  _
        Public exception As String
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="urn:microsoft-dynamics-schemas/codeunit/ScanWS", Order:=2)>  _
        Public response As WMSCommunication.ScanWS.reponse
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal request As WMSCommunication.ScanWS.request, ByVal exception As String, ByVal response As WMSCommunication.ScanWS.reponse)
            MyBase.New
            Me.request = request
            Me.exception = exception
            Me.response = response
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply wrapper for Post, whose only body member is the response the service sends back.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="Post_Result", WrapperNamespace:="urn:microsoft-dynamics-schemas/codeunit/ScanWS", IsWrapped:=true)>  _
    Public Class Post_Result
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="urn:microsoft-dynamics-schemas/codeunit/ScanWS", Order:=0)>  _
        Public response As WMSCommunication.ScanWS.reponse
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="PostException_Result", WrapperNamespace:="urn:microsoft-dynamics-schemas/codeunit/ScanWS", IsWrapped:=true)>  _
    Public Class PostException_Result
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="urn:microsoft-dynamics-schemas/codeunit/ScanWS", Order:=0)>  _
        Public response As WMSCommunication.ScanWS.reponse
    End Class
    
    ''' <summary>
    ''' Sends one XML document as a string value. The serializer writes it as escaped text inside
    ''' the xml element rather than as nested elements.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="PostGeoLocations", WrapperNamespace:="urn:microsoft-dynamics-schemas/codeunit/ScanWS", IsWrapped:=true)>  _
    Public Class PostGeoLocations
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="urn:microsoft-dynamics-schemas/codeunit/ScanWS", Order:=0)>  _
        Public xml As String
    End Class
    
    ''' <summary>
    ''' Reply wrapper with no body members, so a successful PostGeoLocations call returns no data to
    ''' the caller.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="PostGeoLocations_Result", WrapperNamespace:="urn:microsoft-dynamics-schemas/codeunit/ScanWS", IsWrapped:=true)>  _
    Public Class PostGeoLocations_Result
    End Class
    
    ''' <summary>
    ''' Request message for StandardNavError, carrying only the exception text.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="StandardNavError", WrapperNamespace:="urn:microsoft-dynamics-schemas/codeunit/ScanWS", IsWrapped:=true)>  _
    Public Class StandardNavError
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="urn:microsoft-dynamics-schemas/codeunit/ScanWS", Order:=0)>  _
        Public exception As String
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="StandardNavError_Result", WrapperNamespace:="urn:microsoft-dynamics-schemas/codeunit/ScanWS", IsWrapped:=true)>  _
    Public Class StandardNavError_Result
        
        ''' <summary>
        ''' The Boolean returned by the service, which StandardNavError hands back unchanged.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="urn:microsoft-dynamics-schemas/codeunit/ScanWS", Order:=0)>  _
        Public return_value As Boolean
    End Class
    
    ''' <summary>
    ''' Proxy for ScanWS_Port. ClientBase creates and owns the channel, and each constructor picks
    ''' the endpoint either from configuration or from an explicit binding and address. Every plain
    ''' method wraps its arguments, calls through the interface, and unwraps the reply.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class ScanWS_PortClient
        Inherits System.ServiceModel.ClientBase(Of WMSCommunication.ScanWS.ScanWS_Port)
        Implements WMSCommunication.ScanWS.ScanWS_Port
        
        ''' <summary>
        ''' Uses the single configured endpoint whose contract matches ScanWS.ScanWS_Port.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' The configuration entry supplies the binding, while remoteAddress replaces the address
        ''' stored in that entry.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function Post(ByVal request As WMSCommunication.ScanWS.Post) As WMSCommunication.ScanWS.Post_Result Implements WMSCommunication.ScanWS.ScanWS_Port.Post
            ' Forwards the wrapped message to the channel, which ClientBase opens on first use.
            Return MyBase.Channel.Post(request)
        End Function
        
        ''' <summary>
        ''' Wraps request and the current response into a Post message, sends it, and then reassigns
        ''' the caller's response variable. For example, after Post(req, r), r refers to the reponse
        ''' read from the reply, not to the object passed in. If the reply has no response element,
        ''' r becomes Nothing.
        ''' </summary>
        Public Sub Post(ByVal request As WMSCommunication.ScanWS.request, ByRef response As WMSCommunication.ScanWS.reponse)
            Dim inValue As WMSCommunication.ScanWS.Post = New WMSCommunication.ScanWS.Post()
            inValue.request = request
            inValue.response = response
            ' Casting Me to ScanWS_Port selects the message-contract method, not this overload
            ' with two parameters.
            Dim retVal As WMSCommunication.ScanWS.Post_Result = CType(Me,WMSCommunication.ScanWS.ScanWS_Port).Post(inValue)
            response = retVal.response
        End Sub
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function PostException(ByVal request As WMSCommunication.ScanWS.PostException) As WMSCommunication.ScanWS.PostException_Result Implements WMSCommunication.ScanWS.ScanWS_Port.PostException
            ' Forwards the wrapped PostException message to the channel unchanged.
            Return MyBase.Channel.PostException(request)
        End Function
        
        ''' <summary>
        ''' Same round trip as the Post overload above, with the exception text placed between
        ''' request and response in the outgoing message.
        ''' </summary>
        Public Sub PostException(ByVal request As WMSCommunication.ScanWS.request, ByVal exception As String, ByRef response As WMSCommunication.ScanWS.reponse)
            Dim inValue As WMSCommunication.ScanWS.PostException = New WMSCommunication.ScanWS.PostException()
            inValue.request = request
            inValue.exception = exception
            inValue.response = response
            Dim retVal As WMSCommunication.ScanWS.PostException_Result = CType(Me,WMSCommunication.ScanWS.ScanWS_Port).PostException(inValue)
            ' The caller's response is replaced by the one in the reply, exactly as in Post.
            response = retVal.response
        End Sub
        
        ''' <summary>
        ''' Takes a distinct name so that the public name PostGeoLocations stays free for the string
        ''' overload. The Implements clause still maps this function to the contract operation.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function ScanWS_ScanWS_Port_PostGeoLocations(ByVal request As WMSCommunication.ScanWS.PostGeoLocations) As WMSCommunication.ScanWS.PostGeoLocations_Result Implements WMSCommunication.ScanWS.ScanWS_Port.PostGeoLocations
            Return MyBase.Channel.PostGeoLocations(request)
        End Function
        
        ''' <summary>
        ''' Sends the XML string and discards the empty result. Nothing comes back to the caller
        ''' unless the channel call throws.
        ''' </summary>
        Public Sub PostGeoLocations(ByVal xml As String)
            Dim inValue As WMSCommunication.ScanWS.PostGeoLocations = New WMSCommunication.ScanWS.PostGeoLocations()
            inValue.xml = xml
            CType(Me,WMSCommunication.ScanWS.ScanWS_Port).PostGeoLocations(inValue)
        End Sub
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function ScanWS_ScanWS_Port_StandardNavError(ByVal request As WMSCommunication.ScanWS.StandardNavError) As WMSCommunication.ScanWS.StandardNavError_Result Implements WMSCommunication.ScanWS.ScanWS_Port.StandardNavError
            Return MyBase.Channel.StandardNavError(request)
        End Function
        
        ''' <summary>
        ''' Sends the exception text and returns the service's Boolean reply as is.
        ''' </summary>
        Public Function StandardNavError(ByVal exception As String) As Boolean
            Dim inValue As WMSCommunication.ScanWS.StandardNavError = New WMSCommunication.ScanWS.StandardNavError()
            inValue.exception = exception
            Dim retVal As WMSCommunication.ScanWS.StandardNavError_Result = CType(Me,WMSCommunication.ScanWS.ScanWS_Port).StandardNavError(inValue)
            Return retVal.return_value
        End Function
    End Class
    
End Namespace


''' <summary>
''' The explicit values 0 and 1 keep each member's number fixed even if members are reordered or new
''' ones are inserted.
''' </summary>
Public Enum EntryType
    
    Numeric = 0
    
    AlphaNumeric = 1
End Enum

Namespace ScanWS
    
    ''' <summary>
    ''' ConfigurationName is the contract name that endpoint entries in configuration must use for
    ''' ScanWS_PortClient's configuration-based constructors to find them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute([Namespace]:="urn:microsoft-dynamics-schemas/codeunit/ScanWS", ConfigurationName:="ScanWS.ScanWS_Port")>  _
    Public Interface ScanWS_Port
        
        ''' <summary>
        ''' Action sets the SOAP action header sent for Post, and ReplyAction "*" accepts a reply
        ''' carrying any action. XmlSerializerFormat makes XmlSerializer handle the messages, which
        ''' is why the XmlElement, XmlType and Order attributes on the classes above take effect.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:microsoft-dynamics-schemas/codeunit/ScanWS:Post", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function Post(ByVal request As WMSCommunication.ScanWS.Post) As WMSCommunication.ScanWS.Post_Result
        
        <System.ServiceModel.OperationContractAttribute(Action:="urn:microsoft-dynamics-schemas/codeunit/ScanWS:PostException", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function PostException(ByVal request As WMSCommunication.ScanWS.PostException) As WMSCommunication.ScanWS.PostException_Result
        
        <System.ServiceModel.OperationContractAttribute(Action:="urn:microsoft-dynamics-schemas/codeunit/ScanWS:PostGeoLocations", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function PostGeoLocations(ByVal request As WMSCommunication.ScanWS.PostGeoLocations) As WMSCommunication.ScanWS.PostGeoLocations_Result
        
        ''' <summary>
        ''' Follows the same action pattern as the other operations. Its result carries the Boolean
        ''' that StandardNavError returns.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:microsoft-dynamics-schemas/codeunit/ScanWS:StandardNavError", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function StandardNavError(ByVal request As WMSCommunication.ScanWS.StandardNavError) As WMSCommunication.ScanWS.StandardNavError_Result
    End Interface
End Namespace
