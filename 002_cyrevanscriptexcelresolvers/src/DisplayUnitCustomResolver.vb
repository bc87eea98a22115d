' Lets scripts read and set DisplayUnitCustom on a chart axis object as a double. As an
' MEF-exported IElementResolver, the class registers one action in InitializeMetadata. That action
' handles only previous results typed as an axis. Execute either writes the number or returns the
' current one wrapped as a double result. Subject and result ids are kept the same in the action
' constructor and in the overrides.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class DisplayUnitCustomResolver
    Inherits AbstractExcelResolver

#Region "MEF Export"
    Protected Overrides Sub InitializeMetadata()
        Dim action_display_unit_custom As New action_axis_displayunitcustom(ResolverActionAttributes.None)
        ' Stores the only action of this resolver in the inherited _actions collection.
        _actions.Add(action_display_unit_custom)
    End Sub
#End Region

#Region "actions"
    Public Class action_axis_displayunitcustom
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The axis id and double id here match SubjectTypeIds and ResultTypeIds.
            MyBase.New("axis", attributes, ExcelAxisType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Returns True only when the element before this one resolved to the axis type.
            If accessor.prev.result.TypeId = ExcelAxisType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The value is taken with DoubleVal and assigned as is; unlike the boolean and
                ' enum resolvers, it does not pass through UndoubleQuotes.
                Dim value = accessor.value.DoubleVal
                accessor.prev.result.Obj.DisplayUnitCustom = value
                ' After a write the axis result is returned, so the expression stays on the axis.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim v = accessor.prev.result.Obj.DisplayUnitCustom
                ' A read of, for example, 1000.0 produces DoubleType.Result(1000.0).
                accessor.result = DoubleType.Result(v)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

#End Region

#Region "overrides"

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DisplayUnitCustom"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelAxisType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Resolver id, also returned by TypeId.
            Return "excel.displayunitcustom"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "displayunitcustom"
        End Get
    End Property

#End Region

End Class
