' Serves the name Offset for two unrelated subjects. On a range, Offset is a method that returns
' another range. On tick labels, it is an integer property that can be read or written. Each
' nested action checks the type of the preceding result in CanHandle, so only the action matching
' that subject accepts the accessor, and Execute writes the wrapped outcome back onto the
' accessor. InitializeMetadata registers both actions and declares row and column offset
' parameters only for the range form.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class OffsetResolver
    Inherits AbstractExcelResolver

#Region "Resolver Actions"

    Public Class action_range_offset
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelRangeType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Zero, one or two arguments map to Offset(), Offset(RowOffset) and Offset(RowOffset,
            ' ColumnOffset), and Offset itself supplies any omitted argument. With more than two
            ' arguments, no branch runs and accessor.result is returned unchanged.
            If accessor.Has0Params Then
                Dim rangeObj = accessor.prev.result.Obj
                Dim retObj = rangeObj.Offset()

                ' return result
                accessor.result = ExcelRangeType.Result(retObj)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim rangeObj = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)

                ' A single argument is the row offset, which matches the first declared parameter.
                Dim retObj = rangeObj.Offset(arg1)

                ' return result
                accessor.result = ExcelRangeType.Result(retObj)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim rangeObj = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)

                ' For example, starting from the range at B2, arguments 1 and 2 give the range at
                ' D3: one row down and two columns right.
                Dim retObj = rangeObj.Offset(arg1, arg2)

                ' return result
                accessor.result = ExcelRangeType.Result(retObj)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

    Public Class action_ticklabels_offset
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("ticklabels", attributes, ExcelTickLabelsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelTickLabelsType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' A write stores the value and then returns the tick labels object itself rather than
            ' the value, so the chain stays on that object.
            If accessor.isSettingValue Then
                ' setting the value for this property
                Dim valueStr = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim fontObj = accessor.prev.result.Obj
                fontObj.Offset = valueStr
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' getting the value for this property
                Dim ticklabelsObj = accessor.prev.result.Obj
                Dim retVal = ticklabelsObj.Offset()

                ' return result
                accessor.result = IntegerType.Result(retVal)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

#End Region

#Region "Metadata"

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Offset"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject and result type lists are comma-joined in the same order as the two
            ' actions registered in InitializeMetadata: range gives range, and tick labels give
            ' integer.
            Return ExcelRangeType.Id & "," & ExcelTickLabelsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelRangeType.Id & "," & IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "offset"
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.offset"
        End Get
    End Property

#End Region

#Region "Initialize Metadata"

    Protected Overrides Sub InitializeMetadata()
        Dim rangeOffset = New action_range_offset(0)
        rangeOffset.Add(New ElementResolverParameter("RowOffset", ObjectType.Id, False))
        rangeOffset.Add(New ElementResolverParameter("ColumnOffset", ObjectType.Id, False))
        _actions.Add(rangeOffset)

        Dim ticklabelsOffset = New action_ticklabels_offset(0)
        ' No parameters are declared for tick labels, because this action reads or writes a
        ' property value instead of taking arguments.
        _actions.Add(ticklabelsOffset)
    End Sub

#End Region

End Class
