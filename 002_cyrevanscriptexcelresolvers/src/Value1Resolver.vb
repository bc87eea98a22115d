' Exposes the Value1 property of an Excel pivot filter result to scripts as a read-only generic
' object value. MEF exports the class as an IElementResolver, and InitializeMetadata adds one
' nested action. CanHandle accepts an element when the previous result is a pivot filter. Execute
' then reads the property and wraps it with ObjectType.Result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class Value1Resolver
    Inherits AbstractExcelResolver

    Public Class action_pivotfilter_value1
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The pivot filter and object type ids here mirror SubjectTypeIds and ResultTypeIds
            ' below.
            MyBase.New("pivotfilter", attributes _
                       , ExcelPivotFilterType.Id _
                       , ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotFilterType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' accessor.isSettingValue is not checked, so an assignment in a script still takes
            ' this reading path.
            Dim target = accessor.prev.result.Obj
            Dim v = target.Value1

            ' ObjectType.Result wraps whatever the property returns, without converting it to a
            ' specific type.
            accessor.result = ObjectType.Result(v)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Value1"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotFilterType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shadows hides the base Id, and TypeId returns this value, so both lookups agree.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.value1"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "value1"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()

        Dim a1 = New action_pivotfilter_value1(0)
        _actions.Add(a1)
    End Sub

End Class
