' Lets a script step from an Excel range to its Areas collection. The class derives from
' AbstractExcelCollectionResolver rather than AbstractExcelResolver. It registers a single
' parameterless action and advertises a range subject and an areas result. CanHandle admits an
' accessor only when the previous element's result is typed as an Excel range. Execute reads Areas
' from that object through late binding and wraps it as an ExcelAreasType result, so later steps
' in the chain see an areas-typed value.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class AreasResolver
    Inherits AbstractExcelCollectionResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_range_areas(ResolverActionAttributes.None)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Areas"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelAreasType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.areas"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "areas"
        End Get
    End Property



    Public Class action_range_areas
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelAreasType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The comparison uses only the type id string; the object itself is not inspected
            ' until Execute.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim range As Object = accessor.prev.result.Obj
            Dim areas = range.Areas
            accessor.result = ExcelAreasType.Result(areas)
            ' Setting resolved marks this step as handled, and the value returned is the same one
            ' stored on the accessor.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
