' Exposes the DisplayAsCaption property of an Excel pivot field to scripts as a Boolean value that
' can only be read. The single registered action accepts only accessors whose previous result has
' the pivot field type id. It reads the property through late binding and wraps it as a Boolean
' result.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class DisplayAsCaptionResolver

    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_pivotfield_displayascaption As New action_pivotfield_displayascaption(0)
        _actions.Add(action_pivotfield_displayascaption)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DisplayAsCaption"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotFieldType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.displayascaption"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "displayascaption"
        End Get
    End Property

    Public Class action_pivotfield_displayascaption
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject type id given here is the same one that CanHandle tests against.
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' isSettingValue is not consulted here. Every call, including one that carries a
            ' value, only reads the property and never writes it.
            Dim obj As Object = accessor.prev.result.Obj
            ' Because obj is Object, the property is resolved by name at run time.
            Dim accessResult = obj.DisplayAsCaption
            accessor.result = BooleanType.Result(accessResult)
            ' The accessor is marked resolved, and the same wrapped value is both stored on it and
            ' returned.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
