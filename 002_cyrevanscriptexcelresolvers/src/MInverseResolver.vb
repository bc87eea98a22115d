' Exposes a worksheet function named MInverse to the script engine as an element resolver that
' takes one object argument and yields an object result. InitializeMetadata builds the single
' action and its one parameter, then registers it in _actions. The nested action's CanHandle
' checks whether the preceding step produced a worksheet-function value. Its Execute then calls
' MInverse on that value with the parsed argument and stores the outcome on the accessor, which
' carries results from one script step to the next.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute lets a composition container discover this class as an
''' IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class MInverseResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_worksheetfunction_minverse As New action_worksheetfunction_minverse(0)
        Dim action_worksheetfunction_minverse_param1 As IElementResolverParameter = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        ' Arg1 is declared as ObjectType and corresponds to accessor.param1, which Execute reads.
        action_worksheetfunction_minverse.Add(action_worksheetfunction_minverse_param1)
        _actions.Add(action_worksheetfunction_minverse)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MInverse"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared Shadows hides any base Id, so TypeId below reports "excel.minverse" for this
    ''' resolver.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.minverse"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "minverse"
        End Get
    End Property

    '起点为关键字 worksheetfunction 的Action
    Public Class action_worksheetfunction_minverse
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The keyword, the subject type ExcelWorksheetFunctionType and the result type
            ' ObjectType handed to the base agree with SubjectTypeIds and ResultTypeIds above.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a previous result whose TypeId equals ExcelWorksheetFunctionType.Id,
            ' the same id as SubjectTypeIds, and returns False for every other type.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subj = accessor.prev.result.Obj
            Dim arg_action_worksheetfunction_minverse_param1 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim a = subj.MInverse(arg_action_worksheetfunction_minverse_param1)
            ' The raw return value is wrapped as an ObjectType result, and the accessor is marked
            ' resolved; the same result is also returned to the caller.
            accessor.result = ObjectType.Result(a)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


End Class
