' Maps SpecialCells from script onto Excel range subjects and returns the selected cells as a new
' range. It derives from AbstractExcelCollectionResolver and registers one action whose CanHandle
' accepts only a previous result typed ExcelRangeType. Execute forwards one or two parsed
' arguments to SpecialCells and wraps the returned object with ExcelRangeType.Result.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.excel.annotations

<Export(GetType(IElementResolver))>
Public Class SpecialCellsResolver
    Inherits AbstractExcelCollectionResolver

    Protected Overrides Sub InitializeMetadata()
        Dim range = New action_range_specialcells(ResolverActionAttributes.None)
        ' Type is registered with the ExcelXlCellTypeType id and Value with ObjectType. Execute
        ' passes them as param1 and param2 in this order.
        Dim range_Type = New ElementResolverParameter("Type", ExcelXlCellTypeType.Id, False)
        range.Add(range_Type)
        Dim range_Value = New ElementResolverParameter("Value", ObjectType.Id, False)
        range.Add(range_Value)
        _actions.Add(range)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SpecialCells"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.specialcells"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "specialcells"
        End Get
    End Property

    Public Class action_range_specialcells
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and the result share the ExcelRangeType id, so the output of this step
            ' can be the subject of another range step.
            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            ' At least the Type argument is needed. Zero arguments, like three or more, match no
            ' branch, so resolved is not set and accessor.result is returned unchanged.
            If accessor.Has1Params Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)

                ' Unlike the Speak actions, the result is the range returned by SpecialCells, not
                ' the original subject, so a following step acts on the selected cells.
                Dim res = obj.SpecialCells(param1)
                accessor.result = ExcelRangeType.Result(res)
                accessor.resolved = True

            ElseIf accessor.Has2Params Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)

                ' With two arguments, Value is passed as well; both arguments go through
                ' ParseAccessorParam before the call.
                Dim res = obj.SpecialCells(param1, param2)
                accessor.result = ExcelRangeType.Result(res)
                accessor.resolved = True

            End If
            Return accessor.result
        End Function

    End Class

End Class
