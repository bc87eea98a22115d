' Lets scripts move from an Excel range to the range reached by its End member in a chosen
' direction. InitializeMetadata registers one action with a single Direction parameter. When the
' previous step produced a range, Execute parses that parameter and calls End on the wrapped
' range. It returns the new range with the range type id, so range members can be chained again,
' as in repeated moves.
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports cyrevan.script.excel

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class EndResolver
    Inherits AbstractExcelCollectionResolver

    Protected Overrides Sub InitializeMetadata()

        ' excel.range.end
        Dim action_range_end = New action_range_end(ResolverActionAttributes.None)
        ' Direction is the only parameter, so Execute reads it as param1.
        action_range_end.Add(New ElementResolverParameter("Direction", ExcelXlDirectionType.Id, False))
        _actions.Add(action_range_end)

    End Sub

    Public Class action_range_end
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject and result are both the range type, which is what lets one range step follow
            ' another.
            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelRangeType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If

            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim sval = accessor.prev.result.Obj
            ' The parameter is parsed with ParseAccessorParam and passed on as is, with no check
            ' of its own here.
            Dim Direction = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' End is a Visual Basic keyword, so it is written in brackets to call the member of
            ' that name.
            Dim val = sval.[End](Direction)
            accessor.result = ExcelRangeType.Result(val)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "End"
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

    ''' <summary>
    ''' Shared so the key is reachable without an instance; TypeId returns the same value.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.end"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "end"
        End Get
    End Property

End Class
