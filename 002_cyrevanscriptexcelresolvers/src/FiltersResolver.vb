' Lets scripts obtain the Filters collection of an auto filter. Unlike the single-value resolvers,
' this class derives from AbstractExcelCollectionResolver. The MEF Export attribute publishes it
' as an IElementResolver, and InitializeMetadata registers its only action. Given a preceding
' auto-filter result, the action calls Filters on the wrapped object and wraps the return as an
' ExcelFiltersType result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class FiltersResolver
    Inherits AbstractExcelCollectionResolver

    ''' <summary>
    ''' Registered with the key "autofilter", an auto-filter subject and the filters-collection
    ''' result id.
    ''' </summary>
    Public Class action_autofilter_filters : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("autofilter", attributes, ExcelAutoFilterType.Id, ExcelFiltersType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Declines unless the preceding result is tagged as an auto filter.
            If accessor.prev.result.TypeId = ExcelAutoFilterType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Filters is called with no arguments, so the whole collection is returned rather than a
        ''' single member. isSettingValue is not consulted.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj = accessor.prev.result.Obj

            Dim value = prevObj.Filters()

            accessor.result = ExcelFiltersType.Result(value)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Methods
        _actions.Add(New action_autofilter_filters(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Filters"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelAutoFilterType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelFiltersType.Id
        End Get
    End Property

    ''' <summary>
    ''' This id is the resolver's TypeId.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.filters"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "filters"
        End Get
    End Property

End Class
