' Yields the integer 0 for msoButtonUp when applied to a subject typed OfficeMsoButtonStateType,
' the type that MsoButtonStateResolver produces. The exported class adds a single parameterless
' action in InitializeMetadata. That action's CanHandle lets it run only for access without
' arguments. Its Execute writes the integer result to the accessor and marks it resolved.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoButtonUpResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        ' Uses ResolverActionAttributes.Execute, like the other constant resolvers shown.
        Dim act0 As New action_noparam(ResolverActionAttributes.Execute)
        _actions.Add(act0)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoButtonUp"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoButtonStateType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            ' Nested under office.msobuttonstate, the Id of MsoButtonStateResolver.
            Return "office.msobuttonstate.msobuttonup"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property


    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoButtonStateType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Returns True only when the accessor has zero parameters.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' msoButtonAutomatic also yields 0, but under the style type, so the two are
            ' distinguished by subject type id alone.
            Dim _result = IntegerType.Result(0)  'msoButtonUp

            ' Result and resolved flag are set on the accessor before it is returned.
            accessor.result = _result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
