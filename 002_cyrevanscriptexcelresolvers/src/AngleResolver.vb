' Exposes a callout format's Angle property to scripts as a resolvable element, exported through
' MEF as an IElementResolver. InitializeMetadata registers one action. That action accepts an
' access only when the preceding element resolved to a callout format. Execute then either writes
' Angle on that object or reads it and returns it as a callout-angle result.
Imports cyrevan.script.common
Imports cyrevan.script.office

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class AngleResolver
    Inherits AbstractExcelResolver

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.angle"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        ' The only action is built with attributes 0 and kept in the inherited _actions list.
        Dim a_calloutangle As New action_calloutformat_angle(0)
        _actions.Add(a_calloutangle)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Angle"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelCalloutFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoCalloutAngleTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "angle"
        End Get
    End Property

    Public Class action_calloutformat_angle
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("calloutformat", attributes, ExcelCalloutFormatType.Id, OfficeMsoCalloutAngleTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' Acceptance depends only on the type id of the previous element's result, so any
            ' other subject type makes this action decline.
            If accessor.prev.result.TypeId = ExcelCalloutFormatType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj As Object = accessor.prev.result.Obj
                ' Obj is declared As Object, so Angle is found by late binding at run time and the
                ' string is converted there.
                obj.Angle = v
                ' After a set, the result stays the callout format rather than the new angle, so a
                ' chained access continues on the same subject.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim val As Object = obj.Angle
                ' A read wraps the raw value so that later elements see the callout-angle type id.
                accessor.result = OfficeMsoCalloutAngleTypeType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
