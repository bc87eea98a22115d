' Maps the script call range.applynames(...) onto Range.ApplyNames, accepting anywhere from zero
' to seven of its optional arguments. InitializeMetadata declares the seven parameters in call
' order on one action, and CanHandle picks that action when the previous element produced a range.
' Execute dispatches on the argument count to a late-bound call that forwards exactly that many
' parsed arguments. Whatever ApplyNames returns is wrapped as a generic object result, so the
' element's value is no longer typed as a range.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Resolves the ApplyNames(Optional Names, Optional IgnoreRelativeAbsolute, Optional UseRowColumnNames, Optional OmitColumn, Optional OmitRow, Optional Order, Optional AppendLast) command of the Range element
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ApplyNamesResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' One action covers every arity, and the number of supplied arguments is handled later in
        ' Execute rather than by separate actions.
        Dim act As action_range_applynames = New action_range_applynames(ResolverActionAttributes.None)
        Dim param As ElementResolverParameter
        ' Declaration order must match the positional param1 to param7 mapping in Execute: Names,
        ' IgnoreRelativeAbsolute, UseRowColumnNames, OmitColumn, OmitRow, Order, AppendLast.
        param = New ElementResolverParameter("Names", ObjectType.Id, False)
        act.Add(param)
        param = New ElementResolverParameter("IgnoreRelativeAbsolute", ObjectType.Id, False)
        act.Add(param)
        param = New ElementResolverParameter("UseRowColumnNames", ObjectType.Id, False)
        act.Add(param)
        param = New ElementResolverParameter("OmitColumn", ObjectType.Id, False)
        act.Add(param)
        param = New ElementResolverParameter("OmitRow", ObjectType.Id, False)
        act.Add(param)
        ' Order is the only parameter given a specific type id, ExcelXlApplyNamesOrderType; the
        ' other six are declared with ObjectType.Id.
        param = New ElementResolverParameter("Order", ExcelXlApplyNamesOrderType.Id, False)
        act.Add(param)
        param = New ElementResolverParameter("AppendLast", ObjectType.Id, False)
        act.Add(param)
        _actions.Add(act)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ApplyNames"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    ''' <summary>
    ''' The resolver reports ObjectType rather than a range type, matching the ObjectType.Result
    ''' wrapping done in Execute.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "excel.applynames"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return ApplyNamesResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "applynames"
        End Get
    End Property

    ''' <summary>
    ''' range.applynames(Optional Names, Optional IgnoreRelativeAbsolute, Optional UseRowColumnNames, Optional OmitColumn, Optional OmitRow, Optional Order, Optional AppendLast)
    ''' </summary>
    Public Class action_range_applynames
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject type is a range and result type is ObjectType, the same pair the resolver
            ' reports through SubjectTypeIds and ResultTypeIds.
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id is checked; the argument count is not validated
            ' here, and counts above seven are left to Execute.
            If accessor.[prev].result.TypeId = ExcelRangeType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        'execute
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Each branch forwards a prefix of the parameter list: N supplied arguments become the
            ' first N ApplyNames arguments. An argument therefore cannot be skipped, so passing
            ' Order, for example, needs all five arguments before it.
            If accessor.Has0Params Then
                Dim parentObj As Object = accessor.[prev].result.Obj
                ' No script arguments are forwarded; the late-bound call is made with an empty
                ' argument list.
                Dim parentResultObj As Object = parentObj.ApplyNames()
                ' The return value, whatever its type, is wrapped in ObjectType.Result. Later
                ' elements therefore see ObjectType.Id, so a following action whose CanHandle
                ' tests for ExcelRangeType.Id would not match it.
                accessor.result = ObjectType.Result(parentResultObj)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim parentObj As Object = accessor.[prev].result.Obj
                Dim Names As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim parentResultObj As Object = parentObj.ApplyNames(Names)
                accessor.result = ObjectType.Result(parentResultObj)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim parentObj As Object = accessor.[prev].result.Obj
                Dim Names As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim IgnoreRelativeAbsolute As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim parentResultObj As Object = parentObj.ApplyNames(Names, IgnoreRelativeAbsolute)
                accessor.result = ObjectType.Result(parentResultObj)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim parentObj As Object = accessor.[prev].result.Obj
                Dim Names As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim IgnoreRelativeAbsolute As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim UseRowColumnNames As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim parentResultObj As Object = parentObj.ApplyNames(Names, IgnoreRelativeAbsolute, UseRowColumnNames)
                accessor.result = ObjectType.Result(parentResultObj)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim parentObj As Object = accessor.[prev].result.Obj
                Dim Names As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim IgnoreRelativeAbsolute As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim UseRowColumnNames As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim OmitColumn As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim parentResultObj As Object = parentObj.ApplyNames(Names, IgnoreRelativeAbsolute, UseRowColumnNames, OmitColumn)
                accessor.result = ObjectType.Result(parentResultObj)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim parentObj As Object = accessor.[prev].result.Obj
                Dim Names As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim IgnoreRelativeAbsolute As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim UseRowColumnNames As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim OmitColumn As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim OmitRow As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim parentResultObj As Object = parentObj.ApplyNames(Names, IgnoreRelativeAbsolute, UseRowColumnNames, OmitColumn, OmitRow)
                accessor.result = ObjectType.Result(parentResultObj)
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                Dim parentObj As Object = accessor.[prev].result.Obj
                Dim Names As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim IgnoreRelativeAbsolute As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim UseRowColumnNames As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim OmitColumn As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim OmitRow As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim Order As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim parentResultObj As Object = parentObj.ApplyNames(Names, IgnoreRelativeAbsolute, UseRowColumnNames, OmitColumn, OmitRow, Order)
                accessor.result = ObjectType.Result(parentResultObj)
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                Dim parentObj As Object = accessor.[prev].result.Obj
                Dim Names As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim IgnoreRelativeAbsolute As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim UseRowColumnNames As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim OmitColumn As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim OmitRow As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim Order As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim AppendLast As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' All seven parsed values are passed positionally in declaration order.
                Dim parentResultObj As Object = parentObj.ApplyNames(Names, IgnoreRelativeAbsolute, UseRowColumnNames, OmitColumn, OmitRow, Order, AppendLast)
                accessor.result = ObjectType.Result(parentResultObj)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
