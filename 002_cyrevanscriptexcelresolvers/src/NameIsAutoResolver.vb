' Lets scripts read and set the NameIsAuto flag of a trendline. The MEF-exported resolver
' registers one action, and its CanHandle admits a step only after one typed as
' ExcelTrendlineType. Execute branches on accessor.isSettingValue. A write takes the accessor's
' BooleanVal, stores it on the trendline and returns the trendline itself. A read returns the
' current flag as a BooleanType result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class NameIsAutoResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_trendline_nameisauto(0))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "NameIsAuto"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelTrendlineType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.nameisauto"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "nameisauto"
        End Get
    End Property

    Public Class action_trendline_nameisauto
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("trendline", attributes, ExcelTrendlineType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The match depends only on the previous result's type id, so any step producing
            ' ExcelTrendlineType qualifies.
            If accessor.prev.result.TypeId = ExcelTrendlineType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The boolean is passed through ScriptUtils.UndoubleQuotes before it is stored,
                ' the same step the other setters in these resolvers take.
                Dim val = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim l = accessor.prev.result.Obj
                l.NameIsAuto = val
                ' Returning the previous result keeps the trendline as the current subject after
                ' an assignment.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim l = accessor.prev.result.Obj
                Dim rt = l.NameIsAuto

                ' Only the read branch produces a BooleanType result; the write branch leaves the
                ' subject's own typed result in place.
                accessor.result = BooleanType.Result(rt)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
