' Reads the IsMemberPropertyFilter member of a pivot-filter object and offers it to scripts as a
' boolean element. Because the class is exported to MEF as an IElementResolver, composition finds
' it. InitializeMetadata adds one nested action with no declared parameters. That action accepts a
' subject only when the previous accessor's result carries the pivot-filter type id. It then reads
' the member late bound, wraps the value with BooleanType.Result and marks the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class IsMemberPropertyFilterResolver
    Inherits AbstractExcelResolver


    Public Class action_pivotfilter_ismemberpropertyfilter
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotfilter", attributes, ExcelPivotFilterType.Id, BooleanType.Id)
        End Sub

        ''' <summary>
        ''' Rejects every subject whose type id differs from the pivot-filter id, leaving it to
        ''' other resolvers.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotFilterType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim Obj As Object = accessor.prev.result.Obj
            ' Property read without arguments; Obj is Object, so the member is found at run time.
            Dim Result As Object = Obj.IsMemberPropertyFilter
            accessor.result = BooleanType.Result(Result)
            accessor.resolved = True
            Return accessor.result
        End Function


    End Class

    Protected Overrides Sub InitializeMetadata()
        ' No ElementResolverParameter is added, matching Execute, which reads no param fields.
        Dim action_pivotfilter_ismemberpropertyfilter As New action_pivotfilter_ismemberpropertyfilter(ResolverActionAttributes.None)
        _actions.Add(action_pivotfilter_ismemberpropertyfilter)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "IsMemberPropertyFilter"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPivotFilterType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.ismemberpropertyfilter"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "ismemberpropertyfilter"
        End Get
    End Property

End Class
