' Exposes the worksheet function NormDist to scripts as the element resolver with id
' "excel.normdist". The class is exported through MEF as an IElementResolver. InitializeMetadata
' registers one action that declares three Double arguments and one Boolean argument. When a
' script reaches this element, the action's CanHandle checks that the preceding element produced a
' worksheet-function object. Execute then parses the four accessor parameters, calls NormDist on
' that object and stores the Double result back on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class NormDistResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As action_worksheetfunction_normdist = New action_worksheetfunction_normdist(0)
        Dim param As ElementResolverParameter = Nothing
        ' Parameters are added in the same order that Execute reads param1 to param4, so
        ' reordering these lines would misalign the declared arguments with the positional
        ' NormDist call.
        param = New ElementResolverParameter("Arg1", DoubleType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Arg2", DoubleType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Arg3", DoubleType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Arg4", BooleanType.Id, False)
        action.Add(param)
        ' The action only becomes part of this resolver once it is added to the inherited _actions
        ' list.
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "NormDist"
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
    ''' Shared so the id can be read without an instance; TypeId returns this same value for
    ''' instances.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.normdist"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "normdist"
        End Get
    End Property
    Public Class action_worksheetfunction_normdist
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        ''' <summary>
        ''' Accepts the element only when the previous element's result carries the
        ''' worksheet-function type id. Any other subject type yields False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim prev = accessor.prev

            If prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Execute does not recheck the subject type and relies on CanHandle having accepted
        ''' accessor.prev.result.Obj. Each raw parameter goes through ScriptUtils.ParseAccessorParam
        ''' before being passed positionally. The return value is wrapped with DoubleType.Result,
        ''' and the accessor is marked resolved. The same result is both stored on the accessor and
        ''' returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim result = subject.NormDist(param1, param2, param3, param4)
            accessor.result = DoubleType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
