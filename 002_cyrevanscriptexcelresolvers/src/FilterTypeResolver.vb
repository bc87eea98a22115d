' Reads the FilterType of a pivot filter for the script engine. The resolver is exported through
' MEF as an IElementResolver, and InitializeMetadata registers its one action. When the preceding
' result is a pivot filter, the action reads FilterType from the wrapped object and wraps it as an
' ExcelXlPivotFilterTypeType result, the same type the metadata declares.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class FilterTypeResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Uses the key "pivotfilter", a pivot-filter subject and the ExcelXlPivotFilterTypeType result
    ''' id.
    ''' </summary>
    Public Class action_pivotfilter_filtertype : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotfilter", attributes, ExcelPivotFilterType.Id, ExcelXlPivotFilterTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any subject other than a pivot filter makes this action decline.
            If accessor.prev.result.TypeId = ExcelPivotFilterType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Read-only: an assignment is not distinguished, and the raw property value is wrapped
        ''' without any checks.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj = accessor.prev.result.Obj

            Dim value = prevObj.FilterType

            accessor.result = ExcelXlPivotFilterTypeType.Result(value)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Methods
        _actions.Add(New action_pivotfilter_filtertype(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "FilterType"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotFilterType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlPivotFilterTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' TypeId returns this id for the resolver.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.filtertype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "filtertype"
        End Get
    End Property

End Class
