' Resolves the name Intercept for two Excel subjects. On a trendline it is a Double property that
' can be read or set; on the worksheet-function object it is a two-argument call.
' InitializeMetadata registers both actions, trendline first. Each action's CanHandle accepts only
' the previous result whose type id matches its own subject. SubjectTypeIds advertises both
' subjects, and both paths produce a DoubleType result.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' Converter = Intercept
''' Result = Double
''' Type ID = excel.intercept
<Export(GetType(IElementResolver))> _
Public Class InterceptResolver
    Inherits AbstractExcelResolver

#Region "Constants"
    ''' <summary>
    ''' This constant and the worksheet-function one below are both 0; each goes to its own action's
    ''' constructor.
    ''' </summary>
    Const ATTRS_ACTION_TRENDLINE_INTERCEPT As ResolverActionAttributes = 0
    Const ATTRS_ACTION_WORKSHEETFUNCTION_INTERCEPT As ResolverActionAttributes = 0
#End Region

#Region "Overrides"
    Protected Overrides Sub InitializeMetadata()
        Dim Action1 As New action_trendline_intercept(ATTRS_ACTION_TRENDLINE_INTERCEPT)
        Me._actions.Add(Action1)
        Dim Action2 As New action_worksheetfunction_intercept(ATTRS_ACTION_WORKSHEETFUNCTION_INTERCEPT)


        ' Arg1 and Arg2 are declared as object-typed, in the same order Execute passes param1 and
        ' param2 to the worksheet function.
        Action2.Add(New ElementResolverParameter("Arg1", ObjectType.Id, False))
        Action2.Add(New ElementResolverParameter("Arg2", ObjectType.Id, False))
        Me._actions.Add(Action2)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Intercept"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The two subject ids are joined with a comma and no space. With ids t and w the
            ' result is "t,w".
            Return ExcelTrendlineType.Id + "," + ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.intercept"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' Returns the shared Id, so the instance id equals InterceptResolver.Id.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "intercept"
        End Get
    End Property

#End Region

    Public Class action_trendline_intercept
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("trendline", attributes, ExcelTrendlineType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' This action claims only trendline results; worksheet-function results fall to the
            ' second action's CanHandle.
            If accessor.prev.result.TypeId = ExcelTrendlineType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The Double is passed as a number so the late-bound set does not
                ' depend on the current culture.
                Dim v = accessor.value.DoubleVal
                Dim instance = accessor.prev.result.Obj
                instance.Intercept = v
                ' A set leaves the trendline value as the step's result, not the new intercept.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim instance = accessor.prev.result.Obj
                Dim resultObj = instance.Intercept
                ' A read wraps the raw property value with DoubleType.Result.
                accessor.result = DoubleType.Result(resultObj)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Class action_worksheetfunction_intercept
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id is tested; the presence of parameters is not
            ' checked here.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' There is no set branch. Whether or not a value is being assigned, the function is
            ' called with param1 and param2, each parsed by ScriptUtils.ParseAccessorParam.
            Dim instance = accessor.prev.result.Obj
            Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            ' Unlike the trendline action, the value returned by this late-bound call becomes the
            ' step's result, not the object it was called on.
            Dim result = instance.Intercept(arg1, arg2)
            accessor.result = DoubleType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


End Class
