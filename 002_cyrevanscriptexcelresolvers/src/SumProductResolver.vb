' Registers an Excel worksheet SUMPRODUCT resolver with MEF, so a composition container can
' discover it through the IElementResolver export. InitializeMetadata builds a single nested
' action that declares thirty parameters and stores it in the inherited _actions collection. The
' resolver's subject type is the worksheet-function type and its result type is a double, and the
' action's constructor passes the same pair to its base. At resolution time the action's CanHandle
' accepts an accessor only when the element before it produced a worksheet-function result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports UIAOffice
<Export(GetType(IElementResolver))> _
Partial Public Class SumProductResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The action receives Nothing for its attributes, and its constructor forwards that value
        ' unchanged to ElementResolverAction.
        Dim action As action_worksheetfunction_sumproduct = New action_worksheetfunction_sumproduct(Nothing)
        Dim param As ElementResolverParameter
        ' Parameters are added in order from Arg1 to Arg30, so a parameter's position in the
        ' action is its number minus one. Each one takes the ObjectType.Id type and the same False
        ' flag.
        param = New ElementResolverParameter("Arg1",ObjectType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Arg2",ObjectType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Arg3",ObjectType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Arg4",ObjectType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Arg5",ObjectType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Arg6",ObjectType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Arg7",ObjectType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Arg8",ObjectType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Arg9",ObjectType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Arg10",ObjectType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Arg11",ObjectType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Arg12",ObjectType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Arg13",ObjectType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Arg14",ObjectType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Arg15",ObjectType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Arg16",ObjectType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Arg17",ObjectType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Arg18",ObjectType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Arg19",ObjectType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Arg20",ObjectType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Arg21",ObjectType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Arg22",ObjectType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Arg23",ObjectType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Arg24",ObjectType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Arg25",ObjectType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Arg26",ObjectType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Arg27",ObjectType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Arg28",ObjectType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Arg29",ObjectType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Arg30",ObjectType.Id, False)
        action.Add(param)
        ' The action is registered only after all thirty parameters have been added. This resolver
        ' adds no other action to _actions.
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "SumProduct"
        End Get
    End Property

    ''' <summary>
    ''' This value matches the subject type id passed to the nested action's base constructor, so
    ''' the resolver and its action declare the same subject.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    ''' <summary>
    ''' This value matches the result type id given to the nested action, so SUMPRODUCT is declared
    ''' to yield a double.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    ''' <summary>
    ''' The shared Id can be read without an instance. TypeId returns this same value, so the
    ''' instance and shared identifiers cannot diverge.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.sumproduct"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    ''' <summary>
    ''' This key is a fixed string that follows the resolver's lowercase naming.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "sumproduct"
        End Get
    End Property

    Partial Public Class action_worksheetfunction_sumproduct
        Inherits ElementResolverAction

        ''' <summary>
        ''' The action name is fixed as "worksheetfunction", and the subject and result type ids are
        ''' hard-coded here rather than read from the resolver.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes,
                       ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub
        ''' <summary>
        ''' The decision depends only on accessor; the resolver, scope and context arguments are
        ''' ignored.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, _
                                            scope As Scope, _
                                            context As ElementContext, _
                                            accessor As ElementAccessor) As Boolean
            ' accessor.prev and its result are dereferenced directly, so both must be non-null
            ' here. Any type id other than the worksheet-function id falls through and returns
            ' False.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

    End Class
End Class
