' Five resolvers exported through MEF map member accesses on host objects to late-bound calls on
' the underlying object. Each resolver's InitializeMetadata registers one nested action, and any
' parameter list is built in the same order Execute later reads param1, param2 and param3. When
' the script engine asks an action, CanHandle accepts the accessor only if the previous element's
' result carries the resolver's subject type id. Execute then takes that result's Obj, makes the
' call or property access at run time, wraps the return value in the result type, and marks the
' accessor as resolved. Sln, Slope and Small are method calls with parsed arguments, while
' SmallChange and SmallGrid are properties that can be read or written.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition
''' <summary>
''' The Export attribute is what lets MEF composition find this class as an IElementResolver; a
''' resolver without it is not picked up by that discovery.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class SlnResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' MEF builds exported parts with the parameterless constructor, so it stays public even though
    ''' it does nothing.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Registers one action with three Double parameters, named Arg1 to Arg3, in the order Execute
    ''' reads them.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        ' The literal 0 is converted to ResolverActionAttributes; the parameters added next belong
        ' to this action instance.
        Dim o As New action_worksheetfunction_sln(0)
        o.Add(New ElementResolverParameter("Arg1", DoubleType.Id, False))
        o.Add(New ElementResolverParameter("Arg2", DoubleType.Id, False))
        o.Add(New ElementResolverParameter("Arg3", DoubleType.Id, False))
        _actions.Add(o)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Sln"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the id can be read without an instance; TypeId returns this same value.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.sln"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "sln"
        End Get
    End Property

    ''' <summary>
    ''' The base constructor receives the same subject and result type ids that the outer resolver
    ''' reports, so metadata and runtime behaviour agree.
    ''' </summary>
    Public Class action_worksheetfunction_sln
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub
        ''' <summary>
        ''' Matches on the previous result's type id alone; the number and types of the arguments
        ''' are not checked here.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Takes the object from the previous element, parses the three accessor parameters, calls
        ''' Sln through late binding, and stores the wrapped Double on the accessor.
        ''' </summary>
        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim arg1 As Object = accessor.prev.result.Obj


            ' Each raw accessor parameter goes through ParseAccessorParam before use, so the
            ' late-bound call receives parsed values rather than the accessor's raw fields.
            Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)


            ' The variable is typed Object, so the Sln member is found at run time; an exception
            ' raised there propagates out of Execute before resolved is set.
            Dim res As Object = arg1.Sln(p1, p2, p3)

            ' The result is both stored on the accessor and returned, so later elements in the
            ' chain read it from accessor.result.
            accessor.result = DoubleType.Result(res)
            ' Marks this accessor as handled so the chain can move on.
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class


End Class

