' Exposes a worksheet function named MMult as a script resolver that takes two object arguments
' and yields an object result. InitializeMetadata declares one action with parameters Arg1 and
' Arg2 and registers it in _actions. When the preceding step's result is a worksheet-function
' value, Execute parses accessor.param1 and param2. It calls MMult on that value with them in the
' same order, then stores the wrapped outcome on the accessor so a later step can use it.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute lets a composition container discover this class as an
''' IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class MMultResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_worksheetfunction_mmult As New action_worksheetfunction_mmult(0)
        ' Both parameters are typed as ObjectType; Arg1 corresponds to param1 and Arg2 to param2
        ' in Execute.
        Dim action_worksheetfunction_mmult_param1 As IElementResolverParameter = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action_worksheetfunction_mmult.Add(action_worksheetfunction_mmult_param1)
        Dim action_worksheetfunction_mmult_param2 As IElementResolverParameter = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action_worksheetfunction_mmult.Add(action_worksheetfunction_mmult_param2)
        _actions.Add(action_worksheetfunction_mmult)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MMult"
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
    ''' Shared Shadows hides any base Id, so TypeId reports "excel.mmult" for this resolver.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.mmult"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "mmult"
        End Get
    End Property

    '起点为关键字 worksheetfunction 的Action
    Public Class action_worksheetfunction_mmult
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result types passed to the base, ExcelWorksheetFunctionType and
            ' ObjectType, agree with SubjectTypeIds and ResultTypeIds above.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a previous result whose TypeId is ExcelWorksheetFunctionType.Id and
            ' returns False for any other type.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subj = accessor.prev.result.Obj
            Dim arg_action_worksheetfunction_mmult_param1 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim arg_action_worksheetfunction_mmult_param2 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param2)
            ' The parsed arguments keep their order: param1 becomes MMult's first argument and
            ' param2 its second.
            Dim a = subj.MMult(arg_action_worksheetfunction_mmult_param1,
                    arg_action_worksheetfunction_mmult_param2)
            ' The return value is wrapped as an ObjectType result, marked resolved, and returned.
            accessor.result = ObjectType.Result(a)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


End Class
