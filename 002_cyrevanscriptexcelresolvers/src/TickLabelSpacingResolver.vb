' Gives scripts an integer TickLabelSpacing member on an Excel axis that can be read or assigned.
' The class is exported through MEF as an IElementResolver and registers one nested action. That
' action accepts a step only when the previous result carries the axis type id, and its Execute
' branches on accessor.isSettingValue. Both branches store the outcome in accessor.result and set
' accessor.resolved before returning it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class TickLabelSpacingResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_axis_ticklabelspacing As New action_axis_ticklabelspacing(ResolverActionAttributes.None)
        _actions.Add(action_axis_ticklabelspacing)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "TickLabelSpacing"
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
            Return "excel.ticklabelspacing"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "ticklabelspacing"
        End Get
    End Property

    Public Class action_axis_ticklabelspacing
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes subject and result ids that match SubjectTypeIds and ResultTypeIds above, so
            ' the action and its resolver describe the same axis-to-integer shape.
            MyBase.New("axis", attributes, ExcelAxisType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Returns True only for a previous result tagged ExcelAxisType.Id; a result carrying any
        ''' other id, such as the font type, is refused.
        ''' </summary>
        Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelAxisType.Id Then
                Return True
            End If

            Return False
        End Function

        Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The incoming integer is passed through ScriptUtils.UndoubleQuotes before it is
                ' written to the axis.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim axis = accessor.prev.result.Obj
                axis.TickLabelSpacing = value
                ' After an assignment the result is the axis itself rather than the number, so a
                ' chain continues from the axis.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim axis = accessor.prev.result.Obj
                Dim tickLabelSpacing = axis.TickLabelSpacing

                ' The read branch wraps the raw property value with IntegerType.Result.
                accessor.result = IntegerType.Result(tickLabelSpacing)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
