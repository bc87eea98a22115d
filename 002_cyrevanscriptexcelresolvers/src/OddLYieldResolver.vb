' Exposes the worksheet function OddLYield to scripts as a resolver collected through an MEF
' export. When an accessor follows an expression whose result is a worksheet-function object, the
' nested action parses seven or eight accessor parameters, calls OddLYield on that object and
' stores the return value as a double result on the accessor. InitializeMetadata builds that
' action and its parameter list. The metadata properties identify the resolver, its subject type
' and its result type.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute lets a composition container find this class among the IElementResolver
''' implementations without any explicit registration code.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class OddLYieldResolver
    Inherits AbstractExcelResolver

#Region "Resolver Actions"

    Public Class action_worksheetfunction_oddlyield
        Inherits ElementResolverAction

        ''' <summary>
        ''' Passes "worksheetfunction" as the subject name, along with the worksheet-function
        ''' subject type and the double result type, so the action states what it applies to and
        ''' what it yields.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the type of the preceding result is checked here. Scope, context and the
            ' parameters are not inspected, so an accessor with an unsupported argument count
            ' still passes.
            If (accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The seven- and eight-argument forms differ only in the last argument. With any other
            ' count, neither branch runs, resolved is left untouched and whatever accessor.result
            ' already held is returned.
            If accessor.Has7Params Then
                Dim worksheetfunctionObj = accessor.prev.result.Obj
                ' Each parameter is parsed on its own and passed by position, so argN fills the
                ' Nth argument of OddLYield.
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim arg7 = ScriptUtils.ParseAccessorParam(accessor.param7)

                Dim retVal = worksheetfunctionObj.OddLYield(arg1, arg2, arg3, arg4, arg5, arg6, arg7)
                ' return result
                accessor.result = DoubleType.Result(retVal)
                ' Setting resolved marks that this accessor now carries its result, which is also
                ' returned below.
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                Dim worksheetfunctionObj = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim arg7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim arg8 = ScriptUtils.ParseAccessorParam(accessor.param8)

                Dim retVal = worksheetfunctionObj.OddLYield(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8)
                ' return result
                accessor.result = DoubleType.Result(retVal)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

#End Region

#Region "Metadata"

    Public Overrides ReadOnly Property Name As String
        Get
            Return "OddLYield"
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

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "oddlyield"
        End Get
    End Property

    ''' <summary>
    ''' Id is shared so other code can refer to this resolver without an instance. TypeId returns
    ''' the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.oddlyield"
        End Get
    End Property

#End Region

#Region "Initialize Metadata"

    Protected Overrides Sub InitializeMetadata()
        ' All eight parameters are typed as ObjectType, so the script layer does not narrow their
        ' types. Execute uses either the first seven of them or all eight.
        Dim oddlyieldAction = New action_worksheetfunction_oddlyield(0)
        oddlyieldAction.Add(New ElementResolverParameter("Arg1", ObjectType.Id, False))
        oddlyieldAction.Add(New ElementResolverParameter("Arg2", ObjectType.Id, False))
        oddlyieldAction.Add(New ElementResolverParameter("Arg3", ObjectType.Id, False))
        oddlyieldAction.Add(New ElementResolverParameter("Arg4", ObjectType.Id, False))
        oddlyieldAction.Add(New ElementResolverParameter("Arg5", ObjectType.Id, False))
        oddlyieldAction.Add(New ElementResolverParameter("Arg6", ObjectType.Id, False))
        oddlyieldAction.Add(New ElementResolverParameter("Arg7", ObjectType.Id, False))
        oddlyieldAction.Add(New ElementResolverParameter("Arg8", ObjectType.Id, False))
        ' The action is added only after its full parameter list is built.
        _actions.Add(oddlyieldAction)

    End Sub

#End Region

End Class
