' Resolves Lines(start, count) on a TextRange2 subject and produces another TextRange2 result, so
' calls can chain on the sub-range. InitializeMetadata declares two ObjectType parameters for the
' single action. At run time, Execute parses the accessor's first and second parameters with
' ScriptUtils.ParseAccessorParam and passes them, in that order, to the late-bound Lines call on
' the wrapped range.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class LinesResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        'textRange2.Lines(start, count)
        Dim action As New action_textrange2_lines(0)
        ' Both parameters are declared as ObjectType. Execute reads them as param1 (start) and
        ' param2 (count) and leaves their conversion to the late-bound Lines call.
        action.Add(New ElementResolverParameter("", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("", ObjectType.Id, False))
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Lines"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeTextRange2Type.Id
        End Get
    End Property

    ''' <summary>
    ''' Subject and result share one type, so a Lines result can itself match this action's
    ''' CanHandle and take another Lines access.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeTextRange2Type.Id
        End Get
    End Property


    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "office.lines"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "lines"
        End Get
    End Property

    Public Class action_textrange2_lines
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("textrange2", attributes, OfficeTextRange2Type.Id, OfficeTextRange2Type.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeTextRange2Type.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim prevValue As Object = accessor.prev.result.Obj

            ' Both parameters are parsed before the call, and their order here must match
            ' Lines(start, count); swapping them would swap start and count.
            Dim start As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim count As Object = ScriptUtils.ParseAccessorParam(accessor.param2)

            ' value is implicitly Object because the call is late-bound, and Lines receives the
            ' parsed values unchanged.
            Dim value = prevValue.Lines(start, count)

            accessor.result = OfficeTextRange2Type.Result(value)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
