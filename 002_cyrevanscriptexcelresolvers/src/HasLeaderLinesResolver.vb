Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' Exported through MEF as an IElementResolver, so a composition container can discover this
''' resolver without being registered by hand.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class HasLeaderLinesResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the one action this resolver has. Any series subject is handled by
    ''' action_series_hasleaderlines.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_series_hasleaderlines = New action_series_hasleaderlines(0)
        _actions.Add(action_series_hasleaderlines)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "HasLeaderLines"
        End Get
    End Property

    ''' <summary>
    ''' This id, and the result id below, must stay the same as the ids passed to the action's base
    ''' constructor. Otherwise the resolver's stated signature and its action would disagree.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelSeriesType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id() As String
        Get
            Return "excel.hasleaderlines"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id, so lookups through the instance and through the type give the same
    ''' key.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "hasleaderlines"
        End Get
    End Property

    Class action_series_hasleaderlines
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            ' The "series" label and the two type ids passed here are the same subject and result
            ' that the enclosing resolver declares.
            MyBase.New("series", attributes, ExcelSeriesType.Id, BooleanType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only when the previous step produced a series. For example, a previous result
        ''' typed ExcelChartType.Id makes this return False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSeriesType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' In set mode, the value's BooleanVal is passed through ScriptUtils.UndoubleQuotes
            ' before it is assigned to the series object.
            If accessor.isSettingValue Then
                Dim val = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj = accessor.prev.result.Obj
                obj.HasLeaderLines = val
                ' A set yields the series itself, not a boolean, so the series stays the current
                ' subject for whatever follows.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' In get mode, the live property value is wrapped with BooleanType.Result, so the
                ' result carries the boolean type id.
                Dim obj = accessor.prev.result.Obj
                Dim result = obj.HasLeaderLines
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            End If

            ' Returns the same object that was stored in accessor.result, so the return value and
            ' the accessor agree.
            Return accessor.result
        End Function
    End Class
End Class