<Export(GetType(IElementResolver))>
Public Class SlopeResolver
    Inherits AbstractExcelResolver

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Unlike Sln, both parameters are registered as ObjectType, so any value type is accepted for
    ''' them at the metadata level.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim o As New action_worksheetfunction_slope(0)
        o.Add(New ElementResolverParameter("Arg1", ObjectType.Id, False))
        o.Add(New ElementResolverParameter("Arg2", ObjectType.Id, False))
        _actions.Add(o)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Slope"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.slope"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "slope"
        End Get
    End Property

    Public Class action_worksheetfunction_slope
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub
        ''' <summary>
        ''' Same gate as the Sln action: only the previous result's type id decides.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Same flow as Sln with two parameters: the parsed param1 and param2 go straight to the
        ''' late-bound Slope call.
        ''' </summary>
        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim arg1 As Object = accessor.prev.result.Obj


            Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)

            ' Late-bound call; whatever it returns is handed unchanged to DoubleType.Result for
            ' wrapping.
            Dim res As Object = arg1.Slope(p1, p2)

            accessor.result = DoubleType.Result(res)
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class


End Class

<Export(GetType(IElementResolver))>
Public Class SmallChangeResolver
    Inherits AbstractExcelResolver

    Public Sub New()

    End Sub

    ''' <summary>
    ''' No parameters are registered because this member is reached as a property, not called with
    ''' arguments.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim o As New action_controlformat_smallchange(0)
        _actions.Add(o)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SmallChange"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelControlFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.smallchange"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "smallchange"
        End Get
    End Property

    ''' <summary>
    ''' Action for a property with both a getter and a setter; Execute chooses the branch from
    ''' accessor.isSettingValue.
    ''' </summary>
    Public Class action_controlformat_smallchange
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("controlformat", attributes, ExcelControlFormatType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Requires the previous result to carry the ExcelControlFormatType id; any other
            ' subject falls through to False.
            If accessor.prev.result.TypeId = ExcelControlFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            ' In the setter branch the integer is turned into text before assignment; for example
            ' an IntegerVal of 5 becomes the string "5" through CStr and then passes through
            ' UndoubleQuotes. The late-bound assignment converts that string to the property's own
            ' type at run time.
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.IntegerVal))

                Dim arg0 As Object = accessor.prev.result.Obj
                arg0.SmallChange = value

                ' A set yields the previous result rather than a new value, so a chain that
                ' continues after the assignment still addresses the same object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' In the getter branch the property is read by late binding and wrapped as an
                ' Integer result.
                Dim arg0 As Object = accessor.prev.result.Obj
                Dim res As Object = arg0.SmallChange

                accessor.result = IntegerType.Result(res)
                accessor.resolved = True
            End If

            Return accessor.result

        End Function
    End Class


End Class

<Export(GetType(IElementResolver))>
Public Class SmallGridResolver
    Inherits AbstractExcelResolver

    Public Sub New()

    End Sub

    Protected Overrides Sub InitializeMetadata()

        ' Like SmallChange, a single action with no parameters, because SmallGrid is accessed as a
        ' property.
        Dim o As New action_pivottable_smallgrid(0)
        _actions.Add(o)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SmallGrid"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.smallgrid"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "smallgrid"
        End Get
    End Property

    Public Class action_pivottable_smallgrid
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Only previous results carrying the ExcelPivotTableType id are accepted.
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The Boolean is converted to text before assignment; CStr(True) gives "True",
                ' which late binding converts back to a Boolean when it assigns the property.
                Dim value As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))

                Dim arg0 As Object = accessor.prev.result.Obj
                arg0.SmallGrid = value

                ' As with SmallChange, a set passes the previous result through unchanged so the
                ' chain stays on the same object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim arg0 As Object = accessor.prev.result.Obj
                ' The getter reads SmallGrid by late binding, and BooleanType.Result wraps
                ' whatever it returns.
                Dim res As Object = arg0.SmallGrid

                accessor.result = BooleanType.Result(res)
                accessor.resolved = True
            End If

            Return accessor.result

        End Function
    End Class


End Class

<Export(GetType(IElementResolver))>
Public Class SmallResolver
    Inherits AbstractExcelResolver

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Arg1 is registered as ObjectType and Arg2 as DoubleType; Execute passes them as p1 and p2 in
    ''' that order.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim o As New action_worksheetfunction_small(0)
        o.Add(New ElementResolverParameter("Arg1", ObjectType.Id, False))
        o.Add(New ElementResolverParameter("Arg2", DoubleType.Id, False))
        _actions.Add(o)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Small"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.small"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "small"
        End Get
    End Property

    Public Class action_worksheetfunction_small
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            ' The object is taken from the previous element, which CanHandle has already checked
            ' is of the worksheet function type.
            Dim arg1 As Object = accessor.prev.result.Obj


            Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)

            ' Late-bound Small call with the two parsed parameters; its return value is wrapped as
            ' a Double and the accessor is marked as resolved.
            Dim res As Object = arg1.Small(p1, p2)

            accessor.result = DoubleType.Result(res)
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class


End Class
