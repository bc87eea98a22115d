' Gives scripts an integer TickMarkSpacing member on an Excel axis for both reading and writing.
' MEF exports the class as an IElementResolver, and InitializeMetadata adds its single nested
' action to _actions. That action claims a step only when the previous result is an axis. Execute
' then either writes the script's integer onto the axis or reads the property back as an integer
' result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class TickMarkSpacingResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_axis_tickmarkspacing As New action_axis_tickmarkspacing(ResolverActionAttributes.None)
        _actions.Add(action_axis_tickmarkspacing)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "TickMarkSpacing"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelAxisType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.tickmarkspacing"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "tickmarkspacing"
        End Get
    End Property

    Public Class action_axis_tickmarkspacing
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Registers the axis subject id and integer result id, the same pair the resolver
            ' reports in SubjectTypeIds and ResultTypeIds.
            MyBase.New("axis", attributes, ExcelAxisType.Id, IntegerType.Id)
        End Sub

        Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a previous result tagged ExcelAxisType.Id makes this action eligible.
            If accessor.prev.result.TypeId = ExcelAxisType.Id Then
                Return True
            End If

            Return False
        End Function

        Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The integer value goes through ScriptUtils.UndoubleQuotes and is then stored on
                ' the axis.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim axis = accessor.prev.result.Obj
                axis.TickMarkSpacing = value
                ' The axis, not the assigned number, becomes the result of an assignment, so the
                ' chain stays on the axis.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim axis = accessor.prev.result.Obj
                Dim tickMarkSpacing = axis.TickMarkSpacing

                ' Reading wraps the property value with IntegerType.Result, matching the declared
                ' result id.
                accessor.result = IntegerType.Result(tickMarkSpacing)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
