Namespace ServiceReference1
    
    ''' <summary>
    ''' The service namespace and ConfigurationName must match what the server and the endpoint
    ''' config expect. The config's contract attribute has to read ServiceReference1.ApiSoap, or no
    ''' endpoint is found.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute([Namespace]:="http://obmevik.org/", ConfigurationName:="ServiceReference1.ApiSoap")>  _
    Public Interface ApiSoap
        
        ''' <summary>
        ''' Each Action string is sent as the SOAP action header, and the server routes the call by
        ''' it. ReplyAction "*" accepts a reply whatever action it carries.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://obmevik.org/CheckServer", ReplyAction:="*")>  _
        Function CheckServer(ByVal request As WpfApplication1.ServiceReference1.CheckServerRequest) As WpfApplication1.ServiceReference1.CheckServerResponse
        
        ''' <summary>
        ''' GetTools follows the same request-reply pattern as CheckServer. The client sends a
        ''' GetToolsRequest whose body element is named GetTools, and it reads its result string out
        ''' of a GetToolsResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://obmevik.org/GetTools", ReplyAction:="*")>  _
        Function GetTools(ByVal request As WpfApplication1.ServiceReference1.GetToolsRequest) As WpfApplication1.ServiceReference1.GetToolsResponse
        
        ''' <summary>
        ''' The GetImage reply carries a byte array instead of text. On ApiSoapClient this interface
        ''' member is implemented under another name, because the class's GetImage name is taken by
        ''' the overload that takes one String.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://obmevik.org/GetImage", ReplyAction:="*")>  _
        Function GetImage(ByVal request As WpfApplication1.ServiceReference1.GetImageRequest) As WpfApplication1.ServiceReference1.GetImageResponse
        
        ''' <summary>
        ''' The action text is compared exactly, so it stays spelled as the operation name reads.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://obmevik.org/GetInstalation", ReplyAction:="*")>  _
        Function GetInstalation(ByVal request As WpfApplication1.ServiceReference1.GetInstalationRequest) As WpfApplication1.ServiceReference1.GetInstalationResponse
        
        ''' <summary>
        ''' Among the operations here, this is the one whose request mixes named fields, ToolName
        ''' and ToolVersion, with P1 and P2. It is also the one whose result is typed Object, not
        ''' String or Byte().
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://obmevik.org/GetLicenseIdByToolVersionUser", ReplyAction:="*")>  _
        Function GetLicenseIdByToolVersionUser(ByVal request As WpfApplication1.ServiceReference1.GetLicenseIdByToolVersionUserRequest) As WpfApplication1.ServiceReference1.GetLicenseIdByToolVersionUserResponse
        
        ''' <summary>
        ''' LaunchedTool has a ReplyAction and a response type, so it is not one-way. The client
        ''' waits for the reply even though that reply carries no data.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://obmevik.org/LaunchedTool", ReplyAction:="*")>  _
        Function LaunchedTool(ByVal request As WpfApplication1.ServiceReference1.LaunchedToolRequest) As WpfApplication1.ServiceReference1.LaunchedToolResponse
        
        ''' <summary>
        ''' UninstalledTool pairs with LaunchedTool. It has the same action pattern, the same
        ''' twelve-field request layout and an empty response body, so it also blocks until the
        ''' server answers.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://obmevik.org/UninstalledTool", ReplyAction:="*")>  _
        Function UninstalledTool(ByVal request As WpfApplication1.ServiceReference1.UninstalledToolRequest) As WpfApplication1.ServiceReference1.UninstalledToolResponse
    End Interface
    
    ''' <summary>
    ''' This is the request payload for LaunchedTool, and UninstalledTool uses the same twelve-field
    ''' shape. Fields are written in Order, which must match the server's element sequence.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://obmevik.org/"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class LaunchedToolRequestBody
        
        ''' <summary>
        ''' With EmitDefaultValue false, a string left Nothing is dropped from the message instead
        ''' of being sent as an empty or nil element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public P1 As String
        
        ''' <summary>
        ''' Order 1 places P2 directly after P1 in the message. Swapping Order values between two
        ''' fields would change the element sequence the server receives, and no compile error would
        ''' flag it.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public P2 As String
        
        ''' <summary>
        ''' P3 has no EmitDefaultValue setting, so it is always sent, and an unset value goes out as
        ''' 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=2)>  _
        Public P3 As Integer
        
        ''' <summary>
        ''' P4 follows the integer P3, so the string arguments on either side of it are not
        ''' contiguous in the constructor. A caller filling arguments by position must put the
        ''' integer third.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public P4 As String
        
        ''' <summary>
        ''' EmitDefaultValue false omits only the type's default, which for a String is Nothing. An
        ''' empty string is not the default, so it is still written, as an empty element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public P5 As String
        
        ''' <summary>
        ''' The DataMember attribute gives no Name, so the element name is the field name itself.
        ''' Renaming this field renames the element on the wire, and the server would no longer map
        ''' it.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=5)>  _
        Public P6 As String
        
        ''' <summary>
        ''' The Order values 0 through 11 are each used once, so the serializer writes the fields in
        ''' that numeric sequence. Without Order it would sort alphabetically, which puts P10, P11
        ''' and P12 between P1 and P2.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=6)>  _
        Public P7 As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=7)>  _
        Public P8 As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=8)>  _
        Public P9 As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=9)>  _
        Public P10 As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=10)>  _
        Public P11 As String
        
        ''' <summary>
        ''' P12 is the last element, at Order 11. A field added later would need Order 12 or higher
        ''' to leave the existing element sequence unchanged.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=11)>  _
        Public P12 As String
        
        ''' <summary>
        ''' The parameterless constructor leaves every string Nothing and P3 at 0. Sent as is, such
        ''' a body produces a LaunchedTool element that holds only the P3 child, with value 0, and
        ''' none of the string children.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' The arguments follow the same order as the Order values, 0 through 11.
        ''' </summary>
        Public Sub New(ByVal P1 As String, ByVal P2 As String, ByVal P3 As Integer, ByVal P4 As String, ByVal P5 As String, ByVal P6 As String, ByVal P7 As String, ByVal P8 As String, ByVal P9 As String, ByVal P10 As String, ByVal P11 As String, ByVal P12 As String)
            MyBase.New
            ' Me is required on the left because each parameter has the same name as its field and
            ' hides it inside the constructor. Without Me, the line would assign the parameter to
            ' itself and leave the field unset.
            Me.P1 = P1
            Me.P2 = P2
            ' Because P3 is sent even when 0, a caller who passes 0 and a body whose P3 was never
            ' set produce the same message, and the server cannot tell the two apart.
            Me.P3 = P3
            Me.P4 = P4
            Me.P5 = P5
            Me.P6 = P6
            Me.P7 = P7
            Me.P8 = P8
            Me.P9 = P9
            Me.P10 = P10
            Me.P11 = P11
            ' The constructor only stores what it is given and does no checking, so Nothing is
            ' accepted for any string and simply leads to that element being left out.
            Me.P12 = P12
        End Sub
    End Class
    
    ''' <summary>
    ''' IsWrapped false means Body is the only body element. It is serialized under the name given
    ''' on the member below.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class LaunchedToolResponse
        
        ''' <summary>
        ''' This name and namespace must match the reply element the server returns, or Body is left
        ''' Nothing.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="LaunchedToolResponse", [Namespace]:="http://obmevik.org/", Order:=0)>  _
        Public Body As WpfApplication1.ServiceReference1.LaunchedToolResponseBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' This form wraps an existing body object. The reference is stored, so later changes made
        ''' through that object also show through Body.
        ''' </summary>
        Public Sub New(ByVal Body As WpfApplication1.ServiceReference1.LaunchedToolResponseBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    ''' <summary>
    ''' The class has no members, so a successful LaunchedTool reply carries no data back.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class LaunchedToolResponseBody
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    ''' <summary>
    ''' The element name UninstalledTool comes from the body member. With IsWrapped false, there is
    ''' no extra wrapper around it.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class UninstalledToolRequest
        
        ''' <summary>
        ''' The body goes out as an element named UninstalledTool in the service namespace. Changing
        ''' this Name changes the element the server receives, even though the class name stays the
        ''' same.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="UninstalledTool", [Namespace]:="http://obmevik.org/", Order:=0)>  _
        Public Body As WpfApplication1.ServiceReference1.UninstalledToolRequestBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' The UninstalledTool overload on ApiSoapClient uses the parameterless constructor and
        ''' then sets Body. This form is for callers that build the body first.
        ''' </summary>
        Public Sub New(ByVal Body As WpfApplication1.ServiceReference1.UninstalledToolRequestBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    ''' <summary>
    ''' This has the same layout as LaunchedToolRequestBody. The two classes are separate types, so
    ''' a change to one is not picked up by the other.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://obmevik.org/"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class UninstalledToolRequestBody
        
        ''' <summary>
        ''' These attributes repeat those of LaunchedToolRequestBody one for one, Order 0 through
        ''' 11. As there, P3 is the only field without EmitDefaultValue false.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public P1 As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public P2 As String
        
        ''' <summary>
        ''' As in LaunchedToolRequestBody, this integer is always emitted, and 0 is sent when unset.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=2)>  _
        Public P3 As Integer
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public P4 As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public P5 As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=5)>  _
        Public P6 As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=6)>  _
        Public P7 As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=7)>  _
        Public P8 As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=8)>  _
        Public P9 As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=9)>  _
        Public P10 As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=10)>  _
        Public P11 As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=11)>  _
        Public P12 As String
        
        ''' <summary>
        ''' Parameterless construction gives the same outcome as for LaunchedToolRequestBody: only a
        ''' P3 element holding 0 is written.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' The UninstalledTool overload on ApiSoapClient does not call this constructor. It makes a
        ''' body with the parameterless form and sets the twelve fields one by one, which ends in
        ''' the same state.
        ''' </summary>
        Public Sub New(ByVal P1 As String, ByVal P2 As String, ByVal P3 As Integer, ByVal P4 As String, ByVal P5 As String, ByVal P6 As String, ByVal P7 As String, ByVal P8 As String, ByVal P9 As String, ByVal P10 As String, ByVal P11 As String, ByVal P12 As String)
            MyBase.New
            Me.P1 = P1
            Me.P2 = P2
            Me.P3 = P3
            Me.P4 = P4
            Me.P5 = P5
            Me.P6 = P6
            Me.P7 = P7
            Me.P8 = P8
            Me.P9 = P9
            Me.P10 = P10
            Me.P11 = P11
            Me.P12 = P12
        End Sub
    End Class
    
    ''' <summary>
    ''' UninstalledToolResponse is unwrapped the same way as LaunchedToolResponse. Its body has no
    ''' fields, so the reply serves only to show that the call completed.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class UninstalledToolResponse
        
        ''' <summary>
        ''' The reply element must be named UninstalledToolResponse in the service namespace. The
        ''' Sub overload on the client never reads Body, so a Body left Nothing would go unnoticed
        ''' by that caller.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="UninstalledToolResponse", [Namespace]:="http://obmevik.org/", Order:=0)>  _
        Public Body As WpfApplication1.ServiceReference1.UninstalledToolResponseBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As WpfApplication1.ServiceReference1.UninstalledToolResponseBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    ''' <summary>
    ''' Like LaunchedToolResponseBody, this class has no members, and its data contract names no
    ''' namespace.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class UninstalledToolResponseBody
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    ''' <summary>
    ''' CheckServerRequest wraps a two-string body under the element name CheckServer.
    ''' GetToolsRequest has the same layout with a different element name.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class CheckServerRequest
        
        ''' <summary>
        ''' This Name is what tells the CheckServer body apart from the GetTools body on the wire,
        ''' since the two body types have identical fields.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="CheckServer", [Namespace]:="http://obmevik.org/", Order:=0)>  _
        Public Body As WpfApplication1.ServiceReference1.CheckServerRequestBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As WpfApplication1.ServiceReference1.CheckServerRequestBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    ''' <summary>
    ''' Both strings are optional in the message. With EmitDefaultValue false, passing Nothing for
    ''' P1 or P2 sends a CheckServer element without that child.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://obmevik.org/"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class CheckServerRequestBody
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public P1 As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public P2 As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal P1 As String, ByVal P2 As String)
            MyBase.New
            Me.P1 = P1
            Me.P2 = P2
        End Sub
    End Class
    
    ''' <summary>
    ''' This is the reply wrapper for CheckServer. The String overload on ApiSoapClient reads its
    ''' Body with no check that it is present.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class CheckServerResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="CheckServerResponse", [Namespace]:="http://obmevik.org/", Order:=0)>  _
        Public Body As WpfApplication1.ServiceReference1.CheckServerResponseBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As WpfApplication1.ServiceReference1.CheckServerResponseBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    ''' <summary>
    ''' CheckServerResult is read as a String. If the reply omits the result element, the field
    ''' stays Nothing rather than becoming an empty string, so callers have to allow for Nothing.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://obmevik.org/"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class CheckServerResponseBody
        
        ''' <summary>
        ''' EmitDefaultValue affects only how this type is written. On reading, a missing element
        ''' just leaves the field at its default.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public CheckServerResult As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal CheckServerResult As String)
            MyBase.New
            Me.CheckServerResult = CheckServerResult
        End Sub
    End Class
    
    ''' <summary>
    ''' GetToolsRequest has the same layout as CheckServerRequest. Only the body element name and
    ''' the Action on the interface differ.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class GetToolsRequest
        
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetTools", [Namespace]:="http://obmevik.org/", Order:=0)>  _
        Public Body As WpfApplication1.ServiceReference1.GetToolsRequestBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As WpfApplication1.ServiceReference1.GetToolsRequestBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    ''' <summary>
    ''' GetToolsRequestBody has the same two fields as CheckServerRequestBody but is a separate
    ''' type, so one cannot be passed where the other is expected.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://obmevik.org/"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class GetToolsRequestBody
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public P1 As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public P2 As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal P1 As String, ByVal P2 As String)
            MyBase.New
            Me.P1 = P1
            Me.P2 = P2
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class GetToolsResponse
        
        ''' <summary>
        ''' The reply element must be named GetToolsResponse. GetTools(String, String) on the client
        ''' reads Body without checking it first.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetToolsResponse", [Namespace]:="http://obmevik.org/", Order:=0)>  _
        Public Body As WpfApplication1.ServiceReference1.GetToolsResponseBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As WpfApplication1.ServiceReference1.GetToolsResponseBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://obmevik.org/"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class GetToolsResponseBody
        
        ''' <summary>
        ''' Whatever the server places in this result arrives as one String. This side does no
        ''' further parsing of it.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetToolsResult As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal GetToolsResult As String)
            MyBase.New
            Me.GetToolsResult = GetToolsResult
        End Sub
    End Class
    
    ''' <summary>
    ''' GetImageRequest carries a single-string body under the element name GetImage.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class GetImageRequest
        
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetImage", [Namespace]:="http://obmevik.org/", Order:=0)>  _
        Public Body As WpfApplication1.ServiceReference1.GetImageRequestBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As WpfApplication1.ServiceReference1.GetImageRequestBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://obmevik.org/"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class GetImageRequestBody
        
        ''' <summary>
        ''' With only this one optional field, a GetImage call with P1 set to Nothing sends an empty
        ''' GetImage element with no children.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public P1 As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal P1 As String)
            MyBase.New
            Me.P1 = P1
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class GetImageResponse
        
        ''' <summary>
        ''' The reply element must be named GetImageResponse, or GetImage(String) on the client
        ''' throws when it reads Body.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetImageResponse", [Namespace]:="http://obmevik.org/", Order:=0)>  _
        Public Body As WpfApplication1.ServiceReference1.GetImageResponseBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As WpfApplication1.ServiceReference1.GetImageResponseBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://obmevik.org/"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class GetImageResponseBody
        
        ''' <summary>
        ''' The data contract serializer writes a Byte() to XML as base64 text and turns it back
        ''' into bytes on read. Nothing is omitted, but a zero-length array is not the default, so
        ''' it is still sent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetImageResult As Byte()
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' The array reference is stored as passed and not copied, so later changes to that array
        ''' show through this field.
        ''' </summary>
        Public Sub New(ByVal GetImageResult As Byte())
            MyBase.New
            Me.GetImageResult = GetImageResult
        End Sub
    End Class
    
    ''' <summary>
    ''' The wrapper element is GetInstalation, spelled as in the Action. Its body reuses the
    ''' twelve-field layout of the LaunchedTool and UninstalledTool requests.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class GetInstalationRequest
        
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetInstalation", [Namespace]:="http://obmevik.org/", Order:=0)>  _
        Public Body As WpfApplication1.ServiceReference1.GetInstalationRequestBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As WpfApplication1.ServiceReference1.GetInstalationRequestBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    ''' <summary>
    ''' This is a third separate type with the twelve-field layout. Its field attributes match
    ''' LaunchedToolRequestBody entry for entry, so a change to one layout must be made in each
    ''' class by hand.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://obmevik.org/"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class GetInstalationRequestBody
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public P1 As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public P2 As String
        
        ''' <summary>
        ''' P3 has no EmitDefaultValue setting, so a GetInstalation message carries it even when
        ''' every string is Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=2)>  _
        Public P3 As Integer
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public P4 As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public P5 As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=5)>  _
        Public P6 As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=6)>  _
        Public P7 As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=7)>  _
        Public P8 As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=8)>  _
        Public P9 As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=9)>  _
        Public P10 As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=10)>  _
        Public P11 As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=11)>  _
        Public P12 As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' The client's GetInstalation overload does not use this constructor. It sets the same
        ''' twelve fields directly on a body made with the parameterless form.
        ''' </summary>
        Public Sub New(ByVal P1 As String, ByVal P2 As String, ByVal P3 As Integer, ByVal P4 As String, ByVal P5 As String, ByVal P6 As String, ByVal P7 As String, ByVal P8 As String, ByVal P9 As String, ByVal P10 As String, ByVal P11 As String, ByVal P12 As String)
            MyBase.New
            Me.P1 = P1
            Me.P2 = P2
            Me.P3 = P3
            Me.P4 = P4
            Me.P5 = P5
            Me.P6 = P6
            Me.P7 = P7
            Me.P8 = P8
            Me.P9 = P9
            Me.P10 = P10
            Me.P11 = P11
            Me.P12 = P12
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class GetInstalationResponse
        
        ''' <summary>
        ''' If the reply element has another name, Body stays Nothing, and GetInstalation on the
        ''' client throws on its last line.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetInstalationResponse", [Namespace]:="http://obmevik.org/", Order:=0)>  _
        Public Body As WpfApplication1.ServiceReference1.GetInstalationResponseBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As WpfApplication1.ServiceReference1.GetInstalationResponseBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://obmevik.org/"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class GetInstalationResponseBody
        
        ''' <summary>
        ''' Like GetImageResult, this arrives as base64 text and the serializer decodes it into
        ''' bytes. This class does no size check of its own.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetInstalationResult As Byte()
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal GetInstalationResult As Byte())
            MyBase.New
            Me.GetInstalationResult = GetInstalationResult
        End Sub
    End Class
    
    ''' <summary>
    ''' The request element is GetLicenseIdByToolVersionUser. Its body mixes P-numbered fields with
    ''' two named ones.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class GetLicenseIdByToolVersionUserRequest
        
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetLicenseIdByToolVersionUser", [Namespace]:="http://obmevik.org/", Order:=0)>  _
        Public Body As WpfApplication1.ServiceReference1.GetLicenseIdByToolVersionUserRequestBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As WpfApplication1.ServiceReference1.GetLicenseIdByToolVersionUserRequestBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://obmevik.org/"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class GetLicenseIdByToolVersionUserRequestBody
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public P1 As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public P2 As String
        
        ''' <summary>
        ''' ToolName, at Order 2, is written after P1 and P2. The element takes the field's name
        ''' because the attribute gives no other.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public ToolName As String
        
        ''' <summary>
        ''' ToolVersion is a String, so any version text passes through unchanged. It is left out
        ''' when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public ToolVersion As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' The parameter order matches Order 0 to 3: P1, P2, ToolName, ToolVersion.
        ''' </summary>
        Public Sub New(ByVal P1 As String, ByVal P2 As String, ByVal ToolName As String, ByVal ToolVersion As String)
            MyBase.New
            Me.P1 = P1
            Me.P2 = P2
            Me.ToolName = ToolName
            Me.ToolVersion = ToolVersion
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class GetLicenseIdByToolVersionUserResponse
        
        ''' <summary>
        ''' The reply element must be named GetLicenseIdByToolVersionUserResponse, or the client
        ''' overload throws when it reads Body.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetLicenseIdByToolVersionUserResponse", [Namespace]:="http://obmevik.org/", Order:=0)>  _
        Public Body As WpfApplication1.ServiceReference1.GetLicenseIdByToolVersionUserResponseBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As WpfApplication1.ServiceReference1.GetLicenseIdByToolVersionUserResponseBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://obmevik.org/"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class GetLicenseIdByToolVersionUserResponseBody
        
        ''' <summary>
        ''' Because the field is typed Object, it takes whatever the serializer reads from the
        ''' result element. Its runtime type is therefore set by the reply, not by this class.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetLicenseIdByToolVersionUserResult As Object
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal GetLicenseIdByToolVersionUserResult As Object)
            MyBase.New
            Me.GetLicenseIdByToolVersionUserResult = GetLicenseIdByToolVersionUserResult
        End Sub
    End Class
    
    ''' <summary>
    ''' LaunchedToolRequest is declared after the other message types but works the same way: its
    ''' body goes under an element named LaunchedTool.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class LaunchedToolRequest
        
        ''' <summary>
        ''' This Name plus the service namespace identify the body element, while the Action on the
        ''' interface sets the SOAP action separately. Both have to match what the server expects.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="LaunchedTool", [Namespace]:="http://obmevik.org/", Order:=0)>  _
        Public Body As WpfApplication1.ServiceReference1.LaunchedToolRequestBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' The body reference is stored as given, so a body shared between two requests is the same
        ''' object in both.
        ''' </summary>
        Public Sub New(ByVal Body As WpfApplication1.ServiceReference1.LaunchedToolRequestBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    ''' <summary>
    ''' Every operation comes in two forms here. One takes the raw message classes through the
    ''' channel, and an overload takes plain arguments and builds those classes itself.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class ApiSoapClient
        Inherits System.ServiceModel.ClientBase(Of WpfApplication1.ServiceReference1.ApiSoap)
        Implements WpfApplication1.ServiceReference1.ApiSoap
        
        ''' <summary>
        ''' This reads the endpoint for ApiSoap from the application config. It fails if that
        ''' contract has no configured endpoint, or more than one.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' This form picks a named endpoint from the config. Use it when the config holds more than
        ''' one ApiSoap endpoint, which the parameterless constructor rejects.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' The binding comes from the named config entry, and remoteAddress replaces that entry's
        ''' address.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' This works like the String form, but an EndpointAddress object can also carry identity
        ''' and headers alongside the URI.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' This form needs no config file at all, because both binding and address come from the
        ''' caller.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' EditorBrowsable Advanced keeps this raw form out of the default IntelliSense list, which
        ''' steers callers toward the overload below.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function CheckServer(ByVal request As WpfApplication1.ServiceReference1.CheckServerRequest) As WpfApplication1.ServiceReference1.CheckServerResponse Implements WpfApplication1.ServiceReference1.ApiSoap.CheckServer
            ' The channel is created, and the client opened, on the first call if that has not
            ' already happened.
            Return MyBase.Channel.CheckServer(request)
        End Function
        
        ''' <summary>
        ''' This overload builds the message classes, calls through the interface and unwraps the
        ''' single string result. For CheckServer("a", "b"), the body gets P1 "a" and P2 "b", and
        ''' the method returns whatever CheckServerResult the reply holds.
        ''' </summary>
        Public Function CheckServer(ByVal P1 As String, ByVal P2 As String) As String
            ' A new wrapper starts with Body as Nothing, so the body must be created on the next
            ' line before any field is set. Reversing these two steps would throw.
            Dim inValue As WpfApplication1.ServiceReference1.CheckServerRequest = New WpfApplication1.ServiceReference1.CheckServerRequest()
            inValue.Body = New WpfApplication1.ServiceReference1.CheckServerRequestBody()
            inValue.Body.P1 = P1
            inValue.Body.P2 = P2
            ' The cast to ApiSoap sends the call through the interface implementation above, and
            ' so through the channel. Faults and timeouts surface here as exceptions.
            Dim retVal As WpfApplication1.ServiceReference1.CheckServerResponse = CType(Me,WpfApplication1.ServiceReference1.ApiSoap).CheckServer(inValue)
            ' If the reply has no body element, Body is Nothing and this line throws.
            Return retVal.Body.CheckServerResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function GetTools(ByVal request As WpfApplication1.ServiceReference1.GetToolsRequest) As WpfApplication1.ServiceReference1.GetToolsResponse Implements WpfApplication1.ServiceReference1.ApiSoap.GetTools
            ' The request is passed to the channel unchanged, the same way as CheckServer above.
            Return MyBase.Channel.GetTools(request)
        End Function
        
        ''' <summary>
        ''' Calling GetTools(Nothing, Nothing) sends a GetTools element with no children, because
        ''' both strings are left out.
        ''' </summary>
        Public Function GetTools(ByVal P1 As String, ByVal P2 As String) As String
            Dim inValue As WpfApplication1.ServiceReference1.GetToolsRequest = New WpfApplication1.ServiceReference1.GetToolsRequest()
            inValue.Body = New WpfApplication1.ServiceReference1.GetToolsRequestBody()
            inValue.Body.P1 = P1
            inValue.Body.P2 = P2
            ' The call goes through the ApiSoap interface rather than straight to the channel, so
            ' it reaches the Implements member above.
            Dim retVal As WpfApplication1.ServiceReference1.GetToolsResponse = CType(Me,WpfApplication1.ServiceReference1.ApiSoap).GetTools(inValue)
            ' A missing result element gives Nothing here, and a missing body element throws a
            ' NullReferenceException.
            Return retVal.Body.GetToolsResult
        End Function
        
        ''' <summary>
        ''' Through the ApiSoap interface this member is still reached as GetImage. On the class,
        ''' that name is used by the String overload below.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function ServiceReference1_ApiSoap_GetImage(ByVal request As WpfApplication1.ServiceReference1.GetImageRequest) As WpfApplication1.ServiceReference1.GetImageResponse Implements WpfApplication1.ServiceReference1.ApiSoap.GetImage
            ' The request is forwarded to the channel's GetImage, the name the interface uses.
            Return MyBase.Channel.GetImage(request)
        End Function
        
        ''' <summary>
        ''' The raw bytes are returned as received, with no decoding on this side.
        ''' </summary>
        Public Function GetImage(ByVal P1 As String) As Byte()
            ' The body is created before P1 is assigned, because Body starts as Nothing.
            Dim inValue As WpfApplication1.ServiceReference1.GetImageRequest = New WpfApplication1.ServiceReference1.GetImageRequest()
            inValue.Body = New WpfApplication1.ServiceReference1.GetImageRequestBody()
            inValue.Body.P1 = P1
            ' The cast resolves GetImage to the interface member, which is implemented by
            ' ServiceReference1_ApiSoap_GetImage. Without the cast, GetImage on the class names
            ' only the String overload.
            Dim retVal As WpfApplication1.ServiceReference1.GetImageResponse = CType(Me,WpfApplication1.ServiceReference1.ApiSoap).GetImage(inValue)
            ' This may be Nothing if the server sent no result element.
            Return retVal.Body.GetImageResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function GetInstalation(ByVal request As WpfApplication1.ServiceReference1.GetInstalationRequest) As WpfApplication1.ServiceReference1.GetInstalationResponse Implements WpfApplication1.ServiceReference1.ApiSoap.GetInstalation
            ' The request is forwarded to the channel unchanged.
            Return MyBase.Channel.GetInstalation(request)
        End Function
        
        ''' <summary>
        ''' The argument positions follow the field Order, with the integer third. The result is the
        ''' raw reply bytes, or Nothing if the server sent no result element.
        ''' </summary>
        Public Function GetInstalation(ByVal P1 As String, ByVal P2 As String, ByVal P3 As Integer, ByVal P4 As String, ByVal P5 As String, ByVal P6 As String, ByVal P7 As String, ByVal P8 As String, ByVal P9 As String, ByVal P10 As String, ByVal P11 As String, ByVal P12 As String) As Byte()
            Dim inValue As WpfApplication1.ServiceReference1.GetInstalationRequest = New WpfApplication1.ServiceReference1.GetInstalationRequest()
            inValue.Body = New WpfApplication1.ServiceReference1.GetInstalationRequestBody()
            ' The fields are copied one by one into the new body. Strings passed as Nothing will
            ' be absent from the message, while P3 is sent whatever its value.
            inValue.Body.P1 = P1
            inValue.Body.P2 = P2
            inValue.Body.P3 = P3
            inValue.Body.P4 = P4
            inValue.Body.P5 = P5
            inValue.Body.P6 = P6
            inValue.Body.P7 = P7
            inValue.Body.P8 = P8
            inValue.Body.P9 = P9
            inValue.Body.P10 = P10
            inValue.Body.P11 = P11
            inValue.Body.P12 = P12
            ' The cast routes this through the Implements member, so it goes through the same
            ' channel path as a direct raw call.
            Dim retVal As WpfApplication1.ServiceReference1.GetInstalationResponse = CType(Me,WpfApplication1.ServiceReference1.ApiSoap).GetInstalation(inValue)
            Return retVal.Body.GetInstalationResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function GetLicenseIdByToolVersionUser(ByVal request As WpfApplication1.ServiceReference1.GetLicenseIdByToolVersionUserRequest) As WpfApplication1.ServiceReference1.GetLicenseIdByToolVersionUserResponse Implements WpfApplication1.ServiceReference1.ApiSoap.GetLicenseIdByToolVersionUser
            ' The request is forwarded to the channel unchanged.
            Return MyBase.Channel.GetLicenseIdByToolVersionUser(request)
        End Function
        
        ''' <summary>
        ''' The result is typed Object, so the caller must convert it to whatever the license id is
        ''' expected to be.
        ''' </summary>
        Public Function GetLicenseIdByToolVersionUser(ByVal P1 As String, ByVal P2 As String, ByVal ToolName As String, ByVal ToolVersion As String) As Object
            ' The wrapper and its body are built the same way as for the other operations: wrapper
            ' first, then a new body, then the fields.
            Dim inValue As WpfApplication1.ServiceReference1.GetLicenseIdByToolVersionUserRequest = New WpfApplication1.ServiceReference1.GetLicenseIdByToolVersionUserRequest()
            inValue.Body = New WpfApplication1.ServiceReference1.GetLicenseIdByToolVersionUserRequestBody()
            inValue.Body.P1 = P1
            inValue.Body.P2 = P2
            ' ToolName and ToolVersion go into their named elements. An empty string is sent as an
            ' empty element, while Nothing is omitted.
            inValue.Body.ToolName = ToolName
            inValue.Body.ToolVersion = ToolVersion
            Dim retVal As WpfApplication1.ServiceReference1.GetLicenseIdByToolVersionUserResponse = CType(Me,WpfApplication1.ServiceReference1.ApiSoap).GetLicenseIdByToolVersionUser(inValue)
            ' The Object is returned without any conversion, so its type depends on the reply.
            Return retVal.Body.GetLicenseIdByToolVersionUserResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function LaunchedTool(ByVal request As WpfApplication1.ServiceReference1.LaunchedToolRequest) As WpfApplication1.ServiceReference1.LaunchedToolResponse Implements WpfApplication1.ServiceReference1.ApiSoap.LaunchedTool
            ' The request is forwarded to the channel unchanged, and the empty response comes back
            ' to the caller.
            Return MyBase.Channel.LaunchedTool(request)
        End Function
        
        ''' <summary>
        ''' This returns nothing to the caller, but the operation is still request-reply. The call
        ''' blocks until the reply arrives, and a server fault is thrown here.
        ''' </summary>
        Public Sub LaunchedTool(ByVal P1 As String, ByVal P2 As String, ByVal P3 As Integer, ByVal P4 As String, ByVal P5 As String, ByVal P6 As String, ByVal P7 As String, ByVal P8 As String, ByVal P9 As String, ByVal P10 As String, ByVal P11 As String, ByVal P12 As String)
            ' Body starts as Nothing on the new wrapper and is created next, before the twelve
            ' fields are copied in.
            Dim inValue As WpfApplication1.ServiceReference1.LaunchedToolRequest = New WpfApplication1.ServiceReference1.LaunchedToolRequest()
            inValue.Body = New WpfApplication1.ServiceReference1.LaunchedToolRequestBody()
            inValue.Body.P1 = P1
            inValue.Body.P2 = P2
            ' P3 is copied like the other fields, but unlike them it is serialized whatever its
            ' value.
            inValue.Body.P3 = P3
            inValue.Body.P4 = P4
            inValue.Body.P5 = P5
            inValue.Body.P6 = P6
            inValue.Body.P7 = P7
            inValue.Body.P8 = P8
            inValue.Body.P9 = P9
            inValue.Body.P10 = P10
            inValue.Body.P11 = P11
            inValue.Body.P12 = P12
            ' Only the completed round trip matters here, since the empty response body holds
            ' nothing to read.
            Dim retVal As WpfApplication1.ServiceReference1.LaunchedToolResponse = CType(Me,WpfApplication1.ServiceReference1.ApiSoap).LaunchedTool(inValue)
        End Sub
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function UninstalledTool(ByVal request As WpfApplication1.ServiceReference1.UninstalledToolRequest) As WpfApplication1.ServiceReference1.UninstalledToolResponse Implements WpfApplication1.ServiceReference1.ApiSoap.UninstalledTool
            ' The request is forwarded to the channel unchanged.
            Return MyBase.Channel.UninstalledTool(request)
        End Function
        
        ''' <summary>
        ''' This mirrors LaunchedTool: it waits for the reply, returns nothing, and lets faults
        ''' propagate.
        ''' </summary>
        Public Sub UninstalledTool(ByVal P1 As String, ByVal P2 As String, ByVal P3 As Integer, ByVal P4 As String, ByVal P5 As String, ByVal P6 As String, ByVal P7 As String, ByVal P8 As String, ByVal P9 As String, ByVal P10 As String, ByVal P11 As String, ByVal P12 As String)
            ' The steps match LaunchedTool(...) above: wrapper first, then body, then the twelve
            ' fields in Order sequence.
            Dim inValue As WpfApplication1.ServiceReference1.UninstalledToolRequest = New WpfApplication1.ServiceReference1.UninstalledToolRequest()
            inValue.Body = New WpfApplication1.ServiceReference1.UninstalledToolRequestBody()
            inValue.Body.P1 = P1
            inValue.Body.P2 = P2
            inValue.Body.P3 = P3
            inValue.Body.P4 = P4
            inValue.Body.P5 = P5
            inValue.Body.P6 = P6
            inValue.Body.P7 = P7
            inValue.Body.P8 = P8
            inValue.Body.P9 = P9
            inValue.Body.P10 = P10
            inValue.Body.P11 = P11
            inValue.Body.P12 = P12
            ' As in LaunchedTool, retVal is never read. The method ends once the reply has arrived
            ' without a fault.
            Dim retVal As WpfApplication1.ServiceReference1.UninstalledToolResponse = CType(Me,WpfApplication1.ServiceReference1.ApiSoap).UninstalledTool(inValue)
        End Sub
    End Class
End Namespace
