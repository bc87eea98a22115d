' Lets scripts step from an Excel chart axis to its minor gridlines. The MEF Export attribute
' publishes the class as an IElementResolver. It registers one action whose subject is the axis
' type and whose result is the gridlines type. Because the result carries ExcelGridlinesType.Id,
' the next step in the chain sees a gridlines receiver. A resolver whose CanHandle tests for that
' id can then match it.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class MinorGridlinesResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The constructor's result id, ExcelGridlinesType.Id, must agree with ResultTypeIds below
        ' for the metadata to describe what Execute returns.
        Dim action = New action_axis_minorgridlines(0)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MinorGridlines"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelAxisType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelGridlinesType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.minorgridlines"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "minorgridlines"
        End Get
    End Property


    Public Class action_axis_minorgridlines
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("axis", attributes, ExcelAxisType.Id, ExcelGridlinesType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Acceptance rests on the type id of the previous result alone.
            If accessor.prev.result.TypeId = ExcelAxisType.Id Then
                Return True
            End If

            Return False

        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' No assignment branch exists; even when the accessor is setting a value, this step
            ' reads MinorGridlines.
            Dim res = (accessor.prev.result.Obj).MinorGridlines
            ' Wrapping in ExcelGridlinesType rather than ObjectType is what gives the following
            ' step a typed receiver.
            accessor.result = ExcelGridlinesType.Result(res)
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class
End Class
