' Lets a script clear the manual filter on an Excel cube field or pivot field. The resolver is
' exported through MEF as an IElementResolver and registers two nested actions. The two actions
' differ only in the accepted subject type id and the key passed to the base constructor. Each
' checks the previous element's result type id, then invokes ClearManualFilter late-bound on the
' wrapped COM object. It discards any return value and records an empty result as resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class ClearManualFilterResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The cube field action is added before the pivot field action, in the same order as the ids
    ''' in SubjectTypeIds.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_cubefield_clearmanualfilter = New action_cubefield_clearmanualfilter(0)
        _actions.Add(action_cubefield_clearmanualfilter)
        Dim action_pivotfield_clearmanualfilter = New action_pivotfield_clearmanualfilter(0)
        _actions.Add(action_pivotfield_clearmanualfilter)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ClearManualFilter"
        End Get
    End Property

    ''' <summary>
    ''' Two ids joined by one comma with no spaces, as ExcelCubeFieldType.Id + "," +
    ''' ExcelPivotFieldType.Id.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelCubeFieldType.Id + "," +
                    ExcelPivotFieldType.Id
        End Get
    End Property

    ''' <summary>
    ''' Both actions report EmptyType, since neither keeps the return value of ClearManualFilter.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.clearmanualfilter"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "clearmanualfilter"
        End Get
    End Property

    ''' <summary>
    ''' Cube field variant; it passes "cubefield" and ExcelCubeFieldType.Id to the base constructor,
    ''' with EmptyType.Id as the result id.
    ''' </summary>
    Public Class action_cubefield_clearmanualfilter
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("cubefield", attributes, ExcelCubeFieldType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelCubeFieldType.Id) Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Reads accessor.prev.result without a null check, so a previous element holding a cube
        ''' field object must exist.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim comObject As Object = accessor.prev.result.Obj
            comObject.ClearManualFilter()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Pivot field variant; it uses the same "pivotfield" key and subject id as the action in
    ''' ClearLabelFiltersResolver but calls a different Excel member.
    ''' </summary>
    Public Class action_pivotfield_clearmanualfilter
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPivotFieldType.Id) Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' An exception from the late-bound call escapes before the accessor is marked resolved.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim comObject As Object = accessor.prev.result.Obj
            comObject.ClearManualFilter()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
