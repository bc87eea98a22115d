' Exposes Excel's worksheet-function Price call to scripts as an element resolver that MEF can
' discover. InitializeMetadata registers one action. The action's CanHandle accepts a step only
' when the previous step's result carries the worksheet-function type id. Execute then parses the
' positional parameters, calls Price on the previous result's object with six or seven arguments,
' and wraps the returned value as a double result. The type ids handed to the action's base
' constructor match SubjectTypeIds and ResultTypeIds, so the two must be changed together.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' The Export attribute lets a MEF composition container find this class under the IElementResolver
''' contract with no explicit registration.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class PriceResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' Parameters are added in positional order Arg1 to Arg7, matching param1 to param7 that
        ' Execute reads. All seven are declared, although Execute also accepts a call with six.
        Dim action As New action_worksheetfunction_price(ResolverActionAttributes.None)
        Dim param0 As New ElementResolverParameter("Arg1", ObjectType.Id, false)
        action.Add(param0)

        Dim param1 As New ElementResolverParameter("Arg2", ObjectType.Id, false)
        action.Add(param1)

        Dim param2 As New ElementResolverParameter("Arg3", ObjectType.Id, false)
        action.Add(param2)

        Dim param3 As New ElementResolverParameter("Arg4", ObjectType.Id, false)
        action.Add(param3)

        Dim param4 As New ElementResolverParameter("Arg5", ObjectType.Id, false)
        action.Add(param4)

        Dim param5 As New ElementResolverParameter("Arg6", ObjectType.Id, false)
        action.Add(param5)

        Dim param6 As New ElementResolverParameter("Arg7", ObjectType.Id, false)
        action.Add(param6)

        ' The action only takes part in resolution once it is in _actions.
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Price"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the id string can be read without an instance; TypeId returns this same value.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.price"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String

        Get
            Return "price"
        End Get
    End Property

    Public Class action_worksheetfunction_price
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result type ids given here are the same ones the outer class
            ' reports.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' Only the previous step's result type is checked; the resolver, scope and context
            ' arguments play no part.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The six-argument form is tested first. If the accessor reports neither six nor seven
            ' parameters, no branch runs, resolved is not set here, and whatever accessor.result
            ' already held is returned.
            If accessor.Has6Params Then
                Dim worksheetfunction = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Arguments are passed in script order, so script parameter 1 becomes Price's
                ' first argument and so on.
                Dim result = worksheetfunction.Price(arg1, arg2, arg3, arg4, arg5, arg6)

                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                Dim worksheetfunction = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim arg7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim result = worksheetfunction.Price(arg1, arg2, arg3, arg4, arg5, arg6, arg7)

                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class
