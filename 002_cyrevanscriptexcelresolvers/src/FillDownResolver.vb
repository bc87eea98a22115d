' Adds a FillDown call on range values to the script engine, published to MEF as an
' IElementResolver. InitializeMetadata registers one action. When the preceding element produced a
' range, that action invokes FillDown on the wrapped object and returns whatever comes back as a
' generic object result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class FillDownResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registered under the key "range", with a range subject and an ObjectType result, matching
    ''' the outer metadata.
    ''' </summary>
    Public Class action_range_filldown : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Rejects every preceding result whose type id is not the range id.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' There is no setter branch because isSettingValue is never consulted, so an assignment
        ''' runs the same FillDown call. The return value is wrapped as ObjectType to match the
        ''' declared ResultTypeIds, and the accessor is marked resolved before the wrapped result is
        ''' returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevValue = accessor.prev.result.Obj
            Dim value = prevValue.FillDown()
            accessor.result = ObjectType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Methods
        _actions.Add(New action_range_filldown(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "FillDown"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' This id becomes the resolver's TypeId; it must stay distinct from the sibling fill
    ''' resolvers' ids.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.filldown"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "filldown"
        End Get
    End Property

End Class
