' Exposes four DDE operations of an Excel application object, DDEInitiate, DDEPoke, DDERequest and
' DDETerminate, as script elements, with one MEF-exported resolver per operation. In
' InitializeMetadata each resolver builds a single nested action, registers its typed parameters
' in call order and adds the action to the inherited _actions list. At run time an action accepts
' an element only when the previous element in the chain produced an Excel application value. Its
' Execute then takes that value as the subject, parses the positional accessor parameters, calls
' the matching method and stores a typed result back on the accessor. DDEInitiate yields an
' integer, the same type the Channel parameter of the other three declares.
Imports System.ComponentModel.Composition
Imports System.ComponentModel.Composition.Hosting
Imports cyrevan.script.common

''' <summary>
''' The Export attribute publishes this class under IElementResolver, so a MEF composition container
''' that collects resolvers picks it up; without the attribute it would never be registered.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class DDEInitiateResolver
    Inherits AbstractExcelResolver
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Parameters are added in the order App, Topic, and that order has to match Execute, which
    ''' reads App from param1 and Topic from param2; reordering one side silently swaps the
    ''' arguments.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_application_ddeinitiate(ResolverActionAttributes.None)

        Dim p_App As New ElementResolverParameter("App", StringType.Id, False)
        action.Add(p_App)
        Dim p_Topic As New ElementResolverParameter("Topic", StringType.Id, False)
        action.Add(p_Topic)

        _actions.Add(action)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "DDEInitiate"
        End Get
    End Property
    ''' <summary>
    ''' These subject and result type ids repeat the ones passed to the action's base constructor
    ''' below, so a change to either place has to be made in both.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    ''' <summary>
    ''' The shared Id lets other code name this resolver's type without an instance, and TypeId
    ''' returns the same string, so the static and instance ids cannot drift apart.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.ddeinitiate"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "ddeinitiate"
        End Get
    End Property

    ''' <summary>
    ''' Holds the work for this resolver: the base constructor receives the category "application"
    ''' together with the same subject and result type ids the resolver advertises.
    ''' </summary>
    Public Class action_application_ddeinitiate
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Matches only when the preceding element's result carries the Excel application type id;
        ''' a result of any other type, for example a worksheet-function value, makes the action
        ''' decline.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Takes the application object produced by the previous element, parses App and Topic from
        ''' the first two accessor parameters and calls DDEInitiate. The returned value is wrapped
        ''' as an integer result, the accessor is marked resolved, and that same result is returned.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj

            Dim param_App = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param_Topic = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim res = subject.DDEInitiate(param_App, param_Topic)
            accessor.result = IntegerType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
<Export(GetType(IElementResolver))> _
Public Class DDEPokeResolver
    Inherits AbstractExcelResolver
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Three parameters in the order Channel, Item, Data, which Execute reads from param1, param2
    ''' and param3. Item and Data are declared with the object type id rather than a narrower one.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_application_ddepoke(ResolverActionAttributes.None)

        Dim p_Channel As New ElementResolverParameter("Channel", IntegerType.Id, False)
        action.Add(p_Channel)
        Dim p_Item As New ElementResolverParameter("Item", ObjectType.Id, False)
        action.Add(p_Item)
        Dim p_Data As New ElementResolverParameter("Data", ObjectType.Id, False)
        action.Add(p_Data)

        _actions.Add(action)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "DDEPoke"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.ddepoke"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "ddepoke"
        End Get
    End Property

    Public Class action_application_ddepoke
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, EmptyType.Id)
        End Sub
        ''' <summary>
        ''' Same subject test as the other DDE actions: the previous result must have the Excel
        ''' application type id.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Calls DDEPoke as a statement, so whatever it might return is discarded. The accessor
        ''' gets the empty result instead, matching the EmptyType this resolver declares in
        ''' ResultTypeIds.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj

            Dim param_Channel = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param_Item = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param_Data = ScriptUtils.ParseAccessorParam(accessor.param3)
            subject.DDEPoke(param_Channel, param_Item, param_Data)
            accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
<Export(GetType(IElementResolver))> _
Public Class DDERequestResolver
    Inherits AbstractExcelResolver
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Channel, then Item. Here Item is declared as a string, while the poke resolver above
    ''' declares its Item as an object.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_application_dderequest(ResolverActionAttributes.None)

        Dim p_Channel As New ElementResolverParameter("Channel", IntegerType.Id, False)
        action.Add(p_Channel)
        Dim p_Item As New ElementResolverParameter("Item", StringType.Id, False)
        action.Add(p_Item)

        _actions.Add(action)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "DDERequest"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.dderequest"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "dderequest"
        End Get
    End Property

    Public Class action_application_dderequest
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Requests Item over Channel and wraps whatever comes back in an object-typed result, the
        ''' same type this resolver declares in ResultTypeIds, before marking the accessor resolved.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj

            Dim param_Channel = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param_Item = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim res = subject.DDERequest(param_Channel, param_Item)
            accessor.result = ObjectType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
<Export(GetType(IElementResolver))> _
Public Class DDETerminateResolver
    Inherits AbstractExcelResolver
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Declares only a Channel parameter, read from param1 in Execute.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_application_ddeterminate(ResolverActionAttributes.None)

        Dim p_Channel As New ElementResolverParameter("Channel", IntegerType.Id, False)
        action.Add(p_Channel)

        _actions.Add(action)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "DDETerminate"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.ddeterminate"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "ddeterminate"
        End Get
    End Property

    Public Class action_application_ddeterminate
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Parses Channel, calls DDETerminate on the application subject and, as with DDEPoke,
        ''' stores the empty result and marks the accessor resolved.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj

            Dim param_Channel = ScriptUtils.ParseAccessorParam(accessor.param1)
            subject.DDETerminate(param_Channel)
            accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
