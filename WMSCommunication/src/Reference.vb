' Holds the XML message types exchanged with a scanning web service: a request record, the rtnline
' items nested inside it, and records for views, view lines, view actions, and code/value
' variables. Every class stores its data in private fields behind public properties. Each setter
' stores the value and then raises PropertyChanged with the property's own name. XmlSerializer
' reads the attributes: XmlType places each class in one of two xmlports URNs, and the Order
' values fix the element sequence on the wire. No member checks or converts its input, so strings
' pass through exactly as given and integers come from XML parsing.
Namespace ScanWS
    
    ''' <summary>
    ''' Only request and rtnline use the x11155075 URN; the other classes use x11155076. Elements
    ''' read in the wrong URN do not bind to these members and are skipped.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:microsoft-dynamics-nav/xmlports/x11155075")>  _
    Public Class request
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' XmlSerializer only sees public properties, so these private fields reach the wire only
        ''' through the matching property below. Each getter returns its field unchanged, and
        ''' Nothing for strings never assigned.
        ''' </summary>
        Private pidshellField As String
        
        Private windowsuserField As String
        
        Private applicationversionField As String
        
        Private screenwidthField As String
        
        Private screenHeightField As String
        
        Private keyField As String
        
        Private viewNoField As String
        
        Private base64Field As String
        
        Private base64LineNoField As String
        
        ''' <summary>
        ''' Holds the repeated rtnline children. It stays Nothing until assigned, either by a caller
        ''' or by deserialization.
        ''' </summary>
        Private rtnlineField() As rtnline
        
        Private textField() As String
        
        ''' <summary>
        ''' Raised by every setter through RaisePropertyChanged. RaiseEvent does nothing when no
        ''' handler is attached, so properties can be assigned without any listener.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Order is set on every element-mapped member, numbered 0 through 9 here. XmlSerializer
        ''' rejects a class where only some element members carry Order, so a new element property
        ''' needs its own number. Renumbering changes both the written sequence and the sequence
        ''' expected on read.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property pidshell() As String
            Get
                Return Me.pidshellField
            End Get
            Set
                Me.pidshellField = value
                ' Raised unconditionally, even when the new value equals the old one. Assignments
                ' made by XmlSerializer while reading a document also raise it.
                Me.RaisePropertyChanged("pidshell")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property windowsuser() As String
            Get
                Return Me.windowsuserField
            End Get
            Set
                Me.windowsuserField = value
                Me.RaisePropertyChanged("windowsuser")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property applicationversion() As String
            Get
                Return Me.applicationversionField
            End Get
            Set
                Me.applicationversionField = value
                Me.RaisePropertyChanged("applicationversion")
            End Set
        End Property
        
        ''' <summary>
        ''' These screen dimensions are strings here, while ScanView's Height and Width are Integer.
        ''' A caller must format the numbers itself, and any text is accepted.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property Screenwidth() As String
            Get
                Return Me.screenwidthField
            End Get
            Set
                Me.screenwidthField = value
                ' The event name and the default element name both follow the property spelling
                ' "Screenwidth", with a lowercase w. The field's spelling does not matter.
                ' Renaming the property changes the wire element unless an explicit name is added
                ' to XmlElementAttribute.
                Me.RaisePropertyChanged("Screenwidth")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property ScreenHeight() As String
            Get
                Return Me.screenHeightField
            End Get
            Set
                Me.screenHeightField = value
                Me.RaisePropertyChanged("ScreenHeight")
            End Set
        End Property
        
        ''' <summary>
        ''' Key is a String in this class. The key members of viewaction and viewline are Integer,
        ''' so values move between them only through explicit conversion.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property Key() As String
            Get
                Return Me.keyField
            End Get
            Set
                Me.keyField = value
                Me.RaisePropertyChanged("Key")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property ViewNo() As String
            Get
                Return Me.viewNoField
            End Get
            Set
                Me.viewNoField = value
                Me.RaisePropertyChanged("ViewNo")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property Base64() As String
            Get
                Return Me.base64Field
            End Get
            Set
                ' The text is stored as given. Nothing here encodes, decodes, or checks that it is
                ' valid Base64.
                Me.base64Field = value
                Me.RaisePropertyChanged("Base64")
            End Set
        End Property
        
        ''' <summary>
        ''' Base64LineNo is a String, not an Integer, so no numeric parsing happens on read. "7" and
        ''' "007" stay distinct values.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property Base64LineNo() As String
            Get
                Return Me.base64LineNoField
            End Get
            Set
                Me.base64LineNoField = value
                Me.RaisePropertyChanged("Base64LineNo")
            End Set
        End Property
        
        ''' <summary>
        ''' With an explicit element name on an array, XmlSerializer writes one rtnline element per
        ''' item directly inside request, with no wrapping container. For example, two items give
        ''' two sibling rtnline elements in position 9. A Nothing array writes none, and on read the
        ''' siblings are gathered back into a new array.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("rtnline", Order:=9)>  _
        Public Property rtnline() As rtnline()
            Get
                Return Me.rtnlineField
            End Get
            Set
                Me.rtnlineField = value
                Me.RaisePropertyChanged("rtnline")
            End Set
        End Property
        
        ''' <summary>
        ''' XmlText on a String array gathers the text nodes found directly inside the request
        ''' element, in document order. On write, the entries are emitted as text in array order.
        ''' Text members take no Order value, so this one sits outside the 0 to 9 sequence.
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
        
        ''' <summary>
        ''' Every setter routes its notification through this Sub. It allocates a new
        ''' PropertyChangedEventArgs on each call. Being Protected, it lets a derived class raise
        ''' the event for its own properties.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' rtnline shares request's x11155075 URN, so the rtnline elements written inside request stay
    ''' in one namespace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:microsoft-dynamics-nav/xmlports/x11155075")>  _
    Public Class rtnline
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private viewnoField As String
        
        ''' <summary>
        ''' The initializer 0 matches the DefaultValue(0) on the line property. An object that has
        ''' never been set therefore already holds the value the serializer treats as the default.
        ''' </summary>
        Private lineField As Integer = 0
        
        Private textField As String
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property viewno() As String
            Get
                Return Me.viewnoField
            End Get
            Set
                Me.viewnoField = value
                Me.RaisePropertyChanged("viewno")
            End Set
        End Property
        
        ''' <summary>
        ''' DefaultValue(0) makes XmlSerializer omit the line element when the value is 0. When the
        ''' element is absent on read, the field keeps its initializer. For example, line = 0 writes
        ''' only viewno and text, while line = 3 writes all three elements.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1),  _
         System.ComponentModel.DefaultValueAttribute(0)>  _
        Public Property line() As Integer
            Get
                Return Me.lineField
            End Get
            Set
                Me.lineField = value
                Me.RaisePropertyChanged("line")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property text() As String
            Get
                Return Me.textField
            End Get
            Set
                Me.textField = value
                Me.RaisePropertyChanged("text")
            End Set
        End Property
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' viewvariable and sessionvariable have the same two members but are distinct types.
    ''' XmlSerializer maps by type, so one cannot stand in for the other in a typed member.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:microsoft-dynamics-nav/xmlports/x11155076")>  _
    Public Class viewvariable
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' A code/value string pair. No rule here ties a code to any particular value or keeps
        ''' codes unique.
        ''' </summary>
        Private codeField As String
        
        Private valueField As String
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property code() As String
            Get
                Return Me.codeField
            End Get
            Set
                Me.codeField = value
                Me.RaisePropertyChanged("code")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property value() As String
            Get
                Return Me.valueField
            End Get
            Set
                ' Inside a Set block, the bare word value names the setter's implicit parameter,
                ' which shadows this property of the same name. This line therefore stores the
                ' incoming value, not the property's current one.
                Me.valueField = value
                Me.RaisePropertyChanged("value")
            End Set
        End Property
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Same URN and element layout as viewvariable: code at Order 0, value at Order 1.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:microsoft-dynamics-nav/xmlports/x11155076")>  _
    Public Class sessionvariable
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private codeField As String
        
        Private valueField As String
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property code() As String
            Get
                Return Me.codeField
            End Get
            Set
                Me.codeField = value
                Me.RaisePropertyChanged("code")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property value() As String
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
                ' As in viewvariable, the string passed here names the property, not the setter
                ' parameter that shares its spelling.
                Me.RaisePropertyChanged("value")
            End Set
        End Property
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' viewaction holds four elements in fixed order: viewno, key, viewactiontype, and
    ''' keydescription.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:microsoft-dynamics-nav/xmlports/x11155076")>  _
    Public Class viewaction
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private viewnoField As String
        
        ''' <summary>
        ''' Unlike rtnline.line, this integer has no DefaultValue. An unset key is still written out
        ''' as 0.
        ''' </summary>
        Private keyField As Integer = 0
        
        Private viewactiontypeField As String
        
        Private keydescriptionField As String
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property viewno() As String
            Get
                Return Me.viewnoField
            End Get
            Set
                Me.viewnoField = value
                Me.RaisePropertyChanged("viewno")
            End Set
        End Property
        
        ''' <summary>
        ''' Reading a key element whose text is not a valid integer, including an empty element,
        ''' makes deserialization throw. Nothing falls back to 0 in that case.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property key() As Integer
            Get
                Return Me.keyField
            End Get
            Set
                Me.keyField = value
                Me.RaisePropertyChanged("key")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property viewactiontype() As String
            Get
                Return Me.viewactiontypeField
            End Get
            Set
                Me.viewactiontypeField = value
                Me.RaisePropertyChanged("viewactiontype")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property keydescription() As String
            Get
                Return Me.keydescriptionField
            End Get
            Set
                Me.keydescriptionField = value
                Me.RaisePropertyChanged("keydescription")
            End Set
        End Property
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' viewline maps fourteen elements, Order 0 through 13. Only iconsize declares a default, so
    ''' the other thirteen are always written, even when empty or zero.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:microsoft-dynamics-nav/xmlports/x11155076")>  _
    Public Class viewline
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private viewnoField As String
        
        Private linenoField As Integer = 0
        
        Private viewlinetypeField As String
        
        Private linetextField As String
        
        Private masktextField As String
        
        Private allowedCharactersField As String
        
        ''' <summary>
        ''' The three flags start as False. Because none of them has a DefaultValue, False is
        ''' written out explicitly rather than omitted.
        ''' </summary>
        Private inputField As Boolean = False
        
        Private outputField As Boolean = False
        
        Private validateField As Boolean = False
        
        Private keyField As Integer = 0
        
        Private iconField As String
        
        Private appiconField As String
        
        Private cssField As String
        
        ''' <summary>
        ''' The initializer 0 matches iconsize's DefaultValue(0). An untouched viewline therefore
        ''' writes no iconsize element.
        ''' </summary>
        Private iconsizeField As Integer = 0
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property viewno() As String
            Get
                Return Me.viewnoField
            End Get
            Set
                Me.viewnoField = value
                Me.RaisePropertyChanged("viewno")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property lineno() As Integer
            Get
                Return Me.linenoField
            End Get
            Set
                Me.linenoField = value
                Me.RaisePropertyChanged("lineno")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property viewlinetype() As String
            Get
                Return Me.viewlinetypeField
            End Get
            Set
                Me.viewlinetypeField = value
                Me.RaisePropertyChanged("viewlinetype")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property linetext() As String
            Get
                Return Me.linetextField
            End Get
            Set
                Me.linetextField = value
                Me.RaisePropertyChanged("linetext")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property masktext() As String
            Get
                Return Me.masktextField
            End Get
            Set
                Me.masktextField = value
                Me.RaisePropertyChanged("masktext")
            End Set
        End Property
        
        ''' <summary>
        ''' AllowedCharacters is a plain string. No member of this class applies it to linetext or
        ''' masktext.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property AllowedCharacters() As String
            Get
                Return Me.allowedCharactersField
            End Get
            Set
                Me.allowedCharactersField = value
                Me.RaisePropertyChanged("AllowedCharacters")
            End Set
        End Property
        
        ''' <summary>
        ''' XmlSerializer reads booleans in the schema form. "true", "false", "1", and "0" are
        ''' accepted, and other text such as "yes" makes deserialization throw.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property input() As Boolean
            Get
                Return Me.inputField
            End Get
            Set
                Me.inputField = value
                Me.RaisePropertyChanged("input")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property output() As Boolean
            Get
                Return Me.outputField
            End Get
            Set
                Me.outputField = value
                Me.RaisePropertyChanged("output")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property validate() As Boolean
            Get
                Return Me.validateField
            End Get
            Set
                Me.validateField = value
                Me.RaisePropertyChanged("validate")
            End Set
        End Property
        
        ''' <summary>
        ''' viewline.key is written even when 0. An element with non-numeric text fails to
        ''' deserialize, the same as viewaction.key.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=9)>  _
        Public Property key() As Integer
            Get
                Return Me.keyField
            End Get
            Set
                Me.keyField = value
                Me.RaisePropertyChanged("key")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
        Public Property icon() As String
            Get
                Return Me.iconField
            End Get
            Set
                Me.iconField = value
                Me.RaisePropertyChanged("icon")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=11)>  _
        Public Property appicon() As String
            Get
                Return Me.appiconField
            End Get
            Set
                Me.appiconField = value
                Me.RaisePropertyChanged("appicon")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=12)>  _
        Public Property css() As String
            Get
                Return Me.cssField
            End Get
            Set
                Me.cssField = value
                Me.RaisePropertyChanged("css")
            End Set
        End Property
        
        ''' <summary>
        ''' Like rtnline.line, iconsize is omitted when 0. For example, iconsize = 0 ends the
        ''' element list at css, and iconsize = 16 adds a fourteenth element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=13),  _
         System.ComponentModel.DefaultValueAttribute(0)>  _
        Public Property iconsize() As Integer
            Get
                Return Me.iconsizeField
            End Get
            Set
                Me.iconsizeField = value
                Me.RaisePropertyChanged("iconsize")
            End Set
        End Property
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' ScanView holds ten elements, Order 0 through 9. Height, Width, and autopostback are integers
    ''' without defaults, so they are always written.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:microsoft-dynamics-nav/xmlports/x11155076")>  _
    Public Class ScanView
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private viewNoField As String
        
        Private descriptionField As String
        
        Private heightField As Integer = 0
        
        Private widthField As Integer = 0
        
        ''' <summary>
        ''' KillSession and Beep start False and, lacking defaults, are serialized even when False.
        ''' </summary>
        Private killSessionField As Boolean = False
        
        Private beepField As Boolean = False
        
        Private beepSeqField As String
        
        Private decimalSeperatorField As String
        
        ''' <summary>
        ''' Holds the repeated lcid values. It stays Nothing until a caller or deserialization
        ''' assigns it.
        ''' </summary>
        Private lcidField() As String
        
        Private autopostbackField As Integer = 0
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property ViewNo() As String
            Get
                Return Me.viewNoField
            End Get
            Set
                Me.viewNoField = value
                Me.RaisePropertyChanged("ViewNo")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
                Me.RaisePropertyChanged("Description")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Height() As Integer
            Get
                Return Me.heightField
            End Get
            Set
                Me.heightField = value
                Me.RaisePropertyChanged("Height")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property Width() As Integer
            Get
                Return Me.widthField
            End Get
            Set
                Me.widthField = value
                Me.RaisePropertyChanged("Width")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property KillSession() As Boolean
            Get
                Return Me.killSessionField
            End Get
            Set
                Me.killSessionField = value
                Me.RaisePropertyChanged("KillSession")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property Beep() As Boolean
            Get
                Return Me.beepField
            End Get
            Set
                Me.beepField = value
                Me.RaisePropertyChanged("Beep")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property BeepSeq() As String
            Get
                Return Me.beepSeqField
            End Get
            Set
                Me.beepSeqField = value
                Me.RaisePropertyChanged("BeepSeq")
            End Set
        End Property
        
        ''' <summary>
        ''' DecimalSeperator is kept as text with the spelling used in its element name. Nothing
        ''' here applies it to any number parsing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property DecimalSeperator() As String
            Get
                Return Me.decimalSeperatorField
            End Get
            Set
                Me.decimalSeperatorField = value
                Me.RaisePropertyChanged("DecimalSeperator")
            End Set
        End Property
        
        ''' <summary>
        ''' As with request.rtnline, each array entry becomes its own lcid element with no wrapper.
        ''' For example, a two-entry array writes two adjacent lcid elements in position 8, and
        ''' Nothing writes none.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("lcid", Order:=8)>  _
        Public Property lcid() As String()
            Get
                Return Me.lcidField
            End Get
            Set
                Me.lcidField = value
                Me.RaisePropertyChanged("lcid")
            End Set
        End Property
        
        ''' <summary>
        ''' autopostback is an Integer without DefaultValue, so 0 is written explicitly. Non-numeric
        ''' text in this element makes deserialization throw.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=9)>  _
        Public Property autopostback() As Integer
            Get
                Return Me.autopostbackField
            End Get
            Set
                Me.autopostbackField = value
                Me.RaisePropertyChanged("autopostback")
            End Set
        End Property
        
        ''' <summary>
        ''' This is the same notification helper as in the other classes. All ten ScanView setters
        ''' call it with their property names.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
