' Exposes the TDist worksheet function to the script engine as a MEF-exported IElementResolver.
' Its single action is registered with three Double parameters and applies when the previous step
' produced an Excel worksheet-function object. Execute parses the three arguments, calls TDist on
' that object, stores the number as a Double result on the accessor and marks the step resolved.
Imports System.Runtime.InteropServices
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class TDistResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers one action whose three parameters are typed Double, unlike the ObjectType
    ''' parameters of the TBillEq resolver. The order Arg1 to Arg3 matches param1 to param3 in
    ''' Execute.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim resolveraction_worksheetfunction_tdist As action_worksheetfunction_tdist
        resolveraction_worksheetfunction_tdist = New action_worksheetfunction_tdist(0)
        Dim resolverarg1 = New ElementResolverParameter("Arg1", DoubleType.Id, False)
        resolveraction_worksheetfunction_tdist.Add(resolverarg1)
        Dim resolverarg2 = New ElementResolverParameter("Arg2", DoubleType.Id, False)
        resolveraction_worksheetfunction_tdist.Add(resolverarg2)
        Dim resolverarg3 = New ElementResolverParameter("Arg3", DoubleType.Id, False)
        resolveraction_worksheetfunction_tdist.Add(resolverarg3)
        _actions.Add(resolveraction_worksheetfunction_tdist)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "TDist"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id _
            + ""
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.tdist"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "tdist"
        End Get
    End Property

    Public Class action_worksheetfunction_tdist
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                             ByVal scope As Scope, ByVal context As ElementContext, _
                                             ByVal accessor As ElementAccessor) As Boolean
            ' The type of the preceding result is the only condition checked; the argument count
            ' is not examined here.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                             ByVal scope As Scope, ByVal context As ElementContext, _
                                             ByVal accessor As ElementAccessor) As Object
            ' Always reads param1 through param3 with no count check, so this path relies on the
            ' step supplying the three arguments declared in metadata.
            Dim ret = accessor.prev.result.Obj
            Dim param1 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param2 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param3 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim result = ret.TDist(param1, param2, param3)
            ' DoubleType.Result tags the value with DoubleType, the result type passed to the base
            ' constructor and listed in ResultTypeIds.
            accessor.result = DoubleType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
